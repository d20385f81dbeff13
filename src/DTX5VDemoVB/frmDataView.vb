' Shows the stored data file in an editable text box and lets the user either save the edited text
' back to that file or go back to the main menu. Both paths first ask for Yes/No confirmation
' through CTLMessageBox. When they go ahead, they show the shared main menu held in g_frmMainMenu,
' close this form and focus that menu's btnMenu2. The Delete key acts as Back from the text box
' and from both buttons, while Enter triggers whichever button has focus. Load and save both build
' the file path from sSTOCKFOLDERPATH and sSTOCKFILENAME.
Imports System.IO
Imports CommonCTLVB
Imports DTX5VDemoVB.modCommon

Public Class frmDataView

    Public Sub New()
        MyBase.New()

        'この呼び出しは Windows フォーム デザイナで必要です。
        InitializeComponent()

        '    InitializeComponent() 呼び出しの後で初期化処理を追加します。

    End Sub

    ' Form Load
    Private Sub frmDataView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim filename As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME

        If System.IO.File.Exists(filename) Then
            txtDataView.Text = ""

            ' Passing True makes the reader detect the encoding from a byte order mark if the file
            ' has one; if the file does not exist, the text box is left unchanged.
            Dim sr As New StreamReader(filename, True)
            Dim strText As String = sr.ReadToEnd()
            txtDataView.Text = strText
            sr.Close()
        End If

        ' Focus starts in the text box so the user can edit, or press Delete to go back, without
        ' moving focus first.
        txtDataView.Focus()
    End Sub

    ' Event Handler
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        Call Proc_btnBack()
    End Sub

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Call Proc_btnSave()
    End Sub

    Private Sub btnSave_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnSave.KeyDown
        If e.KeyCode = Keys.Enter Then
            Call Proc_btnSave()
        ElseIf e.KeyCode = Keys.Delete Then
            Call Proc_btnBack()
        End If
    End Sub

    ''' <summary>
    ''' Any focus that lands on the form itself is passed on to the text box.
    ''' </summary>
    Private Sub frmDataView_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        txtDataView.Focus()
    End Sub

    Private Sub txtDataView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDataView.KeyDown
        If e.KeyCode = Keys.Delete Then
            Call Proc_btnBack()
        End If
    End Sub

    Private Sub btnBack_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Delete Then
            Call Proc_btnBack()
        End If
    End Sub

    ''' <summary>
    ''' When the answer is No the form stays open and False is returned; any other answer returns to
    ''' the menu.
    ''' </summary>
    Private Function Proc_btnBack() As Boolean
        Dim iresult As Integer = Api.CTLMessageBox(IntPtr.Zero, sNTFMSG_DVIEW_EXIT, sNTFMSG_TITLE, CTL_M_YESNO)
        If iresult = CTL_I_NO Then
            Return False
        Else
            ' The menu is shown before this form closes, so a window stays visible throughout;
            ' focus is then set on the menu's btnMenu2.
            g_frmMainMenu.Show()
            Me.Close()
            g_frmMainMenu.btnMenu2.Focus()
        End If
    End Function

    Private Function Proc_btnSave() As Boolean
        ' When the answer is No nothing is written and the form stays open.
        Dim iresult As Integer = Api.CTLMessageBox(IntPtr.Zero, sNTFMSG_DVIEW_SAVE, sNTFMSG_TITLE, CTL_M_YESNO)
        If iresult = CTL_I_NO Then
            Exit Function
        End If

        Dim strDataview As String = txtDataView.Text
        Dim filename As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME
        ' The existing file is removed first, so the StreamWriter below creates a fresh file
        ' holding only the text box contents.
        File.Delete(filename)

        ' When the write fails (a full disk), the file is closed, the user is told and the text
        ' stays in the box for another try.
        Try
            Using sw As New StreamWriter(filename)
                sw.Write(strDataview)
                sw.Flush()
            End Using
        Catch ex As Exception
            Api.CTLMessageBox(IntPtr.Zero, "Write is" & vbLf & "failed", sNTFMSG_TITLE, CTL_M_OK)
            Exit Function
        End Try

        g_frmMainMenu.Show()
        Me.Close()
        g_frmMainMenu.btnMenu2.Focus()
    End Function

    Private Sub btnSave_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.GotFocus
        ' A focused button is drawn inverted, with a black background and light gray text, and its
        ' LostFocus handler restores the normal colours; this shows which button Enter or Delete
        ' will act on.
        btnSave.BackColor = Color.Black
        btnSave.ForeColor = Color.LightGray
    End Sub

    Private Sub btnSave_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.LostFocus
        btnSave.BackColor = Color.LightGray
        btnSave.ForeColor = Color.Black
    End Sub

    Private Sub btnBack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.GotFocus
        btnBack.BackColor = Color.Black
        btnBack.ForeColor = Color.LightGray
    End Sub

    Private Sub btnBack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.LostFocus
        btnBack.BackColor = Color.LightGray
        btnBack.ForeColor = Color.Black
    End Sub
End Class
