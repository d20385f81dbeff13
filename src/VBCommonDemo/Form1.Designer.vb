Partial Class Form1
    Inherits System.Windows.Forms.Form
    Friend WithEvents btn_YNCancel As System.Windows.Forms.Button
    Friend WithEvents btn_Exit As System.Windows.Forms.Button

#Region " Windows ƒtƒH[ƒ€ ƒ‰ƒCƒs ƒ‰÷¬‚³‚ê‚½ ]ƒR[ƒh "

    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        'ƒfƒUƒCƒi‚ÅãÁ‚³‚ê‚Ä‚¢‚½‚à‚Ì‚ğ‚·‚×‚Ä‰ğ•ú‚·‚éB
    End Sub

    Private Sub InitializeComponent()
        Me.btn_YNCancel = New System.Windows.Forms.Button
        Me.btn_Exit = New System.Windows.Forms.Button
        '
        'btn_YNCancel
        '
        Me.btn_YNCancel.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btn_YNCancel.Location = New System.Drawing.Point(8, 8)
        Me.btn_YNCancel.Size = New System.Drawing.Size(104, 16)
        Me.btn_YNCancel.Text = "YesNoCancel"
        '
        'btn_Exit
        '
        Me.btn_Exit.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btn_Exit.Location = New System.Drawing.Point(8, 88)
        Me.btn_Exit.Size = New System.Drawing.Size(104, 16)
        Me.btn_Exit.Text = "Exit"
        '
        'Form1
        '
        Me.ClientSize = New System.Drawing.Size(126, 114)
        Me.ControlBox = False
        Me.Controls.Add(Me.btn_Exit)
        Me.Controls.Add(Me.btn_YNCancel)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "VBCommon"
    End Sub

#End Region

End Class
