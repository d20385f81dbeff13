Partial Class frmUpLdPrint
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    Friend WithEvents btnBTPrint As System.Windows.Forms.Button
    Friend WithEvents btnUpload As System.Windows.Forms.Button
    Friend WithEvents btnBack As System.Windows.Forms.Button
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.btnBTPrint = New System.Windows.Forms.Button
        Me.btnUpload = New System.Windows.Forms.Button
        Me.btnBack = New System.Windows.Forms.Button
        '
        'btnBTPrint
        '
        Me.btnBTPrint.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnBTPrint.Location = New System.Drawing.Point(7, 30)
        Me.btnBTPrint.Size = New System.Drawing.Size(112, 16)
        Me.btnBTPrint.Text = "BlueTooth Print "
        '
        'btnUpload
        '
        Me.btnUpload.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnUpload.Location = New System.Drawing.Point(7, 8)
        Me.btnUpload.Size = New System.Drawing.Size(112, 16)
        Me.btnUpload.Text = "FLINK Upload"
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnBack.Location = New System.Drawing.Point(64, 98)
        Me.btnBack.Size = New System.Drawing.Size(59, 16)
        Me.btnBack.Text = "Back"
        '
        'frmUpLdPrint
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnUpload)
        Me.Controls.Add(Me.btnBTPrint)
        Me.Controls.Add(Me.btnBack)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Text = "<UpLoad/Print>"

    End Sub

End Class
