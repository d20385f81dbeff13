' Uploads the stock data file by running flce.exe, or prints it as a receipt on a Bluetooth
' printer reached through a serial port. Clicks and the Enter key on each button lead to the proc_
' functions, and Delete on any button returns to the main menu form. Printing follows a fixed
' order: initialize the Bluetooth library, run an inquiry, pick the first device, bind it to COM5,
' open and configure the port, write through BWrite, then close the port and deinitialize. Both
' paths use the file built from sSTOCKFOLDERPATH and sSTOCKFILENAME. BTP_Write_Image streams a
' one-bit bitmap to an open port as raster lines.
Imports BTLibVB
Imports BTLibVB.Api
Imports CommonCTLVB.Api

Public Class frmUpLdPrint

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Private Sub frmUpLdPrint_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' On load the Upload button takes focus, so its GotFocus handler gives it the black
        ' highlight first.
        btnUpload.Focus()
    End Sub

    Private Sub frmUpLdPrint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.GotFocus
        ' When the form itself receives focus, focus moves on to the Back button.
        btnBack.Focus()
    End Sub

    Private Sub btnBTPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBTPrint.Click
        proc_btnBTPrint()
        ' Update repaints invalid areas at once, because the print routine holds the UI thread
        ' until it finishes.
        Me.Update()
    End Sub

    Private Sub btnUpload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpload.Click
        proc_btnUpload()
    End Sub

    ''' <summary>
    ''' Runs flce.exe on the stock file and blocks until the process exits, for example with the
    ''' command line /S "folder\file" C:\DTX5VDemoVB\. The quotes keep a path that contains spaces
    ''' as one argument. Returns True only when CreateProcess succeeds and the wait ends with
    ''' WAIT_OBJECT_0.
    ''' </summary>
    Private Function ExecFLCE() As Boolean
        ' Passing -1 as the timeout makes WaitForSingleObject wait with no limit, so the form does
        ' not respond while the transfer runs.
        Dim dwTimeout As Integer = -1

        Dim wRes As Integer
        Dim dwExit As Integer
        Dim pi As ProcessInfo = Nothing

        Dim buffer(128) As Byte

        If pi Is Nothing Then
            pi = New ProcessInfo
        End If

        ' Shell execute FLCE
        wRes = CreateProcess("flce.exe", _
                            "/S " & """" & sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME & """" & " " & _
                            "C:\DTX5VDemoVB\", _
                            Nothing, Nothing, 0, 0, Nothing, Nothing, _
                            buffer, pi)

        ' If CreateProcess() failed, return error
        If 0 = wRes Then
            ' CreateProcess failed, so no handles were returned and none need closing.
            Return False
        End If

        ' Wait for the process to terminate with synchronize
        dwExit = WaitForSingleObject(pi.hProcess, dwTimeout)

        ' Always close Thread and Process handles
        CloseHandle(pi.hThread)
        ' Both handles are closed before the exit check, so neither is left open when the wait
        ' fails.
        CloseHandle(pi.hProcess)

        ' Return appropriate value
        If WAIT_OBJECT_0 <> dwExit Then
            Return False
        End If

        Return True
    End Function
    ' Bluetooth Inventory Receipt 
    Private Function BTP_Write_ScanCodes(ByVal hComm As IntPtr) As Boolean
        ' Writes the receipt: a ten-line banner, then one aligned line per stock record, then
        ' blank lines. Exceptions from BWrite or from parsing pass to the caller.
        Dim i As Integer
        Dim bytData(60) As Byte
        Dim bytData_tbl1(20) As String
        Dim q_no, p_no, s_date As Integer
        Dim strElementID As String
        Dim qty As String
        Dim price As String
        Dim stDataFile As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME

        '******* Bluetooth Print Driver Configuration ****************
        bytData_tbl1(0) = "************************************************" & vbCrLf
        bytData_tbl1(1) = "  ** S A M P L E   D E V I C E S   I N C .   ** " & vbCrLf
        bytData_tbl1(2) = "  H A N D H E L D   T E R M I N A L   D T - X 5 " & vbCrLf
        bytData_tbl1(3) = "  I N V E N T O R Y   C O N T R O L   D E M O   " & vbCrLf
        bytData_tbl1(4) = "************************************************" & vbCrLf
        bytData_tbl1(5) = "------------------------------------------------" & vbCrLf
        bytData_tbl1(6) = "  Printer Type: Bluetooth Printer               " & vbCrLf
        bytData_tbl1(7) = "  Blutooth Version: Version1.1                  " & vbCrLf
        bytData_tbl1(8) = "  Recommended Printer: Extech Model3500T        " & vbCrLf
        bytData_tbl1(9) = "------------------------------------------------" & vbCrLf
        bytData_tbl1(20) = vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf & vbCrLf

        ' Each banner line goes out in its own BWrite call; table entries 10 to 19 are never set
        ' or sent.
        For i = 0 To 4
            bytData = System.Text.Encoding.ASCII.GetBytes(bytData_tbl1(i))
            BWrite(hComm, bytData)
        Next

        For i = 5 To 9
            bytData = System.Text.Encoding.ASCII.GetBytes(bytData_tbl1(i))
            BWrite(hComm, bytData)
        Next

        'When StockData.txt exists
        If System.IO.File.Exists(stDataFile) Then

            ' True lets StreamReader detect the encoding from a byte order mark. Using closes the
            ' file even when a malformed line throws.
            Using msr As New System.IO.StreamReader(stDataFile, True)

            While msr.Peek <> -1
                Dim msTmp As String
                Dim strConv As String

                msTmp = ""
                strConv = ""

                msTmp = msr.ReadLine()

                ' Each line must hold at least three commas; with fewer, IndexOf returns -1 and
                ' Substring throws: the reader is closed and proc_btnBTPrint reports the failure.
                q_no = msTmp.IndexOf(",")
                p_no = msTmp.IndexOf(",", q_no + 1)
                s_date = msTmp.IndexOf(",", p_no + 1)

                ' The field before the first comma is skipped. For example, "7,4901234,12,150"
                ' gives the element ID "4901234", the quantity "12" and the price "150".
                strElementID = msTmp.Substring(q_no + 1, p_no - q_no - 1)
                qty = msTmp.Substring(p_no + 1, s_date - p_no - 1)
                price = msTmp.Substring(s_date + 1)

                ' Padding to 10, 25 and 10 characters lines the columns up. Longer fields are not
                ' cut and push later columns to the right. ASCII encoding then turns any non-ASCII
                ' character into "?".
                strElementID = strElementID.PadRight(10)
                qty = qty.PadRight(25)
                price = price.PadRight(10)
                strConv = strElementID & qty & price & vbCrLf

                bytData = System.Text.Encoding.ASCII.GetBytes(strConv)
                BWrite(hComm, bytData)
            End While
            End Using

        End If

        ' Pumps the message loop 10,001 times before the final write, which keeps the form
        ' responsive during that time.
        For i = 0 To 10000
            Application.DoEvents()
        Next

        ' Entry 20 holds seven CR LF pairs that feed the paper after the last record.
        bytData = System.Text.Encoding.ASCII.GetBytes(bytData_tbl1(20))
        BWrite(hComm, bytData)
        ' Return to calling function.
        Return True

    End Function

    ''' <summary>
    ''' Prints a one-bit BMP. It reads header fields at fixed offsets, loads the rows into bmData
    ''' inverted, then sends each row from top to bottom as ESC "V", the bytes {1, 0} and a 257-byte
    ''' line shifted right by iLmargin bytes. Any failure shows a message box and returns False.
    ''' </summary>
    Private Function BTP_Write_Image(ByVal hComm As IntPtr, _
         ByVal sImgPath As String, _
         ByVal iLmargin As Integer) As Boolean
        Dim bytData As Byte()
        ' 500 rows by 72 bytes caps the image at 500 pixels high and 576 pixels wide.
        Dim bmData(499, 71) As Byte
        Dim bytData_tbl(256) As Byte
        Dim bytData_mode(1) As Byte
        Dim image_heigth As Integer
        Dim image_weidth As Integer
        Dim BMPLength As Integer
        Dim i, j As Integer
        Try
            Dim fr As System.IO.FileStream
            ' Open bitmap file
            fr = System.IO.File.OpenRead(sImgPath)
            For i = 0 To 71
                bytData_tbl(i) = &H0
            Next
            For i = 0 To 499
                For j = 0 To 71
                    bmData(i, j) = 0
                Next
            Next

            ' Offset 28 of a BMP holds the bits per pixel. Only a low byte of 1 passes this check.
            fr.Seek(28, IO.SeekOrigin.Begin)
            fr.Read(bytData_mode, 0, 2)
            If Not bytData_mode(0) = &H1 Then
                Throw New Exception("Can not print color bitmap.")
            End If
            fr.Seek(18, IO.SeekOrigin.Begin)
            fr.Read(bytData_mode, 0, 2)
            ' Offset 18 holds the width in pixels, and dividing by 8 gives the bytes per row. For
            ' example, 384 pixels gives 48 bytes.
            image_weidth = (bytData_mode(0) + bytData_mode(1) * 256) \ 8
            fr.Seek(22, IO.SeekOrigin.Begin)
            fr.Read(bytData_mode, 0, 2)
            image_heigth = bytData_mode(0) + bytData_mode(1) * 256
            fr.Seek(34, IO.SeekOrigin.Begin)
            fr.Read(bytData_mode, 0, 2)
            ' The image data size from offset 34, divided by the height from offset 22, gives the
            ' padded row stride. For example, 4800 bytes over 100 rows gives 48.
            BMPLength = (bytData_mode(0) + bytData_mode(1) * 256) \ image_heigth

            ' The two-byte buffer is reused as the prefix sent after ESC "V" on every line.
            bytData_mode(0) = &H1
            bytData_mode(1) = &H0

            Dim sb(image_weidth - 1) As Byte

            For i = image_heigth - 1 To 0 Step -1
                ' Pixel data is taken to start at byte 62, which is the 54 bytes of headers plus a
                ' two-entry palette. BMP rows are stored bottom-up, so file row 0 is the bottom
                ' line of the image.
                fr.Seek(62 + i * BMPLength, IO.SeekOrigin.Begin)
                fr.Read(sb, 0, image_weidth)
                For j = 0 To image_weidth - 1
                    ' Subtracting from FF inverts every bit of the file data.
                    bmData(i, j) = &HFF - sb(j)
                Next
            Next

            fr.Close()

            ' Walking from the highest row index down sends the last stored row first, which is
            ' the top line of the image.
            For i = image_heigth - 1 To 0 Step -1
                Dim idx As Integer = 0
                ' idx always equals j, so this loop rebuilds each byte bit by bit in the same
                ' order, and sb(k) ends up equal to bmData(i, k). Assigning bit 7 when j Mod 8 = 0
                ' clears the value left from the previous row.
                For j = 0 To image_weidth * 8 - 1
                    Dim k As Integer = idx \ 8
                    If j Mod 8 = 0 Then
                        sb(k) = (((bmData(i, j \ 8)) >> (7 - j Mod 8)) And &H1) * 2 ^ 7
                    ElseIf (((bmData(i, j \ 8)) >> (7 - j Mod 8)) And &H1) = 1 Then
                        sb(k) += 2 ^ (7 - (idx Mod 8))
                    End If
                    idx += 1
                Next
                For j = 0 To (image_weidth * 8 - 1) \ 8
                    ' iLmargin plus the row width must fit within the 257-byte table. Bytes this
                    ' loop does not overwrite keep their zero value.
                    bytData_tbl(j + iLmargin) = sb(j)
                Next
                ' Each raster line goes out as three separate writes.
                BWrite(hComm, System.Text.Encoding.ASCII.GetBytes(Chr(&H1B) & "V"))
                BWrite(hComm, bytData_mode)
                BWrite(hComm, bytData_tbl)
            Next

            Return True
        Catch ex As Exception
            ' Show user that an error has occurred.
            MsgBox("File could not be opened or read." & vbCrLf & _
                   "Please verify that the filename is correct, and that you have read permissions for the desired directory." & vbCrLf & vbCrLf & _
                   "Exception: " & ex.Message)
            ' Signal calling function of error.
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sends the whole buffer in one WriteFile call and returns True. If WriteFile reports failure,
    ''' it throws an ApplicationException that gives the bytes written and the bytes requested, and
    ''' the Catch rethrows it unchanged.
    ''' </summary>
    Public Function BWrite(ByVal hComm As IntPtr, _
                          ByVal bytBuffer() As Byte) As Boolean
        Dim bWritten As Boolean

        Dim dwNumBytesWritten As Integer

        Try

            bWritten = WriteFile(hComm, bytBuffer, bytBuffer.GetLength(0), dwNumBytesWritten, IntPtr.Zero)

            ' Determine if write failed
            If Not (bWritten) Then
                Throw New ApplicationException("Write Error - Bytes Written " & _
                dwNumBytesWritten.ToString() & " of " & bytBuffer.Length.ToString())
            End If

        Catch ex As Exception
            Throw
        End Try

        Return True
    End Function

    '
    ' Function Back
    '
    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        proc_btnBack()
    End Sub

    '
    ' KeyDown Back
    '
    Private Sub btnBack_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBack.KeyDown
        ' Enter runs the same action as a click, and Delete returns to the main menu; the other
        ' two buttons handle keys the same way.
        If e.KeyCode = Keys.Enter Then
            proc_btnBack()
            'return key
        ElseIf e.KeyCode = Keys.Delete Then                'DEL  key
            proc_btnBack()              'back mainmenu
        End If
    End Sub

    '
    ' KeyDown BTPrint
    '
    Private Sub btnBTPrint_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnBTPrint.KeyDown
        If e.KeyCode = Keys.Enter Then
            proc_btnBTPrint()
            Me.Update()
            'return key
        ElseIf e.KeyCode = Keys.Delete Then                'DEL  key
            proc_btnBack()              'back mainmenu
        End If
    End Sub

    '
    ' KeyDown Upload
    '
    Private Sub btnUpload_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnUpload.KeyDown
        If e.KeyCode = Keys.Enter Then
            proc_btnUpload()
            'return key
        ElseIf e.KeyCode = Keys.Delete Then                'DEL  key
            proc_btnBack()              'back mainmenu
        End If
    End Sub

    '
    ' proc for Back
    '
    Private Function proc_btnBack() As Boolean
        ' Shows the shared main menu, closes this form and puts focus on the menu's btnMenu3.
        g_frmMainMenu.Show()
        Me.Close()
        g_frmMainMenu.btnMenu3.Focus()
    End Function

    '
    ' proc for BT Print
    '
    Private Function proc_btnBTPrint() As Boolean
        ' Every failure below jumps to ExitFunc. ExitFunc clears the wait cursor and deinitializes
        ' the library, even when the initialization itself failed.
        Dim strPort As String = "COM5:"
        Dim hComm As System.IntPtr
        Dim bStatus As Boolean
        Dim i As Integer
        Dim retCode As Integer
        Dim dwTime As Integer
        Dim dwDevNum As Integer
        Dim stDevInfo() As BTST_DEVICEINFO
        Dim stComDCB As DCB
        Dim stMsg As String

        CTLDispWaitCursor()
        retCode = BTLib_Initialize()
        If retCode <> 0 Then
            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_INIT, sNTFMSG_TITLE, CTL_M_OK)
            GoTo ExitFunc
        End If

        dwTime = 2000
        ' The inquiry sets dwDevNum to the number of devices found, with a dwTime of 2000.
        retCode = BTLib_Inquiry(dwDevNum, dwTime)
        If retCode <> 0 Then
            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_INQ, sNTFMSG_TITLE, CTL_M_OK)
            GoTo ExitFunc
        End If

        If dwDevNum < 1 Then
            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_INQ & vbLf & "DevNum:" & CStr(dwDevNum), sNTFMSG_TITLE, CTL_M_OK)
            GoTo ExitFunc
        End If

        ' An upper bound of dwDevNum + 1 allocates dwDevNum + 2 entries. With 3 devices found,
        ' indices 0 to 4 exist, and each is constructed before the array goes to
        ' BTLib_GetDeviceInfo.
        ReDim stDevInfo(dwDevNum + 1)
        For i = 0 To dwDevNum + 1
            stDevInfo(i) = New BTST_DEVICEINFO()
        Next i

        retCode = BTLib_GetDeviceInfo(stDevInfo, dwDevNum)
        If retCode <> 0 Then
            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_GETDEVINF & vbLf & _
                "DevNum:" & CStr(dwDevNum), sNTFMSG_TITLE, CTL_M_OK)
            GoTo ExitFunc
        End If

        ' The device is bound to "COM5", and CreateFile below opens strPort ("COM5:"); the two
        ' names must change together.
        retCode = BTLib_SelectDevice(stDevInfo(0), "COM5")
        If retCode <> 0 Then
            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_SELDEV, sNTFMSG_TITLE, CTL_M_OK)
            GoTo ExitFunc
        End If

        CTLUndispWaitCursor()

        ' The confirmation names only stDevInfo(0), the device selected above, whatever the count.
        stMsg = sNTFMSG_BT_CONFPRT & vbLf
        stMsg = stMsg & "Dev Found: " & CStr(dwDevNum) & vbLf
        stMsg = stMsg & "Print to: " & vbLf
        stMsg = stMsg & stDevInfo(0).DeviceName

        ' No cancels the print.
        If CTLMessageBox(IntPtr.Zero, stMsg, sNTFMSG_TITLE, CTL_M_YESNO) = CTL_I_NO Then
            GoTo ExitFunc
        End If

        ' Refresh repaints the area under the closed message box before the port is opened.
        Me.Refresh()
        CTLDispWaitCursor()
        ' Share mode 0 asks for exclusive access to the port.
        hComm = CreateFile(strPort, GENERIC_READ Or GENERIC_WRITE, _
                            0, _
                            IntPtr.Zero, _
                            OPEN_EXISTING, _
                            FILE_ATTRIBUTE_NORMAL, _
                            IntPtr.Zero)

        ' check the handle.
        If hComm.ToInt32 = INVALID_HANDLE_VALUE Then

            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_CRTFILE, sNTFMSG_TITLE, CTL_M_OK)
            bStatus = CloseHandle(hComm)
            GoTo ExitFunc
        End If

        ' set the BT print driver properties
        bStatus = GetCommState(hComm, stComDCB)

        ' If GetCommState fails, exit and notify the user.
        If Not bStatus Then

            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_GETCOMST, sNTFMSG_TITLE, CTL_M_OK)
            bStatus = CloseHandle(hComm)
            GoTo ExitFunc
        End If

        ' Only the baud rate changes; every other DCB field keeps the value GetCommState read.
        stComDCB.BaudRate = 115200
        bStatus = SetCommState(hComm, stComDCB)

        If Not bStatus Then

            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_SETCOMST, sNTFMSG_TITLE, CTL_M_OK)
            bStatus = CloseHandle(hComm)
            GoTo ExitFunc
        End If

        Dim buffer(256) As Byte

        ' Print Title

        Try
            bStatus = BTP_Write_ScanCodes(hComm)
        Catch ex As Exception
            bStatus = False
        End Try

        ' Another 20,001 DoEvents passes run after the writes and before the handle is closed.
        For i = 0 To 20000
            Application.DoEvents()
        Next

        ' BTP_Write_ScanCodes only ever returns True; a failed write (an exception from BWrite)
        ' or an unreadable line is caught above and counts as False.
        If Not bStatus Then

            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_WRTFILE, sNTFMSG_TITLE, CTL_M_OK)
            bStatus = CloseHandle(hComm)
            GoTo ExitFunc

        End If

        ' Close the handle to the print device.
        bStatus = CloseHandle(hComm)

        If Not bStatus Then

            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_CLSHNDL, sNTFMSG_TITLE, CTL_M_OK)
            bStatus = CloseHandle(hComm)
            GoTo ExitFunc

        End If

        ' On success the library is deinitialized here, and the function returns True without
        ' reaching ExitFunc.
        retCode = BTLib_DeInitialize()
        If retCode <> 0 Then
            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_DEINIT, sNTFMSG_TITLE, CTL_M_OK)
        End If

        CTLUndispWaitCursor()
        Me.Refresh()

        Return True
ExitFunc:
        CTLUndispWaitCursor()
        retCode = BTLib_DeInitialize()
        If retCode <> 0 Then
            CTLMessageBox(IntPtr.Zero, sERRMSG_BT_DEINIT, sNTFMSG_TITLE, CTL_M_OK)
        End If
        Me.Update()
        Return (False)
    End Function

    '
    ' proc for Upload
    '
    Private Function proc_btnUpload() As Boolean
        ' Asks the user to confirm, checks that the stock file exists, then runs ExecFLCE. The
        ' result of ExecFLCE is not checked, and the function returns False on every path.
        Dim stDataFile As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME

        If CTLMessageBox(System.IntPtr.Zero, _
                        sNTFMSG_COM_PREPARE, _
                        sNTFMSG_TITLE, _
                        CTL_M_YESNO) = CTL_I_NO Then
            Return False
        End If
        If Not System.IO.File.Exists(stDataFile) Then
            CTLMessageBox(System.IntPtr.Zero, _
                            sNTFMSG_INV_NOTEXIST, _
                            sNTFMSG_TITLE, _
                            CTL_M_OK)
            Return False
        End If
        ExecFLCE()          'Exec transmit
    End Function

    '
    ' Focus Upload
    '
    Private Sub btnUpload_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpload.GotFocus
        ' A focused button shows light text on black, and LostFocus restores black on light gray;
        ' all three buttons follow this pattern.
        btnUpload.BackColor = Color.Black
        btnUpload.ForeColor = Color.LightGray
    End Sub

    '
    ' FocusOut Upload
    '
    Private Sub btnUpload_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnUpload.LostFocus
        btnUpload.BackColor = Color.LightGray
        btnUpload.ForeColor = Color.Black
    End Sub

    '
    ' Focus BT Print
    '
    Private Sub btnBTPrint_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBTPrint.GotFocus
        btnBTPrint.BackColor = Color.Black
        btnBTPrint.ForeColor = Color.LightGray
    End Sub

    '
    ' FocusOut BT Print
    '
    Private Sub btnBTPrint_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBTPrint.LostFocus
        btnBTPrint.BackColor = Color.LightGray
        btnBTPrint.ForeColor = Color.Black
    End Sub

    '
    ' Focus Back
    '
    Private Sub btnBack_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.GotFocus
        btnBack.BackColor = Color.Black
        btnBack.ForeColor = Color.LightGray
    End Sub

    '
    ' FocusOut Back
    '
    Private Sub btnBack_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBack.LostFocus
        btnBack.BackColor = Color.LightGray
        btnBack.ForeColor = Color.Black
    End Sub

End Class
