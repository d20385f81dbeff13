Partial Public Class frmDataView
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Friend WithEvents btnBack As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents txtDataView As System.Windows.Forms.TextBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.txtDataView = New System.Windows.Forms.TextBox
        Me.btnBack = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        '
        'txtDataView
        '
        Me.txtDataView.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular)
        Me.txtDataView.Location = New System.Drawing.Point(3, 3)
        Me.txtDataView.Multiline = True
        Me.txtDataView.ScrollBars = System.Windows.Forms.ScrollBars.Both
        Me.txtDataView.Size = New System.Drawing.Size(120, 85)
        Me.txtDataView.Text = ""
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnBack.Location = New System.Drawing.Point(64, 98)
        Me.btnBack.Size = New System.Drawing.Size(59, 16)
        Me.btnBack.Text = "Back"
        '
        'btnSave
        '
        Me.btnSave.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnSave.Location = New System.Drawing.Point(4, 98)
        Me.btnSave.Size = New System.Drawing.Size(56, 16)
        Me.btnSave.Text = "Save"
        '
        'frmDataView
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.txtDataView)
        Me.Controls.Add(Me.btnSave)
        Me.Controls.Add(Me.btnBack)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Text = "<DataView>"

    End Sub

End Class
