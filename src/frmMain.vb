''' <summary>
''' Opens the serial port with settings read from the INI file beside the executable, then polls it
''' with a timer. Any missing value, unparsable number or enum name, or failed open shows one
''' message box and leaves the timer off. Each tick appends received text to a buffer and passes
''' each CR-terminated, trimmed reply to RecvReply, keeping any unterminated tail: "7\rO" yields "7"
''' and keeps "O". RecvReply interprets the reply by gblEnumSCmnd. A tag count is parsed with CInt
''' and copied into the shown dialog. OK replies raise gblCmdCnt, and the dialog closes when it
''' reaches 1 (single) or 3 (multi). Closing stops the timer and port.
''' </summary>
Public Class frmMain
    '受信途中のデータ
    Private strRecvBuf As String = ""

    'フォームロード
    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        Dim strIniFile As String
        Dim exError As Exception

        strIniFile = Application.StartupPath & "\" & APP_INIFILE

        Try
            'INIファイルからポート設定を読込み
            sptComPort.PortName = GetINIValue(INI_KEY_PORTNUM, INI_SECTION_COMSET, strIniFile)
            sptComPort.BaudRate = CInt(GetINIValue(INI_KEY_BAUD, INI_SECTION_COMSET, strIniFile))
            sptComPort.DataBits = CInt(GetINIValue(INI_KEY_DATABITS, INI_SECTION_COMSET, strIniFile))
            sptComPort.Parity = CType([Enum].Parse(GetType(IO.Ports.Parity), GetINIValue(INI_KEY_PARITY, INI_SECTION_COMSET, strIniFile), True), IO.Ports.Parity)
            sptComPort.StopBits = CType([Enum].Parse(GetType(IO.Ports.StopBits), GetINIValue(INI_KEY_STOPBITS, INI_SECTION_COMSET, strIniFile), True), IO.Ports.StopBits)
            sptComPort.Handshake = CType([Enum].Parse(GetType(IO.Ports.Handshake), GetINIValue(INI_KEY_HANDSHAKE, INI_SECTION_COMSET, strIniFile), True), IO.Ports.Handshake)

            'ポート接続
            sptComPort.Open()
            tmrRead.Enabled = True

        Catch exError
            MessageBox.Show(exError.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    'フォームクローズ
    Private Sub frmMain_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        tmrRead.Enabled = False
        If sptComPort.IsOpen Then sptComPort.Close()
    End Sub

    'スキャンモードボタン
    Private Sub btnScanMode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnScanMode.Click
        frmScanMode.ShowDialog()
    End Sub

    '受信タイマー(CR区切りの応答を1件ずつ処理)
    Private Sub tmrRead_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmrRead.Tick

        Dim intPos As Integer

        If sptComPort.IsOpen = False OrElse sptComPort.BytesToRead = 0 Then Exit Sub

        strRecvBuf = strRecvBuf & sptComPort.ReadExisting()
        intPos = InStr(strRecvBuf, vbCr)
        Do While intPos > 0
            RecvReply(Trim(Mid(strRecvBuf, 1, intPos - 1)))
            strRecvBuf = Mid(strRecvBuf, intPos + 1)
            intPos = InStr(strRecvBuf, vbCr)
        Loop
    End Sub

    '応答処理
    Private Sub RecvReply(ByVal strReply As String)
        Select Case gblEnumSCmnd
            'タグカウンター
            Case enumSCmnd.GetTagCnt
                gblTypStatus.intTagCnt = CInt(strReply)
                If gblBolDispWin Then frmScanMode.nudTagCnt.Value = gblTypStatus.intTagCnt

            'スキャンモード設定(シングル:1コマンド、マルチ:3コマンド)
            Case enumSCmnd.SetScanModeSingle, enumSCmnd.SetScanModeMulti
                If strReply = "OK" Then gblCmdCnt = gblCmdCnt + 1
                If gblBolDispWin And gblCmdCnt = IIf(gblEnumSCmnd = enumSCmnd.SetScanModeSingle, 1, 3) Then
                    frmScanMode.Close()
                End If
        End Select
    End Sub
End Class
