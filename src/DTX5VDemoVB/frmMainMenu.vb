' Serves as the application's main menu of five buttons, driven by tap or keyboard. Buttons one to
' four each call a Proc_ function that builds a new sub-form, stores it in a shared global
' variable, shows it and hides the menu. Button five exits the application. Enter on a focused
' button does what its click does, while Delete on any menu button exits. Each button swaps black
' and light gray colors on focus changes so the selected item stands out, and the form passes its
' own focus to the first button.
Option Strict On
Option Explicit On 
Imports Microsoft.WindowsCE.Forms

Public Class frmMainMenu

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化処理を追加して下さい。

    End Sub

    ''' <summary>
    ''' Starts keyboard navigation on the first button, so Enter and Delete have a target as soon as
    ''' the menu appears.
    ''' </summary>
    Private Sub frmMainMenu_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.btnMenu1.Focus()
    End Sub

    Private Sub btnMenu1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu1.Click
        Call Proc_OBRRead()
    End Sub

    Private Sub btnMenu2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu2.Click
        Call Proc_DataView()
    End Sub

    Private Sub btnMenu3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu3.Click
        Call Proc_UpLdPrint()
    End Sub

    Private Sub btnMenu4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu4.Click
        Call Proc_Others()
    End Sub

    Private Sub btnMenu5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMenu5.Click
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Each time the form itself receives focus, focus is pushed down to btnMenu1 so the key
    ''' handlers and highlight colors apply again.
    ''' </summary>
    Private Sub frmMainMenu_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Me.btnMenu1.Focus()
    End Sub

    ''' <summary>
    ''' Enter repeats the click action, and Delete is the exit key on every menu button, not only on
    ''' btnMenu5.
    ''' </summary>
    Private Sub btnMenu1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMenu1.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Call Proc_OBRRead()
        ElseIf (e.KeyCode = Keys.Delete) Then
            Application.Exit()
        End If
    End Sub

    Private Sub btnMenu2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMenu2.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Call Proc_DataView()
        ElseIf (e.KeyCode = Keys.Delete) Then
            Application.Exit()
        End If
    End Sub

    Private Sub btnMenu3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMenu3.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Call Proc_UpLdPrint()
        ElseIf (e.KeyCode = Keys.Delete) Then
            Application.Exit()
        End If
    End Sub

    Private Sub btnMenu4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMenu4.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Call Proc_Others()
        ElseIf (e.KeyCode = Keys.Delete) Then
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' For the exit button, Enter and Delete lead to the same result.
    ''' </summary>
    Private Sub btnMenu5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnMenu5.KeyDown
        If (e.KeyCode = Keys.Enter) Then
            Application.Exit()
        ElseIf (e.KeyCode = Keys.Delete) Then
            Application.Exit()
        End If
    End Sub

    ''' <summary>
    ''' Builds a fresh frmOBRRead on every call and overwrites g_frmOBRRead. It then hides rather
    ''' than closes the menu, so the menu instance stays alive for a sub-form to show again. The
    ''' Boolean result is never set, and callers discard it through Call.
    ''' </summary>
    Private Function Proc_OBRRead() As Boolean
        g_frmOBRRead = New frmOBRRead()
        g_frmOBRRead.Show()
        Me.Hide()
    End Function

    ''' <summary>
    ''' Follows the same pattern as Proc_OBRRead, for frmDataView through g_frmDataView.
    ''' </summary>
    Private Function Proc_DataView() As Boolean
        g_frmDataView = New frmDataView()
        g_frmDataView.Show()
        Me.Hide()
    End Function

    Private Function Proc_UpLdPrint() As Boolean
        g_frmUpLdPrint = New frmUpLdPrint()
        g_frmUpLdPrint.Show()
        Me.Hide()
    End Function

    Private Function Proc_Others() As Boolean
        g_frmOthers = New frmOthers()
        g_frmOthers.Show()
        Me.Hide()
    End Function
    ''' <summary>
    ''' A focused button is drawn light gray on black, and the matching LostFocus handler restores
    ''' black on light gray. btnMenu2 to btnMenu5 repeat this pair.
    ''' </summary>
    Private Sub btnMenu1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu1.GotFocus
        Me.btnMenu1.BackColor = Color.Black
        Me.btnMenu1.ForeColor = Color.LightGray
    End Sub

    Private Sub btnMenu1_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu1.LostFocus
        Me.btnMenu1.BackColor = Color.LightGray
        Me.btnMenu1.ForeColor = Color.Black
    End Sub
    Private Sub btnMenu2_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu2.GotFocus
        Me.btnMenu2.BackColor = Color.Black
        Me.btnMenu2.ForeColor = Color.LightGray
    End Sub

    Private Sub btnMenu2_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu2.LostFocus
        Me.btnMenu2.BackColor = Color.LightGray
        Me.btnMenu2.ForeColor = Color.Black
    End Sub
    Private Sub btnMenu3_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu3.GotFocus
        Me.btnMenu3.BackColor = Color.Black
        Me.btnMenu3.ForeColor = Color.LightGray
    End Sub

    Private Sub btnMenu3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu3.LostFocus
        Me.btnMenu3.BackColor = Color.LightGray
        Me.btnMenu3.ForeColor = Color.Black
    End Sub
    Private Sub btnMenu4_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu4.GotFocus
        Me.btnMenu4.BackColor = Color.Black
        Me.btnMenu4.ForeColor = Color.LightGray
    End Sub

    Private Sub btnMenu4_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu4.LostFocus
        Me.btnMenu4.BackColor = Color.LightGray
        Me.btnMenu4.ForeColor = Color.Black
    End Sub
    Private Sub btnMenu5_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu5.GotFocus
        Me.btnMenu5.BackColor = Color.Black
        Me.btnMenu5.ForeColor = Color.LightGray
    End Sub

    Private Sub btnMenu5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMenu5.LostFocus
        Me.btnMenu5.BackColor = Color.LightGray
        Me.btnMenu5.ForeColor = Color.Black
    End Sub
End Class
