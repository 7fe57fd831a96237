Public Class frmScanMode
    'フォームクローズ
    Private Sub frmScanMode_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        gblBolDispWin = False
    End Sub

    'フォームロード
    Private Sub frmScanMode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim exError As Exception

        gblBolDispWin = True

        'シングル動作モード
        rbtScanMode00.Checked = True

        'タイマーセレクトボックスにアイテム追加
        cmbReadTimer.Items.Clear()
        ' Item order matters: btnSet sends the selected index, not the millisecond text, so
        ' picking "400ms" sends "#@rf_scandly=2".
        cmbReadTimer.Items.Add("100ms")
        cmbReadTimer.Items.Add("200ms")
        cmbReadTimer.Items.Add("400ms")
        cmbReadTimer.Items.Add("800ms")
        cmbReadTimer.Items.Add("1000ms")
        cmbReadTimer.Items.Add("2000ms")
        cmbReadTimer.Items.Add("3000ms")
        cmbReadTimer.Items.Add("5000ms")
        cmbReadTimer.SelectedIndex = 0

        Try
            'シリアルポート処理中の確認
            If frmMain.sptComPort.IsOpen = False Then
                ' Returning here leaves the form open with its defaults, but no tag-count query is
                ' sent.
                MessageBox.Show("ポートが接続されていません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            'コマンド
            gblEnumSCmnd = enumSCmnd.GetTagCnt
            ' The pending command is recorded before the write, so the value is already in place
            ' when the device answers.
            frmMain.sptComPort.Write("#@rf_mtagcnt?" & vbCr)

        Catch exError
            MessageBox.Show(exError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    'ラジオボタン(シングルタグモード)
    Private Sub rbtScanMode00_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtScanMode00.CheckedChanged
        '読込みタイマー無効
        cmbReadTimer.Enabled = False

        'タグカウンター無効
        nudTagCnt.Enabled = False
    End Sub

    'ラジオボタン(マルチタグモード)
    Private Sub rbtScanMode01_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtScanMode01.CheckedChanged
        '読込みタイマー有効
        cmbReadTimer.Enabled = True

        'タグカウンター有効
        nudTagCnt.Enabled = True
    End Sub

    '設定ボタン
    Private Sub btnSet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSet.Click
        Dim strComand As String

        'シリアルポート処理中の確認
        If frmMain.sptComPort.IsOpen = False Then
            MessageBox.Show("ポートが接続されていません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        ' Resets the shared command counter before this new sequence of writes.
        gblCmdCnt = 0

        'データを格納
        gblTypStatus.intReadTimer = cmbReadTimer.SelectedIndex
        gblTypStatus.intTagCnt = CInt(nudTagCnt.Value)

        'シングルタグモードに設定
        If rbtScanMode00.Checked = True Then
            ' The mode number is stored and also sent as the rf_scan argument: 6 for single, 9 for
            ' multi.
            gblTypStatus.intScanMode = 6
            gblEnumSCmnd = enumSCmnd.SetScanModeSingle
            frmMain.sptComPort.Write("#@rf_scan=6" & vbCr)
            'マルチタグモードに設定
        ElseIf rbtScanMode01.Checked = True Then
            gblTypStatus.intScanMode = 9
            gblEnumSCmnd = enumSCmnd.SetScanModeMulti
            frmMain.sptComPort.Write("#@rf_scan=9" & vbCr)

            ' Multi mode writes three commands back to back, yet gblEnumSCmnd records only
            ' SetScanModeMulti.
            strComand = "#@rf_scandly=" & cmbReadTimer.SelectedIndex.ToString & vbCr
            frmMain.sptComPort.Write(strComand)

            strComand = "#@rf_mtagcnt=" & nudTagCnt.Value.ToString & vbCr
            frmMain.sptComPort.Write(strComand)
        End If
    End Sub

    '取消ボタン
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closing raises FormClosed, which resets gblBolDispWin.
        Me.Close()
    End Sub
End Class
