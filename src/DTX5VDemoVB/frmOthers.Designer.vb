<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmOthers
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents btnViewImage As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnSetting = New System.Windows.Forms.Button
        Me.btnViewImage = New System.Windows.Forms.Button
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnBack.Location = New System.Drawing.Point(64, 98)
        Me.btnBack.Size = New System.Drawing.Size(59, 16)
        Me.btnBack.Text = "Back"
        '
        'btnSetting
        '
        Me.btnSetting.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnSetting.Location = New System.Drawing.Point(8, 32)
        Me.btnSetting.Size = New System.Drawing.Size(112, 16)
        Me.btnSetting.Text = "Setting"
        '
        'btnViewImage
        '
        Me.btnViewImage.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnViewImage.Location = New System.Drawing.Point(8, 8)
        Me.btnViewImage.Size = New System.Drawing.Size(112, 16)
        Me.btnViewImage.Text = "View Image"
        '
        'frmOthers
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnViewImage)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.btnBack)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Text = "<Others>"

    End Sub

End Class
