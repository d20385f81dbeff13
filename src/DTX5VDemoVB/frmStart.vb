' Starts the application and shows the start screen. Main runs this form as the application's main
' form, and loading it calls GeneralInit. Start, by click or Enter, creates a new main menu,
' stores it in g_frmMainMenu so that other forms can return to it, and hides this form. Delete on
' the Start button ends the application.
Imports DTX5VDemoVB.modCommon

Public Class frmStart

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '    InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    ' Main
    Public Shared Sub Main()
        Application.Run(New frmStart())
    End Sub

    ' Form Load
    Private Sub frmStart_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GeneralInit()
        btnStart.Focus()
    End Sub

    ' Event Handler
    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        g_frmMainMenu = New frmMainMenu()
        g_frmMainMenu.Show()
        ' Hiding rather than closing keeps the main form alive, and with it the Application.Run
        ' message loop, while the other forms are in use.
        Me.Hide()
    End Sub

    Private Sub frmStart_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        btnStart.Focus()
    End Sub

    Private Sub btnStart_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnStart.KeyDown
        If e.KeyCode = Keys.Enter Then
            g_frmMainMenu = New frmMainMenu()
            g_frmMainMenu.Show()
            Me.Hide()
        ElseIf e.KeyCode = Keys.Delete Then
            Application.Exit()
        End If
    End Sub

    Private Sub btnStart_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.GotFocus
        btnStart.BackColor = Color.Black
        btnStart.ForeColor = Color.LightGray
    End Sub

    Private Sub btnStart_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStart.LostFocus
        btnStart.BackColor = Color.LightGray
        btnStart.ForeColor = Color.Black
    End Sub
End Class
