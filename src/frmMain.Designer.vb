<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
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
        Me.components = New System.ComponentModel.Container
        Me.sptComPort = New System.IO.Ports.SerialPort(Me.components)
        Me.tmrRead = New System.Windows.Forms.Timer(Me.components)
        Me.btnScanMode = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'tmrRead
        '
        Me.tmrRead.Interval = 100
        '
        'btnScanMode
        '
        Me.btnScanMode.Location = New System.Drawing.Point(16, 16)
        Me.btnScanMode.Name = "btnScanMode"
        Me.btnScanMode.Size = New System.Drawing.Size(120, 24)
        Me.btnScanMode.TabIndex = 0
        Me.btnScanMode.Text = "スキャンモード"
        Me.btnScanMode.UseVisualStyleBackColor = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(224, 56)
        Me.Controls.Add(Me.btnScanMode)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.Name = "frmMain"
        Me.Text = "1861Wedge"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents sptComPort As System.IO.Ports.SerialPort
    Friend WithEvents tmrRead As System.Windows.Forms.Timer
    Friend WithEvents btnScanMode As System.Windows.Forms.Button
End Class
