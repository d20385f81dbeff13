Imports System.Collections.Generic
Imports System.Drawing
Imports System.Drawing.Imaging
Imports System.Linq
Imports System.Reflection
Imports System.Threading
Imports System.Windows.Forms
Imports DTX5VDemoVB

''' <summary>
''' DTX5VDemoVB's screens driven through their own buttons: start and menu, data view, upload,
''' image view. Message boxes are answered by DEVICE_MSGBOX_ANSWERS (no answer left: the first button).
''' </summary>
Public Class DemoScreensTests
    Implements IDisposable

    Private Shared ReadOnly sStockFPath As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME
    ''' <summary>
    ''' forms holds every form a test showed itself. Dispose frees these together with the screens
    ''' held in globals.
    ''' </summary>
    Private ReadOnly forms As New List(Of Form)

    Public Sub New()
        ' Clearing the answers means no answer list left by another test is applied here.
        Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", Nothing)
        GeneralInit()
        ' g_frmMainMenu is set because the screens' Back buttons return to it, as the asserts on
        ' menu.Visible show.
        g_frmMainMenu = Shown(New frmMainMenu())
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", Nothing)
        ' Screens opened through buttons are reached only through the globals. Any that this test
        ' never opened are Nothing and are skipped.
        For Each f As Form In forms.Concat({g_frmDataView, g_frmUpLdPrint, g_frmOthers, g_frmViewImage, g_frmDispImage})
            If f IsNot Nothing Then f.Dispose()
        Next
    End Sub

    Private Function Shown(Of T As Form)(ByVal form As T) As T
        forms.Add(form)
        form.Show()
        Return form
    End Function

    Private Shared Sub Answers(ByVal list As String)
        Environment.SetEnvironmentVariable("DEVICE_MSGBOX_ANSWERS", list)
    End Sub

    <Fact>
    Public Sub Start_PreparesEmptyData_OpensTheMenu_WhoseEntriesOpenTheirScreensAndComeBack()
        ' "old" is written first. The assert then shows that merely showing frmStart empties the
        ' stock data.
        File.WriteAllText(sStockFPath, "old" & vbCrLf)
        Dim start As frmStart = Shown(New frmStart())
        Assert.Equal("", File.ReadAllText(sStockFPath))
        start.btnStart.PerformClick()
        Dim menu As frmMainMenu = g_frmMainMenu
        ' The start button created this menu, not Shown, so it is added here to be disposed.
        forms.Add(menu)
        Assert.True(menu.Visible)
        Assert.False(start.Visible)

        menu.btnMenu2.PerformClick()
        Assert.True(g_frmDataView.Visible And Not menu.Visible)
        g_frmDataView.btnBack.PerformClick()
        Assert.True(menu.Visible And g_frmDataView.IsDisposed)
        menu.btnMenu3.PerformClick()
        Assert.True(g_frmUpLdPrint.Visible And Not menu.Visible)
        g_frmUpLdPrint.btnBack.PerformClick()
        Assert.True(menu.Visible And g_frmUpLdPrint.IsDisposed)
        menu.btnMenu4.PerformClick()
        Assert.True(g_frmOthers.Visible And Not menu.Visible)
        g_frmOthers.btnBack.PerformClick()
        Assert.True(menu.Visible And g_frmOthers.IsDisposed)
    End Sub

    ''' <summary>
    ''' Handler looks up a private instance handler by name. The tests invoke it directly to deliver
    ''' a key that no real keyboard sends.
    ''' </summary>
    Private Shared Function Handler(ByVal form As Form, ByVal name As String) As MethodInfo
        Return form.GetType().GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic)
    End Function

    ''' <summary>The program runs as its Main does, on a thread of its own; each way out must end Main.</summary>
    <Fact>
    Public Sub ExitAndDelete_EndTheProgram()
        Dim delete As New KeyEventArgs(Keys.Delete)
        Dim ways As New Dictionary(Of String, Action(Of frmStart)) From {
            {"Delete on Start Demo", Sub(s)
                                         Handler(s, "btnStart_KeyDown").Invoke(s, {s.btnStart, delete})
                                     End Sub},
            {"menu Exit", Sub(s)
                              s.btnStart.PerformClick()
                              g_frmMainMenu.btnMenu5.PerformClick()
                          End Sub},
            {"Delete on a menu entry", Sub(s)
                                           s.btnStart.PerformClick()
                                           Handler(g_frmMainMenu, "btnMenu2_KeyDown").Invoke(g_frmMainMenu, {g_frmMainMenu.btnMenu2, delete})
                                       End Sub}}
        ' Each way to exit starts its own copy of Main. The background thread cannot keep the test
        ' process alive if a way fails to end it.
        For Each way In ways
            Dim program As New Thread(AddressOf frmStart.Main)
            program.IsBackground = True
            program.Start()
            Dim start As frmStart = Nothing
            ' The loop polls up to 100 times, 100 ms apart, for a frmStart whose handle exists,
            ' about ten seconds in all.
            For i As Integer = 1 To 100
                start = Application.OpenForms.OfType(Of frmStart)().FirstOrDefault(Function(f) f.IsHandleCreated)
                If start IsNot Nothing Then Exit For
                Thread.Sleep(100)
            Next
            Assert.NotNull(start)
            ' The form belongs to the program's thread, so the exit steps are run there through
            ' Invoke.
            start.Invoke(New MethodInvoker(Sub() way.Value.Invoke(start)))
            ' Main must finish within 10000 ms. way.Key names the way that did not end it.
            Assert.True(program.Join(10000), way.Key)
        Next
    End Sub

    <Fact>
    Public Sub DataView_ShowsTheFile_SaveAndBackAsAnswered()
        File.WriteAllText(sStockFPath, "A,4901,12,150" & vbCrLf)
        Dim view As frmDataView = Shown(New frmDataView())
        Assert.Equal("A,4901,12,150" & vbCrLf, view.txtDataView.Text)
        view.txtDataView.Text = "A,4901,12,150" & vbCrLf & "B,4902,3,99"

        ' The first box is answered 103 and the second 102. The first Save keeps the screen and
        ' the file unchanged, and the second writes the file and returns to the menu.
        Answers("103,102")
        view.btnSave.PerformClick()
        Assert.True(view.Visible)
        Assert.Equal("A,4901,12,150" & vbCrLf, File.ReadAllText(sStockFPath))
        view.btnSave.PerformClick()
        ' The file holds the text exactly as edited, with no CRLF added after the last line.
        Assert.Equal("A,4901,12,150" & vbCrLf & "B,4902,3,99", File.ReadAllText(sStockFPath))
        Assert.True(view.IsDisposed And g_frmMainMenu.Visible)

        view = Shown(New frmDataView())
        Answers("103,102")
        view.btnBack.PerformClick()
        Assert.True(view.Visible)
        view.btnBack.PerformClick()
        Assert.True(view.IsDisposed And g_frmMainMenu.Visible)
    End Sub

    <Fact>
    Public Sub Upload_Yes_CopiesTheDataToThePC_NoDataOrNo_RunsNothing()
        ' The PC folder is deleted first, so an upload from an earlier run cannot satisfy the
        ' assert.
        Dim pcDir As String = Path.Combine(Path.GetTempPath(), "DemoScreensTests-pc")
        Dim uploaded As String = Path.Combine(pcDir, "DTX5VDemoVB", sSTOCKFILENAME)
        If Directory.Exists(pcDir) Then Directory.Delete(pcDir, True)
        Environment.SetEnvironmentVariable("DEVICE_PC_DIR", pcDir)
        File.WriteAllText(sStockFPath, "A,4901,12,150" & vbCrLf)
        Dim upload As frmUpLdPrint = Shown(New frmUpLdPrint())

        upload.btnUpload.PerformClick()
        Assert.Equal("A,4901,12,150" & vbCrLf, File.ReadAllText(uploaded))

        ' Without stock data, a message is shown and nothing is uploaded.
        File.Delete(uploaded)
        File.Delete(sStockFPath)
        Dim said As String = BTLibVBTests.Stderr(Sub() upload.btnUpload.PerformClick())
        Assert.Contains("""Inventory Data does \nnot exist."" (type 1)", said)
        Assert.False(File.Exists(uploaded))

        File.WriteAllText(sStockFPath, "A,4901,12,150" & vbCrLf)
        ' Answering 103 to the upload question leaves nothing uploaded.
        Answers("103")
        upload.btnUpload.PerformClick()
        Assert.False(File.Exists(uploaded))
    End Sub

    <Fact>
    Public Sub ViewImage_ListsTheJpgsByName_ShowsTheChosenOne_BackReturns()
        ' Backslashes are turned into slashes so the path works on this file system.
        Dim folder As String = sPROJFOLDERPATH.Replace("\", "/")
        Dim names() As String = {"DemoScreensTests-1.jpg", "DemoScreensTests-2.jpg"}
        For i As Integer = 0 To 1
            ' The widths are 20 and 30 and the height 15, so the image shown is identified by its
            ' 30×15 size.
            Using bmp As New Bitmap(20 + i * 10, 15)
                bmp.Save(folder & "/" & names(i), ImageFormat.Jpeg)
            End Using
        Next
        Try
            g_frmOthers = Shown(New frmOthers())
            g_frmOthers.btnViewImage.PerformClick()
            Dim list As ListBox = g_frmViewImage.lbSelImage
            ' Subset allows other JPEGs already in the folder. A blank entry is always last.
            Assert.Subset(list.Items.Cast(Of String)().ToHashSet(), names.ToHashSet())
            Assert.Equal("", CStr(list.Items(list.Items.Count - 1)))

            list.SelectedItem = names(1)
            g_frmViewImage.btnView.PerformClick()
            Assert.True(g_frmDispImage.Visible And Not g_frmViewImage.Visible)
            Assert.Equal(New Size(30, 15), g_frmDispImage.pbImage.Image.Size)
            g_frmDispImage.btnBack.PerformClick()
            Assert.True(g_frmViewImage.Visible And g_frmDispImage.IsDisposed)
            g_frmViewImage.btnBack.PerformClick()
            Assert.True(g_frmOthers.Visible And g_frmViewImage.IsDisposed)
        Finally
            ' The images are deleted in Finally, so a failing assert does not leave them for other
            ' tests.
            For Each name As String In names
                File.Delete(folder & "/" & name)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub ViewImage_FolderGone_ListsOnlyTheBlankEntry()
        Dim folder As String = sPROJFOLDERPATH.Replace("\", "/")
        ' The folder is renamed away and restored in Finally, so later tests find it again.
        Directory.Move(folder, folder & "-away")
        Try
            g_frmOthers = Shown(New frmOthers())
            g_frmOthers.btnViewImage.PerformClick()
            Assert.Equal({""}, g_frmViewImage.lbSelImage.Items.Cast(Of String)())
            Assert.True(g_frmViewImage.Visible)
        Finally
            Directory.Move(folder & "-away", folder)
        End Try
    End Sub
End Class
