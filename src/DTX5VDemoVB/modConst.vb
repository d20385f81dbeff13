' Holds the fixed values shared by the forms and the native calls: a buffer length, the line
' ending, device folder and file names, notification and error message text, and the Win32 numeric
' codes that go with the declarations in modCommon.
Option Explicit On 
Option Strict On
Module modConst
    '-------------------------------------------------------------------------------
    'constant number
    '-------------------------------------------------------------------------------
    Public Const iBUF_LEN As Integer = 256
    '-------------------------------------------------------------------------------
    'constants for display
    '-------------------------------------------------------------------------------
    Public Const sCRLF As String = ChrW(13) & ChrW(10)
    '-------------------------------------------------------------------------------
    'file and folder name to be used in PDA
    '-------------------------------------------------------------------------------
    Public Const sPROJFOLDERPATH As String = "\Program Files\DTX5VDemoVB"
    ''' <summary>
    ''' Product images use the same folder as the project, which is also the folder where the image
    ''' viewer lists .jpg files.
    ''' </summary>
    Public Const sPRODIMGFOLDERPATH As String = "\Program Files\DTX5VDemoVB"
    ''' <summary>
    ''' The stock folder sits inside the project folder; GeneralInit joins it to sSTOCKFILENAME with
    ''' a backslash, giving "\Program Files\DTX5VDemoVB\stock\StockData.txt".
    ''' </summary>
    Public Const sSTOCKFOLDERPATH As String = "\Program Files\DTX5VDemoVB\stock"
    Public Const sSTOCKFILENAME As String = "StockData.txt"
    '-------------------------------------------------------------------------------
    ' common message (notification message) 
    '-------------------------------------------------------------------------------
    Public Const sNTFMSG_TITLE As String = "DTX5VDemoVB"
    ''' <summary>
    ''' Each vbLf in these messages starts a new line when the text is shown, so every message is
    ''' split into short lines.
    ''' </summary>
    Public Const sNTFMSG_DVIEW_EXIT As String = "Are you sure to go" & vbLf & "back without saving?"
    Public Const sNTFMSG_DVIEW_SAVE As String = "Overwrite the exist" & vbLf & "ing data file?"
    Public Const sNTFMSG_CONF_UPLD As String = "Uploading inventory" & vbLf & "data to Server"
    Public Const sNTFMSG_INV_NOTEXIST As String = "Inventory Data does " & vbLf & "not exist."
    Public Const sNTFMSG_INVUPLDSUCCESS As String = "Uploading inventory data" & vbLf & "succeed."
    Public Const sNTFMSG_COM_PREPARE As String = "Please start Link" & vbLf & "Manager in LMWIN" & vbLf & " on PC." & vbLf & "Then put DT-X5 on" & vbLf & "cradle."
    Public Const sNTFMSG_INVENTORYDEL As String = "Are you sure to Delete " & vbLf & "inventory data?"
    Public Const sNTFMSG_SRCH_NORESULT As String = "No search result is" & vbLf & " retrieved."
    Public Const sNTFMSG_EXITAPP As String = "Are you sure to exit" & vbLf & " the application?"
    Public Const sNTFMSG_BT_CONFPRT As String = "Print to following" & vbLf & "BT device. OK?"
    '-------------------------------------------------------------------------------
    ' common error message
    '-------------------------------------------------------------------------------
    Public Const sERRMSG_BT_INIT As String = "BT_Initialize is" & vbLf & "failed"
    Public Const sERRMSG_BT_INQ As String = "BT_Inquiry is" & vbLf & "failed"
    Public Const sERRMSG_BT_GETDEVINF As String = "BT_GetDeviceInfo is" & vbLf & "failed"
    Public Const sERRMSG_BT_SELDEV As String = "BT_SelectDevice is" & vbLf & "failed"
    Public Const sERRMSG_BT_DEINIT As String = "BT_Deinitialize is" & vbLf & "failed"
    Public Const sERRMSG_BT_CRTFILE As String = "BT_CreateFile is" & vbLf & "failed"
    Public Const sERRMSG_BT_GETCOMST As String = "BT_GetCommState is" & vbLf & "failed"
    Public Const sERRMSG_BT_SETCOMST As String = "BT_SetCommState is" & vbLf & "failed"
    Public Const sERRMSG_BT_WRTFILE As String = "BT_WriteFile is" & vbLf & "failed"
    Public Const sERRMSG_BT_CLSHNDL As String = "BT_CloseHandle is" & vbLf & "failed"

    '-------------------------------------------------------------------------------
    ' Wait constants
    '-------------------------------------------------------------------------------
    Public Const WAIT_TIME As Integer = &H102
    ''' <summary>
    ''' WaitForSingleObject returns one of these: zero when the object was signalled, &amp;H80 when
    ''' a mutex owner ended without releasing it, and &amp;H102 on timeout, the same value as
    ''' WAIT_TIME above.
    ''' </summary>
    Public Const WAIT_OBJECT_0 As Integer = &H0
    Public Const WAIT_ABANDONED As Integer = &H80
    Public Const WAIT_TIMEOUT As Integer = &H102
    ''' <summary>
    ''' &amp;HFFFFFFFF fits in 32 bits, so Visual Basic reads it as the Integer -1.
    ''' </summary>
    Public Const WAIT_FAILED As Integer = &HFFFFFFFF
    '-------------------------------------------------------------------------------
    ' File Share constants from cerapi.h
    '-------------------------------------------------------------------------------
    Public Const FILE_SHARE_READ As Integer = &H1
    ''' <summary>
    ''' Share flags are bits combined with Or; for example, FILE_SHARE_READ Or FILE_SHARE_WRITE
    ''' gives 3.
    ''' </summary>
    Public Const FILE_SHARE_WRITE As Integer = &H2
    Public Const FILE_SHARE_DELETE As Integer = &H4
    '-------------------------------------------------------------------------------
    ' File attribute constants from cerapi.h
    '-------------------------------------------------------------------------------
    Public Const FILE_ATTRIBUTE_READONLY As Integer = &H1
    ''' <summary>
    ''' Attribute flags are bits combined with Or. Several names share a value, such as INROM and
    ''' ENCRYPTED at &amp;H40, or OFFLINE and ROMSTATICREF at &amp;H1000.
    ''' </summary>
    Public Const FILE_ATTRIBUTE_HIDDEN As Integer = &H2
    Public Const FILE_ATTRIBUTE_SYSTEM As Integer = &H4
    Public Const FILE_ATTRIBUTE_DIRECTORY As Integer = &H10
    Public Const FILE_ATTRIBUTE_ARCHIVE As Integer = &H20
    Public Const FILE_ATTRIBUTE_INROM As Integer = &H40
    Public Const FILE_ATTRIBUTE_ENCRYPTED As Integer = &H40
    Public Const FILE_ATTRIBUTE_NORMAL As Integer = &H80
    Public Const FILE_ATTRIBUTE_TEMPORARY As Integer = &H100
    Public Const FILE_ATTRIBUTE_SPARSE_FILE As Integer = &H200
    Public Const FILE_ATTRIBUTE_REPARSE_POINT As Integer = &H400
    Public Const FILE_ATTRIBUTE_COMPRESSED As Integer = &H800
    Public Const FILE_ATTRIBUTE_OFFLINE As Integer = &H1000
    Public Const FILE_ATTRIBUTE_ROMSTATICREF As Integer = &H1000
    Public Const FILE_ATTRIBUTE_NOT_CONTENT_INDEXED As Integer = &H2000
    Public Const FILE_ATTRIBUTE_ROMMODULE As Integer = &H2000
    '-------------------------------------------------------------------------------
    ' File creation flags must be ONE of the following values from cerapi.h
    '-------------------------------------------------------------------------------
    Public Const GENERIC_READ As Long = &H80000000
    ''' <summary>
    ''' These access masks are declared Long, so passing them to CreateFile's Integer
    ''' dwDesiredAccess needs CInt under Option Strict.
    ''' </summary>
    Public Const GENERIC_WRITE As Long = &H40000000&
    Public Const GENERIC_EXECUTE As Long = &H20000000&
    Public Const GENERIC_ALL As Long = &H10000000&

    ''' <summary>
    ''' Creation dispositions are plain values, not bits, so exactly one goes in
    ''' dwCreationDisposition. CREATE_NEW fails if the file exists, CREATE_ALWAYS overwrites,
    ''' OPEN_EXISTING fails if the file is missing, OPEN_ALWAYS creates it if missing, and
    ''' TRUNCATE_EXISTING empties an existing file.
    ''' </summary>
    Public Const CREATE_NEW As Integer = 1
    Public Const CREATE_ALWAYS As Integer = 2
    Public Const OPEN_EXISTING As Integer = 3
    Public Const OPEN_ALWAYS As Integer = 4
    Public Const TRUNCATE_EXISTING As Integer = 5
    Public Const OPEN_FOR_LOADER As Integer = 6

    ''' <summary>
    ''' The constant is an Integer, so CreateFile's IntPtr result must be converted before
    ''' comparing, for example handle.ToInt32() = INVALID_HANDLE_VALUE.
    ''' </summary>
    Public Const INVALID_HANDLE_VALUE As Integer = &HFFFFFFFF
End Module
