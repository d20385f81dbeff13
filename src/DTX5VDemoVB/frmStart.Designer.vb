Partial Public Class frmStart
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Friend WithEvents pbTitle As System.Windows.Forms.PictureBox
    Friend WithEvents btnStart As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStart))
        Me.btnStart = New System.Windows.Forms.Button
        Me.pbTitle = New System.Windows.Forms.PictureBox
        '
        'btnStart
        '
        Me.btnStart.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnStart.Location = New System.Drawing.Point(8, 98)
        Me.btnStart.Size = New System.Drawing.Size(112, 16)
        Me.btnStart.Text = "Start Demo"
        '
        'pbTitle
        '
        Me.pbTitle.Image = CType(resources.GetObject("pbTitle.Image"), System.Drawing.Image)
        Me.pbTitle.Location = New System.Drawing.Point(6, 6)
        Me.pbTitle.Size = New System.Drawing.Size(114, 73)
        '
        'frmStart
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.pbTitle)
        Me.Controls.Add(Me.btnStart)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Text = "<<DTX5DemoVB>>"

    End Sub

End Class
