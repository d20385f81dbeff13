#Region " NOTE  DTX-5 OBR Demo Application "
' ----------------------------------------------------------------------
' DESCRIPTION:
'   Code to support:
'   (1) switching the OBR Buzzer and Vibration on or off.
' ----------------------------------------------------------------------
#End Region

''' <summary>
''' Lets the user switch the OBR buzzer and vibration on or off through the shared flags g_bOBRBuzz
''' and g_bOBRVib. Load sets the radio buttons from the flags, and each ON button's CheckedChanged
''' handler writes its Checked state back. Enter or Delete on Back, a Back click, or Delete on an ON
''' button shows the hidden g_frmOthers screen and closes this one.
''' </summary>
Public Class frmSetting


    Private Sub frmSetting_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Exactly one button of each pair is checked, mirroring the flag; these assignments can
        ' raise CheckedChanged, which writes the same value back.
        If g_bOBRVib = True Then
            rbVibON.Checked = True
            rbVibOFF.Checked = False
        Else
            rbVibON.Checked = False
            rbVibOFF.Checked = True
        End If

        If g_bOBRBuzz = True Then
            Me.rbBuzzON.Checked = True
            Me.rbBuzzOFF.Checked = False
        Else
            Me.rbBuzzON.Checked = False
            Me.rbBuzzOFF.Checked = True
        End If

        ' Focus starts on Back so its highlight shows and Enter or Delete leaves at once.
        Me.btnBack.Focus()

    End Sub

    Private Sub frmSetting_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Me.btnBack.Focus()
    End Sub

    Private Sub rbBuzzON_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbBuzzON.CheckedChanged

        ' Only the ON button is handled: the flag is True exactly when rbBuzzON is checked, so
        ' choosing OFF updates it only through rbBuzzON losing its check.
        If Me.rbBuzzON.Checked = True Then
            g_bOBRBuzz = True
        Else
            g_bOBRBuzz = False
        End If

    End Sub

    Private Sub rbVibON_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbVibON.CheckedChanged

        ' Same rule for vibration: g_bOBRVib follows rbVibON.Checked.
        If Me.rbVibON.Checked = True Then
            g_bOBRVib = True
        Else
            g_bOBRVib = False
        End If

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        proc_btnBack()

    End Sub

    Private Sub btnBack_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown

        If e.KeyCode = Keys.Enter Then
            proc_btnBack()
        ElseIf e.KeyCode = Keys.Delete Then
            proc_btnBack()
        End If

    End Sub

    ''' <summary>
    ''' Shows g_frmOthers, which frmOthers only hid, before closing this form, then puts focus on
    ''' its Back button.
    ''' </summary>
    Private Function proc_btnBack() As Boolean
        g_frmOthers.Show()
        Me.Close()
        g_frmOthers.btnBack.Focus()
    End Function

    Private Sub rbBuzzON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbBuzzON.KeyDown

        ' Delete leaves the screen from the ON buttons; other keys get the default radio-button
        ' handling.
        If e.KeyCode = Keys.Delete Then
            proc_btnBack()
        End If

    End Sub

    Private Sub rbVibON_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbVibON.KeyDown
        If e.KeyCode = Keys.Delete Then
            proc_btnBack()
        End If


    End Sub

    Private Sub btnBack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.GotFocus
        ' Inverted colors mark Back while it has focus; LostFocus restores them.
        btnBack.BackColor = Color.Black
        btnBack.ForeColor = Color.LightGray
    End Sub

    Private Sub btnBack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.LostFocus
        btnBack.BackColor = Color.LightGray
        btnBack.ForeColor = Color.Black
    End Sub
End Class
