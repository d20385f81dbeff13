' A single demo form that shows a message box through the CommonCTLVB Api when btn_YNCancel is
' clicked. It closes with an OK result when the exit button or the Delete key is pressed. Focus is
' steered back to btn_YNCancel on load, after the box returns, and whenever the form gains focus.
Imports System
Imports System.Windows.Forms

Imports CommonCTLVB

Public Class Form1
    Inherits System.Windows.Forms.Form

    Public Sub New()
        MyBase.New()

        'CODEGEN: ‚±‚Ì‹Œ³‚Í Windows ƒtƒH[ƒ€ ƒfƒU ƒCƒi‚Å•K—v‚Å‚·B
        InitializeComponent()

        'InitializeComponent() ŒÄ‚Ño‚µ‚Ì’ö‚É’Ç‰Á‚µ‚Ä‚­‚¾‚³‚¢B

    End Sub

    ''' <summary>
    ''' Entry point; Application.Run blocks until this form closes.
    ''' </summary>
    Shared Sub Main()
        Application.Run(New Form1())
    End Sub

    ''' <summary>
    ''' Delete pressed while the button has focus closes the form with OK, the same as
    ''' Form1_KeyDown.
    ''' </summary>
    Private Sub btn_YNCancel_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btn_YNCancel.KeyDown
        If e.KeyCode = Keys.Delete Then
            DialogResult = DialogResult.OK
            Close()
        End If

    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        btn_YNCancel.Focus()
    End Sub

    Private Sub Form1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Delete Then
            DialogResult = DialogResult.OK
            Close()
        End If
    End Sub

    Private Sub btn_YNCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_YNCancel.Click
        Const SCRNCTL_YES_NO_CANCEL_BOX As Integer = 3
        ' IntPtr.Zero passes no owner window, and the returned value is ignored, so the choice
        ' made in the box changes nothing here.
        CommonCTLVB.Api.CTLMessageBox(IntPtr.Zero, "YesNoCancel BOX", "DT-X5 Demo", SCRNCTL_YES_NO_CANCEL_BOX)
        btn_YNCancel.Focus()

    End Sub

    Private Sub btn_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btn_Exit.Click
        DialogResult = System.Windows.Forms.DialogResult.OK
        Close()
    End Sub

    Private Sub Form1_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        btn_YNCancel.Focus()
    End Sub

End Class
