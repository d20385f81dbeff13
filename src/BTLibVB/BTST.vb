''' <summary>
''' Local device record exchanged with BTLib.dll through Api's byte buffers: name 82 and address
''' 18 UTF-16 units, four Int32 members and two flags sent as Int32, 224 bytes in all.
''' </summary>
Public Class BTST_LOCALINFO
    Public ReadOnly Property length() As Int32
        Get
            Return 224
        End Get
    End Property
    Public LocalName As String = ""
    Public LocalAddress As String = ""
    Public LocalDeviceMode As Int32 = 0
    Public LocalMajorClass As Int32 = 0
    Public LocalMinorClass As Int32 = 0
    Public LocalServiceClass As Int32 = 0
    Public Authentication As Boolean = False
    Public Encryption As Boolean = False
End Class

''' <summary>
''' Remote device record: error flag, name 82 and address 18 UTF-16 units, three classes,
''' ProfileNumber and 8 sixteen-bit ProfileUUID entries, 236 bytes in all.
''' </summary>
Public Class BTST_DEVICEINFO
    Public ReadOnly Property length() As Int32
        Get
            Return 236
        End Get
    End Property
    Public DeviceErrorFlag As Int32 = 0
    Public DeviceName As String = ""
    Public DeviceAddress As String = ""
    Public MajorDeviceClass As Int32 = 0
    Public MinorDeviceClass As Int32 = 0
    Public ServiceClass As Int32 = 0
    Public ProfileNumber As Int32 = 0
    Public ProfileUUID(7) As Int16
End Class
