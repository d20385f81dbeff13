#Region " NOTE  DTX-5 OBR Demo Application "
' ----------------------------------------------------------------------
' DESCRIPTION:
'   Code to support:
'   (1) The other setting of application.
' ----------------------------------------------------------------------
#End Region

Imports System.Windows.Forms

''' <summary>
''' Menu screen that opens image viewing or the OBR settings, with a Back button to the main menu.
''' Each button acts on a click or on Enter, and Delete on any of the three buttons returns to the
''' main menu. Opening a sub-screen creates a new form each time and only hides this one, so the
''' shared g_frmOthers instance stays alive for frmSetting to show again. A focused button is drawn
''' light gray on black.
''' </summary>
Public Class frmOthers

    Private Sub frmOthers_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Focus starts on the image button; the form's GotFocus handler below moves it to Back
        ' whenever the form itself receives focus.
        Me.btnViewImage.Focus()
    End Sub

    Private Sub frmOthers_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' Passing focus on to a button keeps one of them focused, so its highlight colors apply.
        Me.btnBack.Focus()
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        proc_btnBack()

    End Sub

    Private Sub btnBack_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown

        ' Enter and Delete both return to the main menu; any other key is ignored.
        If e.KeyCode = Keys.Enter Then
            proc_btnBack()
        ElseIf e.KeyCode = Keys.Delete Then
            proc_btnBack()
        End If

    End Sub

    Private Sub btnViewImage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnViewImage.Click
        proc_btnViewImage()
    End Sub

    Private Sub btnViewImage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnViewImage.KeyDown

        If e.KeyCode = Keys.Enter Then
            proc_btnViewImage()
        ElseIf e.KeyCode = Keys.Delete Then
            ' Delete acts as Back from this button too, not as image viewing.
            proc_btnBack()
        End If

    End Sub

    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        proc_btnSetting()
    End Sub

    Private Sub btnSetting_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnSetting.KeyDown

        If e.KeyCode = Keys.Enter Then
            proc_btnSetting()
        ElseIf e.KeyCode = Keys.Delete Then
            proc_btnBack()
        End If

    End Sub
    ''' <summary>
    ''' Shows the main menu first, closes this form, then focuses the menu's btnMenu4 button. Close,
    ''' unlike the Hide used for sub-screens, disposes this form because it was opened with Show.
    ''' </summary>
    Private Function proc_btnBack() As Boolean

        g_frmMainMenu.Show()
        Me.Close()
        g_frmMainMenu.btnMenu4.Focus()

    End Function
    Private Function proc_btnViewImage() As Boolean

        ' A fresh frmViewImage is created on every visit, replacing whatever g_frmViewImage held.
        g_frmViewImage = New frmViewImage
        g_frmViewImage.Show()

        ' Hiding instead of closing keeps this form alive, since frmSetting returns by showing
        ' g_frmOthers.
        Me.Hide()

    End Function
    Private Function proc_btnSetting() As Boolean

        ' Same pattern as image viewing: a new instance goes into g_frmSetting, then this form is
        ' hidden so frmSetting can show it again.
        g_frmSetting = New frmSetting
        g_frmSetting.Show()

        Me.Hide()

    End Function
    Private Sub btnViewImage_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewImage.GotFocus
        ' Focus highlight: inverted colors mark the active button, and LostFocus restores black
        ' text on light gray.
        btnViewImage.BackColor = Color.Black
        btnViewImage.ForeColor = Color.LightGray
    End Sub

    Private Sub btnViewImage_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnViewImage.LostFocus
        btnViewImage.BackColor = Color.LightGray
        btnViewImage.ForeColor = Color.Black
    End Sub

    Private Sub btnSetting_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetting.GotFocus
        ' Same focus highlight as the image button.
        btnSetting.BackColor = Color.Black
        btnSetting.ForeColor = Color.LightGray
    End Sub

    Private Sub btnSetting_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSetting.LostFocus
        btnSetting.BackColor = Color.LightGray
        btnSetting.ForeColor = Color.Black
    End Sub

    Private Sub btnBack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.GotFocus
        ' Same focus highlight for Back.
        btnBack.BackColor = Color.Black
        btnBack.ForeColor = Color.LightGray
    End Sub

    Private Sub btnBack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.LostFocus
        btnBack.BackColor = Color.LightGray
        btnBack.ForeColor = Color.Black
    End Sub
End Class
