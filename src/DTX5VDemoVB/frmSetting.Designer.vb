<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSetting
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBack As System.Windows.Forms.Button

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnBack = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbVibON = New System.Windows.Forms.RadioButton
        Me.rbVibOFF = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbBuzzON = New System.Windows.Forms.RadioButton
        Me.rbBuzzOFF = New System.Windows.Forms.RadioButton
        '
        'btnBack
        '
        Me.btnBack.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.btnBack.Location = New System.Drawing.Point(64, 98)
        Me.btnBack.Size = New System.Drawing.Size(59, 16)
        Me.btnBack.Text = "Back"
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label1.Location = New System.Drawing.Point(5, 2)
        Me.Label1.Size = New System.Drawing.Size(80, 14)
        Me.Label1.Text = "OBR Vibration"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Label2.Location = New System.Drawing.Point(5, 38)
        Me.Label2.Size = New System.Drawing.Size(80, 18)
        Me.Label2.Text = "OBR Buzzar"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbVibON)
        Me.Panel1.Controls.Add(Me.rbVibOFF)
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Size = New System.Drawing.Size(88, 24)
        '
        'rbVibON
        '
        Me.rbVibON.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.rbVibON.Location = New System.Drawing.Point(8, 8)
        Me.rbVibON.Size = New System.Drawing.Size(40, 16)
        Me.rbVibON.Text = "ON"
        '
        'rbVibOFF
        '
        Me.rbVibOFF.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.rbVibOFF.Location = New System.Drawing.Point(48, 8)
        Me.rbVibOFF.Size = New System.Drawing.Size(40, 16)
        Me.rbVibOFF.Text = "OFF"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbBuzzON)
        Me.Panel2.Controls.Add(Me.rbBuzzOFF)
        Me.Panel2.Location = New System.Drawing.Point(8, 56)
        Me.Panel2.Size = New System.Drawing.Size(88, 24)
        '
        'rbBuzzON
        '
        Me.rbBuzzON.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.rbBuzzON.Location = New System.Drawing.Point(8, 0)
        Me.rbBuzzON.Size = New System.Drawing.Size(40, 20)
        Me.rbBuzzON.Text = "ON"
        '
        'rbBuzzOFF
        '
        Me.rbBuzzOFF.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.rbBuzzOFF.Location = New System.Drawing.Point(48, 0)
        Me.rbBuzzOFF.Size = New System.Drawing.Size(40, 20)
        Me.rbBuzzOFF.Text = "OFF"
        '
        'frmSetting
        '
        Me.ClientSize = New System.Drawing.Size(126, 119)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.btnBack)
        Me.Font = New System.Drawing.Font("MS Gothic", 8.25!, System.Drawing.FontStyle.Regular)
        Me.Text = "<Setting>"

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents rbVibON As System.Windows.Forms.RadioButton
    Friend WithEvents rbVibOFF As System.Windows.Forms.RadioButton
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents rbBuzzON As System.Windows.Forms.RadioButton
    Friend WithEvents rbBuzzOFF As System.Windows.Forms.RadioButton
End Class
