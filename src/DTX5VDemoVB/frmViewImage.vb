Option Explicit On 
'-------------------------------------------------------------------------------
'  FILENAME: frmViewImage.vb
'  PURPOSE	 : Display the View Image Menu
'-------------------------------------------------------------------------------
Imports System
Imports System.Drawing
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.IO

''' <summary>
''' Lists the .jpg files in the project folder and opens the chosen one in frmDispImage. The Enter
''' and Delete keys work alongside the buttons.
''' </summary>
Public Class frmViewImage

    Dim sImgTitle(50) As String

    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call
    End Sub

#Region " Form Control Event "
    '*******************************************************************************
    '* PROCEDURE : frmViewImage_Load
    '* PURPOSE   : When ViewImage form loads, initialize components 
    '*				 
    '* EXECUTE   : automatically at loading form
    '*******************************************************************************
    Private Sub frmViewImage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '-------------------------------------------------------------------------------
        ' initialize data
        '-------------------------------------------------------------------------------
        Me.PopulatelbSelImage()
        'set focus to lbSelImage
        Me.lbSelImage.Focus()
        ' Index 0 is the first image, or the blank entry when there is no .jpg file to list.
        Me.lbSelImage.SelectedIndex = 0

    End Sub
    '*******************************************************************************
    '* PROCEDURE : frmViewImage_GotFocus
    '* PURPOSE   : Get focus on current form
    '* EXECUTE   : automatically when frmViewImage focused
    '*				 
    '*******************************************************************************
    Private Sub frmViewImage_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        'set focus to lbSelImage
        Me.lbSelImage.Focus()
    End Sub
    '*******************************************************************************
    '* PROCEDURE : btnView_Click
    '* PURPOSE   : View button is selected. 
    '* EXECUTE   : when View Button is clicked
    '* RETURN    : None
    '*******************************************************************************
    Private Sub btnView_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView.Click

        Me.proc_btnView()

    End Sub
    '*******************************************************************************
    '* FUNCTION   : PopulatelbSelImage()
    '* ARGUMENT   : none
    '* RETURN     : none
    '* PURPOSE    : Populate lbSelImage 
    '*******************************************************************************
    Private Sub PopulatelbSelImage()
        Dim iStrPos As Integer
        Dim sShortFName As String
        '***Clear Listbox
        Me.lbSelImage.Items.Clear()

        Dim sFPath As String
        ' When the folder is missing, the list holds only the blank entry.
        If Not Directory.Exists(sPROJFOLDERPATH) Then
            Me.lbSelImage.Items.Add("")
            Exit Sub
        End If
        '***Display all image file
        For Each sFPath In Directory.GetFiles(sPROJFOLDERPATH, "*.jpg")
            ' GetFiles returns full paths, and only the part after the last (back)slash is shown.
            ' For example, "\Program Files\DTX5VDemoVB\a.jpg" is listed as "a.jpg".
            iStrPos = 0
            sShortFName = ""


            iStrPos = sFPath.LastIndexOfAny(New Char() {"\"c, "/"c})
            sShortFName = sFPath.Substring(iStrPos + 1)

            Me.lbSelImage.Items.Add(sShortFName)


        Next sFPath
        ' The trailing blank entry is always last. Selecting it opens nothing, because the Nothing
        ' test treats it as no selection.
        Me.lbSelImage.Items.Add("")

    End Sub
    '*******************************************************************************
    '* PROCEDURE : lbSelImage_KeyDown
    '* PURPOSE   : When enter pushed, display the selected image
    '* EXECUTE   : When KeyDown event occured
    '* RETURN    : None
    '*******************************************************************************
    Private Sub lbSelImage_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lbSelImage.KeyDown
        Dim sSelItem As String

        If e.KeyCode = Keys.Enter Then
            ' This file does not set Option Strict On, so this Object comparison is late bound and
            ' an empty string equals Nothing.
            If Me.lbSelImage.SelectedItem = Nothing Then Exit Sub

            ' The full path is rebuilt from sPROJFOLDERPATH, so the listing and the opening must
            ' use the same folder constant.
            sSelItem = sPROJFOLDERPATH & "\" & CStr(Me.lbSelImage.SelectedItem)
            g_frmDispImage = New frmDispImage
            g_frmDispImage.m_sImgFPath = sSelItem
            ' Each Enter creates a new frmDispImage that replaces g_frmDispImage. Hide keeps this
            ' instance and its selection, whereas proc_btnBack closes it.
            g_frmDispImage.Show()
            Me.Hide()

        ElseIf e.KeyCode = Keys.Delete Then
            'back to previous menu
            proc_btnBack()
        End If
    End Sub
    '*******************************************************************************
    '* PROCEDURE : btnBack_Click
    '* PURPOSE   : back to frmOthers 
    '* NOTE 	 : When BtnBack is clicked
    '* RETURN    : None
    '*******************************************************************************
    Private Sub btnBack_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.Click

        proc_btnBack()

    End Sub
    '*******************************************************************************
    '* PROCEDURE : btnBack_KeyDown
    '* PURPOSE   : back to frmOthers, when ENTER or DELETE was pushed in the back button
    '* EXECUTE   : And KeyDown event occured.
    '* RETURN    : None
    '*******************************************************************************
    Private Sub btnBack_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown
        ' Enter and Delete on this button both go back.
        If e.KeyCode = Keys.Enter Then
            proc_btnBack()
        ElseIf e.KeyCode = Keys.Delete Then
            'back to previous menu
            proc_btnBack()
        End If

    End Sub
    '*******************************************************************************
    '* PROCEDURE : btnView_KeyDown
    '* PURPOSE   : work as btnView_Click, when ENTER was pushed in the view button
    '*             back to frmOthers, when DELETE was pushed in the view button
    '* EXECUTE   : And KeyDown event occured.
    '* RETURN    : None
    '*******************************************************************************
    Private Sub btnView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnView.KeyDown
        If e.KeyCode = Keys.Enter Then
            'display the selected image
            proc_btnView()

        ElseIf e.KeyCode = Keys.Delete Then
            'back to previous menu
            proc_btnBack()

        End If

    End Sub

#End Region

#Region " procedures/Functions "
    '*******************************************************************************
    '* Procedure  : proc_btnBack
    '* Execute    : when Back is selected
    '* Return     : False
    '*******************************************************************************
    Private Function proc_btnBack() As Boolean
        ' g_frmOthers is shown before this form closes, and its Back button gets focus afterwards.
        ' The function has no Return, so its result is always False.
        g_frmOthers.Show()
        Me.Close()
        g_frmOthers.btnBack.Focus()
    End Function
    '*******************************************************************************
    '* Procedure  : proc_btnView
    '* Execute    : when View is selected
    '* Return     : True when an image is displayed
    '*******************************************************************************
    Private Function proc_btnView() As Boolean
        'exit procedures when no item is selected
        If Me.lbSelImage.SelectedItem = Nothing Then Return False
        ' These are the same steps as the Enter branch of lbSelImage_KeyDown, so keep both in
        ' step.
        Dim sSelItem As String

        sSelItem = sPROJFOLDERPATH & "\" & CStr(Me.lbSelImage.SelectedItem)
        g_frmDispImage = New frmDispImage
        g_frmDispImage.m_sImgFPath = sSelItem
        g_frmDispImage.Show()
        Me.Hide()
        'exit function without error       
        Return True

    End Function
    '*******************************************************************************
    '* PROCEDURE : btnView_GotFocus
    '* PURPOSE   : When BtnView got focus, it becomes black square
    '* EXECUTE   : When BtnView got a focus
    '* RETURN    : none
    '*******************************************************************************
    Private Sub btnView_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView.GotFocus
        'When BtnView got focus, it becomes black square
        Me.btnView.BackColor = Color.Black
        ' The inverted colours mark focus, because the device is driven by keys. LostFocus must
        ' restore the same pair.
        Me.btnView.ForeColor = Color.LightGray
    End Sub
    '*******************************************************************************
    '* PROCEDURE : btnView_LostFocus()
    '* PURPOSE   : When BtnView lost focus, it is restored.
    '* EXECUTE   : When btnView lost focus
    '* RETURN    : None
    '*******************************************************************************
    Private Sub btnView_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnView.LostFocus
        'When BtnView lost focus, it becomes black rectangle 
        Me.btnView.BackColor = Color.LightGray
        Me.btnView.ForeColor = Color.Black
    End Sub

    '*******************************************************************************
    '* PROCEDURE : btnBack_GotFocus
    '* PURPOSE   : When BtnBack got focus, it becomes black square
    '* EXECUTE   : When BtnBack got a focus
    '* RETURN    : None
    '*******************************************************************************
    Private Sub btnBack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.GotFocus
        'When BtnBack got focus, it becomes black square
        Me.btnBack.BackColor = Color.Black
        ' These are the same focus colours as btnView. btnBack_LostFocus restores them.
        Me.btnBack.ForeColor = Color.LightGray
    End Sub
    '*******************************************************************************
    '* PROCEDURE : btnBack_LostFocus()
    '* PURPOSE   : When BtnBack lost focus, it is restored.
    '* EXECUTE   : When btnBack lost focus
    '* RETURN    : None
    '*******************************************************************************
    Private Sub btnBack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.LostFocus
        'When BtnBack lost focus, it becomes black rectangle 
        Me.btnBack.BackColor = Color.LightGray
        Me.btnBack.ForeColor = Color.Black
    End Sub


#End Region

   
End Class
