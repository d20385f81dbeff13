Partial Class frmDispImage
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The picture box does not release the image it shows: the loaded bitmap is released here.
        If disposing AndAlso Me.pbImage.Image IsNot Nothing Then Me.pbImage.Image.Dispose()
        MyBase.Dispose(disposing)
    End Sub

    Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    Friend WithEvents btnBack As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更可能です。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmDispImage))
        Me.btnBack = New System.Windows.Forms.Button
        Me.pbImage = New System.Windows.Forms.PictureBox
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnBack.Location = New System.Drawing.Point(64, 98)
        Me.btnBack.Size = New System.Drawing.Size(59, 16)
        Me.btnBack.Text = "Back"
        '
        'pbImage
        '
        Me.pbImage.Image = CType(resources.GetObject("pbImage.Image"), System.Drawing.Image)
        Me.pbImage.Location = New System.Drawing.Point(8, 8)
        Me.pbImage.Size = New System.Drawing.Size(112, 88)
        Me.pbImage.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        '
        'frmDispImage
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbImage)
        Me.Controls.Add(Me.btnBack)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Text = "<DispImage>"

    End Sub

End Class
