<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScanMode
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbtScanMode00 = New System.Windows.Forms.RadioButton
        Me.rbtScanMode01 = New System.Windows.Forms.RadioButton
        Me.cmbReadTimer = New System.Windows.Forms.ComboBox
        Me.lblReadTimer = New System.Windows.Forms.Label
        Me.btnSet = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblTagCnt = New System.Windows.Forms.Label
        Me.nudTagCnt = New System.Windows.Forms.NumericUpDown
        CType(Me.nudTagCnt, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'rbtScanMode00
        '
        Me.rbtScanMode00.AutoSize = True
        Me.rbtScanMode00.Location = New System.Drawing.Point(16, 16)
        Me.rbtScanMode00.Name = "rbtScanMode00"
        Me.rbtScanMode00.Size = New System.Drawing.Size(102, 16)
        Me.rbtScanMode00.TabIndex = 1
        Me.rbtScanMode00.TabStop = True
        Me.rbtScanMode00.Text = "シングルタグﾓｰﾄﾞ"
        Me.rbtScanMode00.UseVisualStyleBackColor = True
        '
        'rbtScanMode01
        '
        Me.rbtScanMode01.AutoSize = True
        Me.rbtScanMode01.Location = New System.Drawing.Point(16, 40)
        Me.rbtScanMode01.Name = "rbtScanMode01"
        Me.rbtScanMode01.Size = New System.Drawing.Size(92, 16)
        Me.rbtScanMode01.TabIndex = 2
        Me.rbtScanMode01.TabStop = True
        Me.rbtScanMode01.Text = "マルチタグﾓｰﾄﾞ"
        Me.rbtScanMode01.UseVisualStyleBackColor = True
        '
        'cmbReadTimer
        '
        Me.cmbReadTimer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReadTimer.FormattingEnabled = True
        Me.cmbReadTimer.Location = New System.Drawing.Point(216, 40)
        Me.cmbReadTimer.Name = "cmbReadTimer"
        Me.cmbReadTimer.Size = New System.Drawing.Size(80, 20)
        Me.cmbReadTimer.TabIndex = 4
        '
        'lblReadTimer
        '
        Me.lblReadTimer.Location = New System.Drawing.Point(136, 40)
        Me.lblReadTimer.Name = "lblReadTimer"
        Me.lblReadTimer.Size = New System.Drawing.Size(80, 16)
        Me.lblReadTimer.TabIndex = 3
        Me.lblReadTimer.Text = "読取りタイマー"
        Me.lblReadTimer.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSet
        '
        Me.btnSet.Location = New System.Drawing.Point(168, 104)
        Me.btnSet.Name = "btnSet"
        Me.btnSet.Size = New System.Drawing.Size(64, 24)
        Me.btnSet.TabIndex = 5
        Me.btnSet.Text = "設定"
        Me.btnSet.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(240, 104)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(64, 24)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "消去"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblTagCnt
        '
        Me.lblTagCnt.Location = New System.Drawing.Point(136, 72)
        Me.lblTagCnt.Name = "lblTagCnt"
        Me.lblTagCnt.Size = New System.Drawing.Size(80, 16)
        Me.lblTagCnt.TabIndex = 6
        Me.lblTagCnt.Text = "カウンター"
        Me.lblTagCnt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'nudTagCnt
        '
        Me.nudTagCnt.Location = New System.Drawing.Point(216, 72)
        Me.nudTagCnt.Maximum = New Decimal(New Integer() {128, 0, 0, 0})
        Me.nudTagCnt.Name = "nudTagCnt"
        Me.nudTagCnt.Size = New System.Drawing.Size(80, 19)
        Me.nudTagCnt.TabIndex = 7
        Me.nudTagCnt.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmScanMode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 136)
        Me.Controls.Add(Me.nudTagCnt)
        Me.Controls.Add(Me.lblTagCnt)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnSet)
        Me.Controls.Add(Me.lblReadTimer)
        Me.Controls.Add(Me.cmbReadTimer)
        Me.Controls.Add(Me.rbtScanMode01)
        Me.Controls.Add(Me.rbtScanMode00)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmScanMode"
        Me.Text = "スキャンモード"
        CType(Me.nudTagCnt, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbtScanMode00 As System.Windows.Forms.RadioButton
    Friend WithEvents rbtScanMode01 As System.Windows.Forms.RadioButton
    Friend WithEvents cmbReadTimer As System.Windows.Forms.ComboBox
    Friend WithEvents lblReadTimer As System.Windows.Forms.Label
    Friend WithEvents btnSet As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTagCnt As System.Windows.Forms.Label
    Friend WithEvents nudTagCnt As System.Windows.Forms.NumericUpDown
End Class
