' Holds program-wide state and native access for the forms: one shared reference per form, two
' status flags, and Windows CE system calls in CoreDll for windows, events, processes and
' serial-style file I/O. Forms pass control to one another through these references, as the image
' viewer does when it shows g_frmDispImage or returns to g_frmOthers. GeneralInit must run before
' any code that expects the project folder, the stock folder or the stock data file to exist.
Option Explicit On 
Option Strict On
'-------------------------------------------------------------------------------
'  FILENAME: modCommon.vb
'  PURPOSE	 : Define common variables, functions, and procedures
'-------------------------------------------------------------------------------
Imports System
Imports System.IO
Imports System.Runtime.InteropServices
Module modCommon
    '-------------------------------------------------------------------------------
    ' global variables
    '-------------------------------------------------------------------------------
    'form variables
    Public g_frmMainMenu As frmMainMenu
    ''' <summary>
    ''' Each form keeps one global reference so other forms can show, hide or focus it;
    ''' g_frmDispImage gets a new instance assigned on every view.
    ''' </summary>
    Public g_frmOBRRead As frmOBRRead
    Public g_frmDataView As frmDataView
    Public g_frmUpLdPrint As frmUpLdPrint
    Public g_frmOthers As frmOthers
    Public g_frmViewImage As frmViewImage
    Public g_frmSetting As frmSetting
    Public g_frmDispImage As frmDispImage

    'system status variables
    Public g_bOBRVib As Boolean = True
    Public g_bOBRBuzz As Boolean = True
    '-------------------------------------------------------------------------------
    ' Win32API 
    '-------------------------------------------------------------------------------
    <DllImport("CoreDll")> _
    Public Function FindWindow(ByVal className As String, ByVal WindowsName As String) As IntPtr
    End Function

    <DllImport("CoreDll")> _
    Public Function FindWindowEx(ByVal hwndParent As IntPtr, ByVal hwndChildAfter As _
        IntPtr, ByVal className As String, ByVal WindowsName As String) _
        As IntPtr
    End Function

    <DllImport("CoreDll")> _
    Public Function ShowWindow(ByVal hwnd As IntPtr, ByVal nCmdShow As Integer) As Boolean
    End Function

    ''' <summary>
    ''' CreateEvent returns an event handle; with bManualReset False the event resets itself after
    ''' releasing one waiter. WaitForSingleObject waits on that handle, and the caller must release
    ''' it with CloseHandle.
    ''' </summary>
    <DllImport("CoreDll")> _
    Public Function CreateEvent(ByVal lpEventAttributes As System.IntPtr, ByVal bManualReset As Boolean, _
        ByVal bInitialState As Boolean, ByVal lpName As String) As IntPtr
    End Function

    ''' <summary>
    ''' Compare the result with the WAIT_ constants in modConst: WAIT_OBJECT_0 when signalled,
    ''' WAIT_TIMEOUT when dwMilliseconds pass first, WAIT_FAILED on error.
    ''' </summary>
    <DllImport("CoreDll")> _
    Public Function WaitForSingleObject(ByVal hHandle As IntPtr, ByVal dwMilliseconds As Integer) As Integer
    End Function

    ''' <summary>
    ''' Sequential layout keeps two handles and then two ids in declared order to match the native
    ''' record; as a class it is passed to CreateProcess as a pointer.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> _
    Public Class ProcessInfo
        Public hProcess As System.IntPtr
        Public hThread As System.IntPtr
        Public ProcessId As Integer
        Public ThreadId As Integer
    End Class


    <DllImport("CoreDll")> _
    Public Function CreateProcess(ByVal imageName As String, ByVal cmdLine As String, _
        ByVal lpProcessAttributes As System.IntPtr, ByVal lpThreadAttributes As System.IntPtr, _
        ByVal boolInheritHandles As Integer, ByVal dwCreationFlags As Integer, _
        ByVal lpEnvironment As System.IntPtr, ByVal lpszCurrentDir As System.IntPtr, _
        ByVal si() As Byte, ByVal pi As ProcessInfo) As Integer
    End Function

    ''' <summary>
    ''' CreateFile returns INVALID_HANDLE_VALUE as a handle on failure, so check the result before
    ''' using it; under Option Strict the GENERIC_ masks, declared Long, need CInt to pass as
    ''' dwDesiredAccess.
    ''' </summary>
    Declare Function CreateFile Lib "coredll.dll" _
        (ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, _
        ByVal lpSecurityAttributes As IntPtr, ByVal dwCreationDisposition As Integer, _
        ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As IntPtr) As IntPtr

    ''' <summary>
    ''' The DCB is passed ByRef so GetCommState fills the caller's copy, which can then be changed
    ''' and handed back to SetCommState.
    ''' </summary>
    Declare Function GetCommState Lib "coredll.dll" _
        (ByVal nCid As IntPtr, ByRef lpDCB As DCB) As Boolean

    Declare Function SetCommState Lib "coredll.dll" _
        (ByVal nCid As IntPtr, ByRef lpDCB As DCB) As Boolean

    Declare Function WriteFile Lib "coredll.dll" _
        (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, ByVal nNumberOfBytesToWrite As Integer, _
        ByRef lpNumberOfBytesWritten As Integer, ByVal lpOverlapped As IntPtr) As Boolean

    ''' <summary>
    ''' ReadFile and WriteFile work on a byte array; the ByRef count reports how many bytes actually
    ''' moved, which can be fewer than asked, and the Boolean is False on failure.
    ''' </summary>
    Declare Function ReadFile Lib "coredll.dll" _
        (ByVal hFile As IntPtr, ByVal lpBuffer() As Byte, ByVal nNumberOfBytesToRead As Integer, _
        ByRef lpNumberOfBytesRead As Integer, ByVal lpOverlapped As IntPtr) As Boolean

    Declare Function CloseHandle Lib "coredll.dll" _
        (ByVal hObject As IntPtr) As Boolean

    '-------------------------------------------------------------------------------
    ' functions and sub procedures
    '-------------------------------------------------------------------------------
    '*******************************************************************************
    '* FUNCTION   : GeneralInit
    '* ARGUMENT   : none
    '* RETURN     : none
    '* PURPOSE    : Initialize DataFile
    '*******************************************************************************
    Public Sub GeneralInit()
        Dim swStckDataFile As StreamWriter

        ' Both folders are created before the file, because StreamWriter cannot create a file in a
        ' missing folder.
        If Not Directory.Exists(sPROJFOLDERPATH) Then
            Directory.CreateDirectory(sPROJFOLDERPATH)
        End If

        If Not Directory.Exists(sSTOCKFOLDERPATH) Then
            Directory.CreateDirectory(sSTOCKFOLDERPATH)
        End If
        Dim sStockFPath As String = sSTOCKFOLDERPATH & "\" & sSTOCKFILENAME
        ' A new StreamWriter creates the file or truncates an existing one, and closing it at once
        ' leaves the stock data file empty, so every call discards earlier stock data.
        swStckDataFile = New StreamWriter(sStockFPath)
        swStckDataFile.Close()
    End Sub

    '*******************************************************************************
    '* FUNCTION   : GetDateTime
    '* ARGUMENT   : 
    '*   None
    '* RETURN     : current date and time as text
    '* PURPOSE    : This function returns the current date and time
    '*******************************************************************************
    Public Function GetDateTime() As String
        Dim today As Date = Now()
        Dim iYear As Integer
        Dim iMonth As Integer
        Dim iDay As Integer
        Dim iHour As Integer
        Dim iMinute As Integer
        Dim sTime As String

        iYear = Year(today)
        iMonth = Month(today)
        iDay = Day(today)
        iHour = today.Hour
        iMinute = today.Minute

        ' No part is zero-padded and the hour runs 0 to 23, so month 3, day 7 at 9:05 comes out as
        ' the year followed by "/3/7 9:5".
        sTime = iYear.ToString & "/" & iMonth.ToString & "/" & iDay.ToString & " " & iHour.ToString & ":" & iMinute.ToString

        Return sTime
    End Function

    '*******************************************************************************
    '* FUNCTION   : GetReg_Multi
    '* ARGUMENT   : 
    '*   None
    '* RETURN     : Nothing
    '* PURPOSE    : Returns no data
    '*******************************************************************************
    Public Function GetReg_Multi() As String
        ' The local is never assigned, so the function always returns Nothing.
        Dim sReadData As String
        Return sReadData
    End Function

    ''' <summary>
    ''' The fields follow the native DCB in order and size: three Integers, three Shorts, eight
    ''' Bytes and a final Short make 28 bytes. DCBlength is expected to hold that size, and the
    ''' line-control flags are packed as bits inside fBitFields.
    ''' </summary>
    Structure DCB
        Dim DCBlength As Integer
        Dim BaudRate As Integer
        Dim fBitFields As Integer
        Dim wReserved As Short
        Dim XonLim As Short
        Dim XoffLim As Short
        Dim ByteSize As Byte
        Dim Parity As Byte
        Dim StopBits As Byte
        Dim XonChar As Byte
        Dim XoffChar As Byte
        Dim ErrorChar As Byte
        Dim EofChar As Byte
        Dim EvtChar As Byte
        Dim wReserved1 As Short
    End Structure

End Module
