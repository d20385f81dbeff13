' A stock-entry screen that takes a barcode from the OBR scanner or the keyboard, then a code type
' and a quantity, and appends each finished entry as one comma-separated line to a stock file.
' When the barcode box gets focus, the scanner is set up through OBRInit if it is not ready yet
' and then opened; it is closed again when that box loses focus. A trigger key-up waits on
' m_hEvent before reading the scan. m_iFlgOBRReady is the shared state that decides whether the
' focus handlers touch the reader. The Back paths release the scanner and return to the main menu.
Imports ObrLibVB
Imports System.IO

Public Class frmOBRRead
    Private m_hWndMe As IntPtr          'Pointer for the window of this form
    Private m_hWndTxtBarcode As IntPtr  'Pointer for the window of the textbox of barcode data 
    Private m_hEvent As IntPtr          'Pointer for event
    '''''''''''''''''''''''''''''''''''''''''''
    'm_iFlgOBRReady
    'The flag of OBR setting (1: Success, 0: Failure)
    Private m_iFlgOBRReady As Int32 = sOBR_NOTREADY
    'Constant of m_iFlgOBRReady
    Private Const sOBR_READY As Integer = 1
    Private Const sOBR_NOTREADY As Integer = 0
    '''''''''''''''''''''''''''''''''''''''''''

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmOBRRead_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Me.txtBCDData.Focus()

    End Sub

    ''' <summary>
    ''' Closes any open session first, so calling it again does not stack sessions. It applies the
    ''' global vibrator and buzzer flags, scanning key 7 and buffer type 0, then the notification
    ''' mode. Each call overwrites ret, so only the result of the notification call decides
    ''' readiness and is returned.
    ''' </summary>
    Public Function OBRInit() As Int32
        Dim ret As Int32    'return value

        OBRClose()

        ' The two False arguments make an auto-reset event that starts unsignaled, so each
        ' successful wait in txtBCDData_KeyUp uses up one signal.
        m_hEvent = CreateEvent(Nothing, False, False, "OBRScanningEvent")

        If (g_bOBRVib = False) Then
            ret = OBRSetVibrator(0)
        Else
            ret = OBRSetVibrator(1)
        End If

        If (g_bOBRBuzz = False) Then
            ret = OBRSetBuzzer(&H0)
        Else
            ret = OBRSetBuzzer(&H1)
        End If

        ret = OBRSetScanningKey(7)

        ret = OBRSetBuffType(0)

        ret = OBRSetScanningNotification(2, IntPtr.Zero)
        If (ret = 0) Then m_iFlgOBRReady = sOBR_READY

        Return ret

    End Function

    ''' <summary>
    ''' Returns Nothing, which is 0 for an Int32.
    ''' </summary>
    Public Function OBRTerminate() As Int32
        OBRClose()
        CloseHandle(m_hEvent)
        ' Cleared so that the Closing handler does not close the same value a second time.
        m_hEvent = IntPtr.Zero
        Return Nothing
    End Function

    ''' <summary>
    ''' Enter saves the entry. An empty barcode clears the code type and returns focus to the
    ''' barcode box. An empty quantity keeps focus on the quantity box. An empty code type is
    ''' written as "None".
    ''' </summary>
    Private Sub txtQuantity_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtQuantity.KeyUp
        Dim str1, str2 As String
        Dim sBarcode, sCodeType, sQnt As String

        If e.KeyCode = Keys.Enter Then
            sBarcode = Me.txtBCDData.Text.Trim()
            sCodeType = Me.txtCodeType.Text.Trim()
            sQnt = Me.txtQuantity.Text.Trim()

            If (sBarcode.Length < 1) Then
                Me.txtCodeType.Text = ""
                Me.txtBCDData.Focus()
            ElseIf (sQnt.Length < 1) Then
                Me.txtQuantity.Focus()
            Else
                If (sCodeType.Length < 1) Then
                    sCodeType = "None"
                End If

                str1 = GetDateTime()
                ' With code type Code39, barcode 4901234 and quantity 3, the record is
                ' "<GetDateTime()>,Code39,4901234,3".
                str2 = (str1 & "," & sCodeType & "," & sBarcode & "," & sQnt)

                Dim pFilePath As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME
                ' Append mode. The file is opened and closed for each entry, so every record
                ' is written as soon as Enter is pressed. When the write fails (a full disk), the
                ' file is closed, the user is told and the fields stay for another try.
                Try
                    Using stream As New StreamWriter(pFilePath, True, System.Text.Encoding.Default)
                        stream.WriteLine(str2)
                    End Using
                Catch ex As Exception
                    CommonCTLVB.Api.CTLMessageBox(IntPtr.Zero, "Write is" & vbLf & "failed", sNTFMSG_TITLE, CTL_M_OK)
                    Exit Sub
                End Try

                ' The fields are cleared only after a successful write. The Exit Sub above leaves
                ' them in place.
                Me.txtBCDData.Text = ""
                Me.txtCodeType.Text = ""
                Me.txtQuantity.Text = ""

                Me.txtBCDData.Focus()
            End If
        ElseIf (e.KeyCode = Keys.Delete) Then
            proc_btnBack()
        End If

    End Sub

    Private Sub txtCodeType_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles txtCodeType.KeyUp

        If (e.KeyCode = Keys.Enter) Then
            Me.txtQuantity.Focus()
        End If

    End Sub

    Private Sub frmOBRRead_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        Me.txtBCDData.Focus()

    End Sub

    ''' <summary>
    ''' After OBRTerminate, m_hEvent is IntPtr.Zero, so the form can close through either path.
    ''' </summary>
    Private Sub frmOBRRead_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        OBRClose()
        CloseHandle(m_hEvent)
    End Sub

    ''' <summary>
    ''' Maps a single code-type bit value to a display name. For example, 512 gives "CD128", while
    ''' 3, which combines two bits, or any unlisted value gives "Others".
    ''' </summary>
    Private Function GetCodeType(ByVal dwCodeType As Double) As String

        Dim sCodeTypeName As String

        Select Case dwCodeType
            Case 1
                sCodeTypeName = "Code39"
            Case 2
                sCodeTypeName = "NW-7"
            Case 4
                sCodeTypeName = "WPC Add"
            Case 8
                sCodeTypeName = "WPC"
            Case 16
                sCodeTypeName = "UPC-E Add"
            Case 32
                sCodeTypeName = "UPC-E"
            Case 64
                sCodeTypeName = "IDF"
            Case 128
                sCodeTypeName = "ITF"
            Case 256
                sCodeTypeName = "CD93"
            Case 512
                sCodeTypeName = "CD128"
            Case 1024
                sCodeTypeName = "MSI"
            Case 2048
                sCodeTypeName = "IATA"
            Case 4096
                sCodeTypeName = "RSS14"
            Case 8192
                sCodeTypeName = "RSSLTD"
            Case 16384
                sCodeTypeName = "RSSEXP"
            Case Else
                sCodeTypeName = "Others"
        End Select

        Return (sCodeTypeName)

    End Function

    Private Sub txtCodeType_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCodeType.KeyDown

        If (e.KeyCode = Keys.Delete) Then
            proc_btnBack()
        End If

    End Sub

    ''' <summary>
    ''' A failed init terminates and disposes the global g_frmOBRRead instance. The flag then stays
    ''' not ready, so the open step is skipped.
    ''' </summary>
    Private Sub txtBCDData_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBCDData.GotFocus

        Dim i As Int32
        Dim BCDData(256) As Byte

        'Do initialization(OBRInit)
        'Do your setup(OBROpen, OBRSetVibratior, OBRSetBuzzer, OBRSetScanningKey and OBRSetBuffType here)
        If m_iFlgOBRReady = sOBR_NOTREADY Then
            'OBR initialization 
            i = OBRInit()

            'When initialization is failed
            If (i <> 0) Then
                g_frmOBRRead.OBRTerminate()
                g_frmOBRRead.Dispose()
            End If
        End If   'If m_iFlgOBRReady = sOBR_NOTREADY Then

        'OBR open 
        If m_iFlgOBRReady = sOBR_READY Then
            ' Closing before opening means repeated focus events do not open a second session.
            OBRClose()
            i = OBROpen(IntPtr.Zero, 0)
        End If   'If m_iFlgOBRReady = sOBR_READY Then

    End Sub

    ''' <summary>
    ''' Keeps the reader active only while the barcode box has focus.
    ''' </summary>
    Private Sub txtBCDData_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtBCDData.LostFocus

        If m_iFlgOBRReady = sOBR_READY Then     'When OBREx setting is available
            OBRClose()
        End If   'If m_iFlgOBRReady = sOBR_READY Then

    End Sub

    ''' <summary>
    ''' F21 and F24 are the trigger keys. Each failed step clears the reader buffer and exits, so
    ''' stale data is not read on the next press.
    ''' </summary>
    Private Sub txtBCDData_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBCDData.KeyUp

        Dim i As Int32
        Dim CodeType As Double
        Dim BCDLen As Byte
        Dim BCDData(256) As Byte
        Dim sCodeTypeName As String
        Dim sNumName As String
        Dim [Event] As Double

        BCDData.Initialize()

        'Manage scanning with Trigger key
        If e.KeyCode = Keys.F21 Or e.KeyCode = Keys.F24 Then
            'Wait until event has been occurred
            i = WaitForSingleObject(m_hEvent, WAIT_TIME)  'wait for 258msec
            If i <> WAIT_OBJECT_0 Then
                OBRClearBuff()
                Exit Sub
            End If

            'Check the types of scanning events
            i = OBRGetLastEventStatus([Event])
            If [Event] <> 1 Then   'is the scan successfully?
                OBRClearBuff()
                Exit Sub
            End If

            'Get codetype and barcode data
            i = OBRGets(BCDData, CodeType, BCDLen)
            If i <> 0 Then
                OBRClearBuff()
                Exit Sub
            ElseIf BCDLen <= 0 Then
                OBRClearBuff()
                Exit Sub
            End If

            ' The array has 257 elements (0 to 256) and a Byte length is at most 255, so this
            ' index is always in range. For BCDLen 8, bytes 0 to 7 are decoded and byte 8 is
            ' zeroed.
            BCDData(BCDLen) = 0
            sNumName = System.Text.Encoding.ASCII.GetString(BCDData, 0, BCDLen)

            ' CodeType comes from OBRGets and is mapped to a name here.
            sCodeTypeName = GetCodeType(CodeType)

            Me.txtBCDData.Text = sNumName
            Me.txtCodeType.Text = sCodeTypeName

            OBRClearBuff()

            ' Moving focus away fires txtBCDData_LostFocus, which closes the reader while the
            ' quantity is typed.
            Me.txtQuantity.Focus()

        ElseIf e.KeyCode = Keys.Enter Then
            ' Enter means manual entry. The trimmed text is written back to the box, and an empty
            ' box stops here.
            sNumName = Me.txtBCDData.Text.Trim()
            Me.txtBCDData.Text = ""
            Me.txtBCDData.Text = sNumName

            If sNumName.Length < 1 Then
                Exit Sub
            End If

            Me.txtCodeType.Text = "Manual"
            Me.txtQuantity.Text = ""
            Me.txtQuantity.Focus()
        ElseIf (e.KeyCode = Keys.Delete) Then
            proc_btnBack()
        End If

    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click

        proc_btnBack()

    End Sub
    Private Sub btnBack_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown

        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Delete Then
            proc_btnBack()
        End If

    End Sub

    ''' <summary>
    ''' The scanner is released before the main menu is shown. Focus is set on the menu button after
    ''' this form closes.
    ''' </summary>
    Private Function proc_btnBack() As Boolean

        OBRTerminate()

        g_frmMainMenu.Show()
        Me.Close()
        g_frmMainMenu.btnMenu1.Focus()
    End Function

    ''' <summary>
    ''' Swapping the colors marks the button as focused; LostFocus restores them.
    ''' </summary>
    Private Sub btnBack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.GotFocus
        Me.btnBack.BackColor = Color.Black
        Me.btnBack.ForeColor = Color.LightGray
    End Sub

    Private Sub btnBack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.LostFocus
        Me.btnBack.BackColor = Color.LightGray
        Me.btnBack.ForeColor = Color.Black
    End Sub

End Class
