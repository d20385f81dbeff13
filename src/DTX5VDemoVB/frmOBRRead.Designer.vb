Partial Class frmOBRRead
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents txtBCDData As System.Windows.Forms.TextBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents txtQuantity As System.Windows.Forms.TextBox
    Friend WithEvents txtCodeType As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        btnBack = New System.Windows.Forms.Button
        txtQuantity = New System.Windows.Forms.TextBox
        txtCodeType = New System.Windows.Forms.TextBox
        Label3 = New System.Windows.Forms.Label
        Label2 = New System.Windows.Forms.Label
        Label1 = New System.Windows.Forms.Label
        txtBCDData = New System.Windows.Forms.TextBox
        '
        'btnBack
        '
        btnBack.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        btnBack.Location = New System.Drawing.Point(64, 98)
        btnBack.Size = New System.Drawing.Size(59, 18)
        btnBack.Text = "Back"
        '
        'txtQuantity
        '
        txtQuantity.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        txtQuantity.Location = New System.Drawing.Point(32, 75)
        txtQuantity.MaxLength = 5
        txtQuantity.Multiline = True
        txtQuantity.Size = New System.Drawing.Size(92, 18)
        txtQuantity.Text = ""
        '
        'txtCodeType
        '
        txtCodeType.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        txtCodeType.Location = New System.Drawing.Point(32, 50)
        txtCodeType.MaxLength = 8
        txtCodeType.Multiline = True
        txtCodeType.Size = New System.Drawing.Size(92, 18)
        txtCodeType.Text = ""
        '
        'Label3
        '
        Label3.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Label3.Location = New System.Drawing.Point(0, 78)
        Label3.Size = New System.Drawing.Size(23, 12)
        Label3.Text = "Qnt"
        '
        'Label2
        '
        Label2.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Label2.Location = New System.Drawing.Point(0, 55)
        Label2.Size = New System.Drawing.Size(31, 12)
        Label2.Text = "Type"
        '
        'Label1
        '
        Label1.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Label1.Size = New System.Drawing.Size(80, 12)
        Label1.Text = "Barcode"
        '
        'txtBCDData
        '
        txtBCDData.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        txtBCDData.Location = New System.Drawing.Point(3, 16)
        txtBCDData.Multiline = True
        txtBCDData.Size = New System.Drawing.Size(120, 24)
        txtBCDData.Text = ""
        '
        'frmOBRRead
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(txtBCDData)
        Me.Controls.Add(Label1)
        Me.Controls.Add(Label3)
        Me.Controls.Add(Label2)
        Me.Controls.Add(txtCodeType)
        Me.Controls.Add(txtQuantity)
        Me.Controls.Add(btnBack)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Text = "<Stock Taking>"

    End Sub

End Class
