Partial Class frmMainMenu
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Friend WithEvents btnMenu3 As System.Windows.Forms.Button
    Friend WithEvents btnMenu4 As System.Windows.Forms.Button
    Friend WithEvents btnMenu5 As System.Windows.Forms.Button
    Friend WithEvents btnMenu1 As System.Windows.Forms.Button
    Friend WithEvents btnMenu2 As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更可能です。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnMenu1 = New System.Windows.Forms.Button
        Me.btnMenu2 = New System.Windows.Forms.Button
        Me.btnMenu3 = New System.Windows.Forms.Button
        Me.btnMenu4 = New System.Windows.Forms.Button
        Me.btnMenu5 = New System.Windows.Forms.Button
        '
        'btnMenu1
        '
        Me.btnMenu1.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnMenu1.Location = New System.Drawing.Point(8, 4)
        Me.btnMenu1.Size = New System.Drawing.Size(112, 16)
        Me.btnMenu1.Text = "Barcode Scan"
        '
        'btnMenu2
        '
        Me.btnMenu2.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnMenu2.Location = New System.Drawing.Point(8, 24)
        Me.btnMenu2.Size = New System.Drawing.Size(112, 16)
        Me.btnMenu2.Text = "View Data"
        '
        'btnMenu3
        '
        Me.btnMenu3.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnMenu3.Location = New System.Drawing.Point(8, 44)
        Me.btnMenu3.Size = New System.Drawing.Size(112, 16)
        Me.btnMenu3.Text = "Upload/ Print"
        '
        'btnMenu4
        '
        Me.btnMenu4.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnMenu4.Location = New System.Drawing.Point(8, 64)
        Me.btnMenu4.Size = New System.Drawing.Size(112, 16)
        Me.btnMenu4.Text = "Other"
        '
        'btnMenu5
        '
        Me.btnMenu5.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnMenu5.Location = New System.Drawing.Point(8, 84)
        Me.btnMenu5.Size = New System.Drawing.Size(112, 16)
        Me.btnMenu5.Text = "Exit"
        '
        'frmMainMenu
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnMenu1)
        Me.Controls.Add(Me.btnMenu2)
        Me.Controls.Add(Me.btnMenu3)
        Me.Controls.Add(Me.btnMenu4)
        Me.Controls.Add(Me.btnMenu5)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Text = "<MainMenu>"

    End Sub

End Class
