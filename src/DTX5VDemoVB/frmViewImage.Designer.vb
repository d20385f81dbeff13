Partial Public Class frmViewImage
    Inherits System.Windows.Forms.Form

    Friend WithEvents lbSelImage As System.Windows.Forms.ListBox
    Friend WithEvents btnView As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
        'Do not add any Form cleanup code to this method
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lbSelImage = New System.Windows.Forms.ListBox
        Me.btnView = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        '
        'lbSelImage
        '
        Me.lbSelImage.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.lbSelImage.Location = New System.Drawing.Point(4, 7)
        Me.lbSelImage.Size = New System.Drawing.Size(119, 79)
        '
        'btnView
        '
        Me.btnView.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnView.Location = New System.Drawing.Point(5, 98)
        Me.btnView.Size = New System.Drawing.Size(56, 16)
        Me.btnView.Text = "View"
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnBack.Location = New System.Drawing.Point(64, 98)
        Me.btnBack.Size = New System.Drawing.Size(59, 16)
        Me.btnBack.Text = "Back"
        '
        'frmViewImage
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.lbSelImage)
        Me.Controls.Add(Me.btnView)
        Me.Controls.Add(Me.btnBack)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Text = "<ViewImage>"

    End Sub

#End Region

End Class
