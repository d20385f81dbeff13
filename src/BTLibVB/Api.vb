Imports System.Runtime.InteropServices

''' <summary> 
''' BTLib_API_Class
''' BTLib API class declaration.
''' 
''' </summary> 
Public Class Api

    ''' <summary> 
    ''' BTLib_Initialize
    ''' BTLib Initialize Process
    ''' </summary>
    ''' <param name="" type="" length="" ></param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_Initialize() As Int32
        ' The native return code is returned unchanged.
        BTLib_Initialize = dllApi.BTLib_Initialize()
    End Function

    ''' <summary> 
    ''' BTLib_DeInitialize
    ''' BTLib Deinitialize Process
    ''' </summary>
    ''' <param name="" type="" length="" ></param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_DeInitialize() As Int32
        BTLib_DeInitialize = dllApi.BTLib_DeInitialize()
    End Function

    ''' <summary> 
    ''' BTLib_GetLocalInfo
    ''' Get local device information
    ''' </summary>
    ''' <param name="LocalInfo" type="Out(BTST_LOCALINFO)" length="" >Local device information.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_GetLocalInfo(ByVal LocalInfo As BTST_LOCALINFO) As Int32
        ' LocalInfo.length must cover the 224 bytes the layout uses, or the parser reads past the
        ' end of ByteBuf.
        Dim ByteBuf(LocalInfo.length - 1) As Byte
        Dim Ret As Int32
        ' This relies on the native side writing into ByteBuf in place. The buffer is parsed even
        ' when Ret reports failure.
        Ret = dllApi.BTLib_GetLocalInfo(ByteBuf)
        inCall.ByteBufToLocalInfo(ByteBuf, LocalInfo)
        BTLib_GetLocalInfo = Ret
    End Function

    ''' <summary> 
    ''' BTLib_SetLocalInfo
    ''' Set local device information
    ''' </summary>
    ''' <param name="LocalInfo" type="In(BTST_LOCALINFO)" length="" >Local device information.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_SetLocalInfo(ByVal LocalInfo As BTST_LOCALINFO) As Int32
        Dim ByteBuf(LocalInfo.length - 1) As Byte
        ' The settings are serialized before the call. The native side receives the full
        ' fixed-size record, padding zeros included.
        inCall.LocalInfoToByteBuf(LocalInfo, ByteBuf)
        BTLib_SetLocalInfo = dllApi.BTLib_SetLocalInfo(ByteBuf)
    End Function

    ''' <summary> 
    ''' BTLib_Inquiry
    ''' Search peripheral Bluetooth enabled devices.
    ''' </summary>
    ''' <param name="DeviceNumber" type="Out(Int32)" length="" >Number of search 
    '''                     Bluetooth enabled devices nearby.</param>
    ''' <param name="" type="" length="" ></param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_Inquiry(ByRef DeviceNumber As Int32, ByVal InquiryTime As Int32) As Int32
        ' DeviceNumber is written back by the native call through ByRef. InquiryTime passes
        ' straight through.
        BTLib_Inquiry = dllApi.BTLib_Inquiry(DeviceNumber, InquiryTime)
    End Function

    ''' <summary> 
    ''' BTLib_GetDeviceInfo
    ''' Get information for all searched Bluetooth devices nearby.
    ''' </summary>
    ''' <param name="DeviceInfo" type="Out(BTST_DEVICEINFO)" length="" >Information of all
    '''                     searched Bluetooth devices.</param>
    ''' <param name="DeviceNumber" type="In(Int32)" length="" >The number of the 
    '''                     searched Bluetooth devices nearby.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_GetDeviceInfo(ByVal DeviceInfo() As BTST_DEVICEINFO, _
     ByVal DeviceNumber As Int32) As Int32
        ' The buffer holds DeviceNumber records of DeviceInfo(0).length bytes each, e.g. 3 records
        ' of 236 bytes give 708 bytes. DeviceInfo(0) is read even when DeviceNumber is 0, so the
        ' array needs at least one element, and it needs DeviceNumber elements for the loop.
        Dim ByteBuf(DeviceInfo(0).length * DeviceNumber - 1) As Byte
        Dim ByteBufForMarshal(DeviceInfo(0).length - 1) As Byte
        Dim CopyPoint As Int32
        Dim Ret As Int32

        ' The native return code is passed back unchanged. The buffer is parsed whatever the code
        ' is.
        Ret = dllApi.BTLib_GetDeviceInfo(ByteBuf, DeviceNumber)

        CopyPoint = 0
        'ByteBufToDeviceInfo
        For i = 0 To DeviceNumber - 1
            ' Records are packed back to back with no padding. Each one is copied to the scratch
            ' buffer so the parser can read it from offset 0, and every record is assumed to have
            ' element 0's length.
            Array.Copy(ByteBuf, CopyPoint, ByteBufForMarshal, 0, DeviceInfo(0).length)
            CopyPoint = CopyPoint + DeviceInfo(0).length
            inCall.ByteBufToDeviceInfo(ByteBufForMarshal, DeviceInfo(i))
        Next i

        BTLib_GetDeviceInfo = Ret
    End Function

    ''' <summary> 
    ''' BTLib_GetServiceInfo
    ''' Get service information of the selected Bluetooth enabled device.
    ''' </summary>
    ''' <param name="DeviceInfo" type="In/Out(BTST_DEVICEINFO)" length="" >Information 
    '''                     of a Bluetooth enabled device.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_GetServiceInfo(ByVal DeviceInfo As BTST_DEVICEINFO) As Int32
        ' Round trip: the record goes out, the native side fills in the same buffer, and the whole
        ' record is parsed back. Name, address and classes are replaced as well as the service
        ' data.
        Dim ByteBuf(DeviceInfo.length - 1) As Byte
        Dim Ret As Int32

        inCall.DeviceInfoToByteBuf(DeviceInfo, ByteBuf)
        Ret = dllApi.BTLib_GetServiceInfo(ByteBuf)
        inCall.ByteBufToDeviceInfo(ByteBuf, DeviceInfo)
        BTLib_GetServiceInfo = Ret
    End Function

    ''' <summary> 
    ''' BTLib_SelectDevice
    ''' Select Bluetooth enabled device to pair.
    ''' </summary>
    ''' <param name="DeviceInfo" type="In(BTST_DEVICEINFO)" length="" >Information of 
    '''                 Bluetooth enabled device.</param>
    ''' <param name="PortName" type="In(String)" length="" >Select to use COM[0-255]
    '''                 or specific program as virtual serial port</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SelectDevice(ByVal DeviceInfo As BTST_DEVICEINFO, _
                               ByVal PortName As String) As Int32
        Dim ByteBuf(DeviceInfo.length - 1) As Byte

        ' Only the serialized record is sent. PortName goes out as an ANSI string.
        inCall.DeviceInfoToByteBuf(DeviceInfo, ByteBuf)
        BTLib_SelectDevice = dllApi.BTLib_SelectDevice(ByteBuf, PortName)
    End Function

    ''' <summary> 
    ''' BTLib_SelectDevice
    ''' Select Bluetooth enabled device to pair.
    ''' </summary>
    ''' <param name="NullPtr" type="In(Nothing)" length="" ></param>
    ''' <param name="PortName" type="In(String)" length="" >Select to use COM[0-255]
    '''                 or specific program as virtual serial port</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SelectDevice(ByVal NullPtr As IntPtr, _
                               ByVal PortName As String) As Int32
        ' The IntPtr is passed through in place of the device buffer. This overload and its twin
        ' share one native entry point.
        BTLib_SelectDevice = dllApi.BTLib_SelectDevice(NullPtr, PortName)
    End Function

    ''' <summary> 
    ''' BTLib_SetPassKey
    ''' Setup pass key.
    ''' </summary>
    ''' <param name="Passkey" type="In(String)" length="" >Pass key to use pairing</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SetPassKey(ByVal PassKey As String) As Int32
        ' The pass key goes out as an ANSI string.
        BTLib_SetPassKey = dllApi.BTLib_SetPassKey(PassKey)
    End Function

    ''' <summary> 
    ''' BTLib_SetPassKey
    ''' Setup pass key.
    ''' </summary>
    ''' <param name="Nullptr" type="In(Nothing)" length="" ></param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SetPassKey(ByVal NullPtr As IntPtr) As Int32
        ' The IntPtr is passed through in place of the pass key string.
        BTLib_SetPassKey = dllApi.BTLib_SetPassKey(NullPtr)
    End Function

    ''' <summary> 
    ''' BTLib_TrustDevice
    ''' Setup pairing and trust status of selected device.
    ''' </summary>
    ''' <param name="DeviceInfo" type="In(BTST_DEVICEINFO)" length="" >Information of 
    '''                     Bluetooth enabled device</param>
    ''' <param name="" type="" length="" ></param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_TrustDevice(ByVal DeviceInfo As BTST_DEVICEINFO, _
                               ByVal PortName As String) As Int32
        Dim ByteBuf(DeviceInfo.length - 1) As Byte

        inCall.DeviceInfoToByteBuf(DeviceInfo, ByteBuf)
        BTLib_TrustDevice = dllApi.BTLib_TrustDevice(ByteBuf, PortName)
    End Function

    ''' <summary> 
    ''' BTLib_TrustDevice
    ''' Setup pairing and trust status of selected device.
    ''' </summary>
    ''' <param name="NullPtr" type="In(Nothing)" length="" ></param>
    ''' <param name="PortName" type="In(String)" length="" >Select to use COM[0-255]
    '''                     or specific program as virtual serial port.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_TrustDevice(ByVal NullPtr As IntPtr, _
                               ByVal PortName As String) As Int32
        ' The IntPtr is passed through in place of the device buffer.
        BTLib_TrustDevice = dllApi.BTLib_TrustDevice(NullPtr, PortName)
    End Function

    ''' <summary> 
    ''' BTLib_GetWakeOnStatus
    ''' Get status of Wake on Bluetooth enabled device.
    ''' </summary>
    ''' <param name="WakeOnStatus" type="Out(Int32)" length="" >Wake on Bluetooth.
    '''                     0 - not support wake on Bluetooth.
    '''                     1 - support wake on Bluetooth.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_GetWakeOnStatus(ByRef WakeOnStatus As Int32) As Int32
        ' WakeOnStatus is written back by the native call through ByRef.
        BTLib_GetWakeOnStatus = dllApi.BTLib_GetWakeOnStatus(WakeOnStatus)
    End Function

    ''' <summary> 
    ''' BTLib_SetWakeOnStatus
    ''' Set the Wake on Bluetooth function.
    ''' </summary>
    ''' <param name="WakeOnStatus" type="In(Int32)" length="" >Wake on Bluetooth.
    '''                     0 - not support wake on Bluetooth.
    '''                     1 - support wake on Bluetooth.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_SetWakeOnStatus(ByVal WakeOnStatus As Int32) As Int32
        BTLib_SetWakeOnStatus = dllApi.BTLib_SetWakeOnStatus(WakeOnStatus)
    End Function

    ''' <summary> 
    ''' BTLib_RegisterLocalInfo
    ''' Wake up from S3/S4/S5 state of WM.
    ''' </summary>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_RegisterLocalInfo() As Int32
        BTLib_RegisterLocalInfo = dllApi.BTLib_RegisterLocalInfo
    End Function

    ''' <summary> 
    ''' BTLib_RegisterDeviceInfo
    ''' Store information of the Bluetooth enabled device as default device.
    ''' </summary>
    ''' <param name="DeviceInfo" type="In(BTST_DEVICEINFO)" length="" >Information of 
    '''                     a Bluetooth enabled device.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_RegisterDeviceInfo(ByVal DeviceInfo As BTST_DEVICEINFO) As Int32
        Dim ByteBuf(DeviceInfo.length - 1) As Byte
        inCall.DeviceInfoToByteBuf(DeviceInfo, ByteBuf)
        ' The record is serialized in full before the call.
        BTLib_RegisterDeviceInfo = dllApi.BTLib_RegisterDeviceInfo(ByteBuf)
    End Function

    ''' <summary> 
    ''' BTLib_SearchDeviceInfo
    ''' Search information of specific Bluetooth enabled devices saved database.
    ''' </summary>
    ''' <param name="DeviceInfo" type="" length="" >Information of devices.</param>
    ''' <param name="DeviceNumber" type="" length="" >Number of devices.</param>
    ''' <param name="SearchKey" type="In(String)" length="" >Search key.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SearchDeviceInfo(ByVal DeviceInfo() As BTST_DEVICEINFO, _
                                   ByRef DeviceNumber As Int32, _
                                   ByVal SearchKey As String) As Int32
        ' DeviceNumber on entry sets the buffer's capacity in records. The native call may rewrite
        ' it through ByRef. The loop then parses as many records as the value holds after the
        ' call. CopyPoint starts at 0 by default initialization.
        Dim ByteBuf(DeviceInfo(0).length * DeviceNumber - 1) As Byte
        Dim ByteBufForMarshal(DeviceInfo(0).length - 1) As Byte
        Dim CopyPoint As Int32
        Dim Ret As Int32

        ' SearchKey goes out as an ANSI string, as with every String in the Declare statements.
        Ret = dllApi.BTLib_SearchDeviceInfo(ByteBuf, DeviceNumber, SearchKey)

        'ByteBufToDeviceInfo
        For i = 0 To DeviceNumber - 1
            Array.Copy(ByteBuf, CopyPoint, ByteBufForMarshal, 0, DeviceInfo(0).length)
            CopyPoint = CopyPoint + DeviceInfo(0).length
            inCall.ByteBufToDeviceInfo(ByteBufForMarshal, DeviceInfo(i))
        Next i

        BTLib_SearchDeviceInfo = Ret
    End Function

    ''' <summary> 
    ''' BTLib_SearchDeviceInfo
    ''' Search information of specific Bluetooth enabled devices saved database.
    ''' </summary>
    ''' <param name="NullPtr" type="In(Nothing)" length="" ></param>
    ''' <param name="DeviceNumber" type="" length="" >Number of devices.</param>
    ''' <param name="SearchKey" type="In(String)" length="" >Search key.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SearchDeviceInfo(ByVal NullPtr As IntPtr, _
                                   ByRef DeviceNumber As Int32, _
                                   ByVal SearchKey As String) As Int32
        ' The record buffer is replaced by an IntPtr passed through unchanged; SearchKey goes out
        ' as ANSI. DeviceNumber still comes back through ByRef.
        BTLib_SearchDeviceInfo = dllApi.BTLib_SearchDeviceInfo(NullPtr, DeviceNumber, SearchKey)
    End Function

    ''' <summary> 
    ''' BTLib_SearchDeviceInfo
    ''' Search information of specific Bluetooth enabled devices saved database.
    ''' </summary>
    ''' <param name="DeviceInfo" type="" length="" >Information of devices.</param>
    ''' <param name="DeviceNumber" type="" length="" >Number of devices.</param>
    ''' <param name="NullPtr" type="In(Nothing)" length="" ></param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SearchDeviceInfo(ByVal DeviceInfo() As BTST_DEVICEINFO, _
                                   ByRef DeviceNumber As Int32, _
                                   ByVal NullPtr As IntPtr) As Int32
        ' Same sizing rule as the overload above: DeviceInfo(0) must exist and DeviceNumber gives
        ' the capacity on entry.
        Dim ByteBuf(DeviceInfo(0).length * DeviceNumber - 1) As Byte
        Dim ByteBufForMarshal(DeviceInfo(0).length - 1) As Byte
        Dim CopyPoint As Int32
        Dim Ret As Int32

        ' The IntPtr is passed through in place of the search key. The record buffer and count
        ' work as in the overload above.
        Ret = dllApi.BTLib_SearchDeviceInfo(ByteBuf, DeviceNumber, NullPtr)

        'ByteBufToDeviceInfo
        For i = 0 To DeviceNumber - 1
            Array.Copy(ByteBuf, CopyPoint, ByteBufForMarshal, 0, DeviceInfo(0).length)
            CopyPoint = CopyPoint + DeviceInfo(0).length
            inCall.ByteBufToDeviceInfo(ByteBufForMarshal, DeviceInfo(i))
        Next i

        BTLib_SearchDeviceInfo = Ret
    End Function

    ''' <summary> 
    ''' BTLib_SearchDeviceInfo
    ''' Search information of specific Bluetooth enabled devices saved database.
    ''' </summary>
    ''' <param name="NullPtr1" type="In(Nothing)" length="" ></param>
    ''' <param name="DeviceNumber" type="" length="" >Number of devices.</param>
    ''' <param name="NullPtr2" type="In(Nothing)" length="" ></param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SearchDeviceInfo(ByVal NullPtr1 As IntPtr, _
                                   ByRef DeviceNumber As Int32, _
                                   ByVal NullPtr2 As IntPtr) As Int32
        ' Both pointers are passed through unchanged. Only DeviceNumber is exchanged with the
        ' native side.
        BTLib_SearchDeviceInfo = dllApi.BTLib_SearchDeviceInfo(NullPtr1, DeviceNumber, NullPtr2)
    End Function

    ''' <summary> 
    ''' BTLib_DeleteDeviceInfo
    ''' Delete information of Bluetooth enabled devices saved database.
    ''' </summary>
    ''' <param name="DeviceInfo" type="In(BTST_DEVICEINFO)" length="" >Information of 
    '''                     Bluetooth enabled device.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_DeleteDeviceInfo(ByVal DeviceInfo As BTST_DEVICEINFO) As Int32
        Dim ByteBuf(DeviceInfo.length - 1) As Byte
        inCall.DeviceInfoToByteBuf(DeviceInfo, ByteBuf)
        BTLib_DeleteDeviceInfo = dllApi.BTLib_DeleteDeviceInfo(ByteBuf)
    End Function

    ''' <summary> 
    ''' BTLib_GetDefaultDeviceInfo
    ''' Get default Bluetooth enabled device.
    ''' </summary>
    ''' <param name="DeviceInfo" type="Out(BTST_DEVICEINFO)" length="" >Information 
    '''                     of default Bluetooth enabled device.</param>
    ''' <param name="PortName" type="In(String)" length="" >Select to use COM[0-255]
    '''                 or specific program as virtual serial port.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Function BTLib_GetDefaultDeviceInfo(ByVal DeviceInfo As BTST_DEVICEINFO, _
                                   ByVal PortName As String) As Int32
        Dim ByteBuf(DeviceInfo.length - 1) As Byte
        Dim Ret As Int32

        ' The buffer starts all zero. Only DeviceInfo.length is used on the way in, and nothing
        ' from DeviceInfo is sent.
        Ret = dllApi.BTLib_GetDefaultDeviceInfo(ByteBuf, PortName)
        inCall.ByteBufToDeviceInfo(ByteBuf, DeviceInfo)
        BTLib_GetDefaultDeviceInfo = Ret
    End Function

    ''' <summary> 
    ''' BTLib_SetDefaultDevice
    ''' Set default Bluetooth enabled device.
    ''' </summary>
    ''' <param name="DeviceInfo" type="In(BTST_DEVICEINFO)" length="" >Information of 
    '''                     default Bluetooth enabled device.</param>
    ''' <param name="PortName" type="In(String)" length="" >Select to use COM[0-255]
    '''                 or specific program as virtual serial port.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SetDefaultDevice(ByVal DeviceInfo As BTST_DEVICEINFO, _
                                   ByVal PortName As String) As Int32
        Dim ByteBuf(DeviceInfo.length - 1) As Byte
        inCall.DeviceInfoToByteBuf(DeviceInfo, ByteBuf)
        BTLib_SetDefaultDevice = dllApi.BTLib_SetDefaultDevice(ByteBuf, PortName)
    End Function

    ''' <summary> 
    ''' BTLib_SetDefaultDevice
    ''' Set default Bluetooth enabled device.
    ''' </summary>
    ''' <param name="NullPtr" type="In(Nothing)" length="" ></param>
    ''' <param name="PortName" type="In(String)" length="" >Select to use COM[0-255]
    '''                 or specific program as virtual serial port.</param>
    ''' <returns>0 - Success
    '''          -1 - Fail (other ErrorCode)</returns>
    Public Shared Overloads Function BTLib_SetDefaultDevice(ByVal NullPtr As IntPtr, _
                                   ByVal PortName As String) As Int32
        ' The IntPtr is passed through in place of the device buffer.
        BTLib_SetDefaultDevice = dllApi.BTLib_SetDefaultDevice(NullPtr, PortName)
    End Function

    ''' <summary> 
    ''' inCall Class
    ''' Converted from class to structure type
    ''' </summary>
    Private Class inCall

        Public Overloads Shared Sub LocalInfoToByteBuf(ByVal LocalInfo As BTST_LOCALINFO, _
                                   ByVal ByteBuf() As Byte)
            Dim CopyPoint As Int32
            Dim TempInteger As Int32
            Dim j As Int32

            ' Translate the LocalName from UTF to UINT16
            Dim tempCharLocalName(LocalInfo.LocalName.Length - 1) As Char
            ' LocalName must not be Nothing, since its Length is read. An empty name gives an
            ' empty array and an all-zero field.
            LocalInfo.LocalName.CopyTo(0, tempCharLocalName, 0, LocalInfo.LocalName.Length)

            ' The name field is a fixed 82 UTF-16 units (164 bytes). Characters past the 82nd are
            ' dropped. A name of exactly 82 characters gets no zero terminator. Shorter names are
            ' zero padded to the end of the field.
            For j = 0 To 81
                If j < LocalInfo.LocalName.Length Then
                    TempInteger = AscW(tempCharLocalName(j))
                Else
                    TempInteger = 0
                End If
                ' Low byte first, then high byte, matching the reader. AscW yields 0 to 65535, so
                ' both halves fit in a byte.
                ByteBuf(CopyPoint) = CByte(TempInteger Mod 256)
                ByteBuf(CopyPoint + 1) = CByte(TempInteger \ 256)
                CopyPoint += 2
            Next

            ' Set up the LocalAddress
            Dim tempCharLocalAddress(LocalInfo.LocalAddress.Length - 1) As Char
            LocalInfo.LocalAddress.CopyTo(0, tempCharLocalAddress, 0, LocalInfo.LocalAddress.Length)

            ' The address field is a fixed 18 units (36 bytes) at bytes 164 to 199, with the same
            ' truncation and padding as the name. The four Int32 members and two flags follow at
            ' 200 to 223, 224 bytes in all when the members are 32-bit.
            For j = 0 To 17
                If j < LocalInfo.LocalAddress.Length Then
                    TempInteger = AscW(tempCharLocalAddress(j))
                Else
                    TempInteger = 0
                End If
                ByteBuf(CopyPoint) = CByte(TempInteger Mod 256)
                ByteBuf(CopyPoint + 1) = CByte(TempInteger \ 256)
                CopyPoint += 2
            Next

            ' Put other members
            Array.Copy(BitConverter.GetBytes(LocalInfo.LocalDeviceMode), 0, ByteBuf, CopyPoint, _
                       Marshal.SizeOf(LocalInfo.LocalDeviceMode))

            CopyPoint += Marshal.SizeOf(LocalInfo.LocalDeviceMode)

            Array.Copy(BitConverter.GetBytes(LocalInfo.LocalMajorClass), 0, ByteBuf, CopyPoint, _
                       Marshal.SizeOf(LocalInfo.LocalMajorClass))

            CopyPoint += Marshal.SizeOf(LocalInfo.LocalMajorClass)

            Array.Copy(BitConverter.GetBytes(LocalInfo.LocalMinorClass), 0, ByteBuf, CopyPoint, _
                       Marshal.SizeOf(LocalInfo.LocalMinorClass))

            CopyPoint += Marshal.SizeOf(LocalInfo.LocalMinorClass)

            Array.Copy(BitConverter.GetBytes(LocalInfo.LocalServiceClass), 0, ByteBuf, CopyPoint, _
                       Marshal.SizeOf(LocalInfo.LocalServiceClass))

            CopyPoint += Marshal.SizeOf(LocalInfo.LocalServiceClass)

            ' Booleans travel as a 4-byte Int32, 0 for False and 1 for True.
            If (Not LocalInfo.Authentication) Then
                TempInteger = 0
            Else
                TempInteger = 1
            End If

            Array.Copy(BitConverter.GetBytes(TempInteger), 0, ByteBuf, CopyPoint, _
                       Marshal.SizeOf(TempInteger))

            CopyPoint += Marshal.SizeOf(TempInteger)

            If (Not LocalInfo.Encryption) Then
                TempInteger = 0
            Else
                TempInteger = 1
            End If


            Array.Copy(BitConverter.GetBytes(TempInteger), 0, ByteBuf, CopyPoint, _
                       Marshal.SizeOf(TempInteger))

            CopyPoint += Marshal.SizeOf(TempInteger)

        End Sub

        Public Overloads Shared Sub ByteBufToLocalInfo(ByVal ByteBuf() As Byte, _
                                   ByVal LocalInfo As BTST_LOCALINFO)
            Dim j As Int32
            Dim CopyPoint As Int32
            Dim TempNumeric As Int32

            ' The name is cleared first because the loop appends one character at a time.
            LocalInfo.LocalName = ""
            For j = 0 To 81
                ' Each character is a little-endian UTF-16 unit: low byte at CopyPoint, high byte
                ' after it. A zero unit ends the name. A field of 82 non-zero units has no
                ' terminator, and the loop simply runs out at byte 164.
                TempNumeric = ByteBuf(CopyPoint + 1) * 256 + ByteBuf(CopyPoint)
                If TempNumeric <> 0 Then
                    LocalInfo.LocalName += ChrW(TempNumeric)
                    CopyPoint += 2
                Else
                    ' On the first zero unit at index j the pointer skips the remaining (82 - j)
                    ' units, so the address always starts 164 bytes into the buffer. For a name of
                    ' four characters, j is 4, the 8 bytes already read plus 78 * 2 = 156 skipped
                    ' make 164.
                    CopyPoint += (82 - j) * 2
                    Exit For
                End If
            Next

            'Translate the LocalAddress from UTF16 to string.
            LocalInfo.LocalAddress = ""
            For j = 0 To 17
                TempNumeric = ByteBuf(CopyPoint + 1) * 256 + ByteBuf(CopyPoint)
                If TempNumeric <> 0 Then
                    LocalInfo.LocalAddress += ChrW(TempNumeric)
                    CopyPoint += 2
                Else
                    CopyPoint += (18 - j) * 2
                    Exit For
                End If
            Next

            ' The reader advances a fixed 4 bytes per member while the writer advances by
            ' Marshal.SizeOf of the member. The two stay in step only while these members are
            ' 32-bit.
            LocalInfo.LocalDeviceMode = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4
            LocalInfo.LocalMajorClass = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4
            LocalInfo.LocalMinorClass = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4
            LocalInfo.LocalServiceClass = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4
            ' Any non-zero value reads as True, not only the 1 the writer produces.
            If (BitConverter.ToInt32(ByteBuf, CopyPoint)) = 0 Then
                LocalInfo.Authentication = False
            Else
                LocalInfo.Authentication = True
            End If
            CopyPoint += 4
            If (BitConverter.ToInt32(ByteBuf, CopyPoint)) = 0 Then
                LocalInfo.Encryption = False
            Else
                LocalInfo.Encryption = True
            End If
            CopyPoint += 4
        End Sub

        ''' <summary>
        ''' Record layout: error flag at bytes 0 to 3, name at 4 to 167, address at 168 to 203, four
        ''' Int32 members at 204 to 219. From 220 on come 2 bytes per ProfileUUID element. With 8
        ''' elements the record is 220 + 16 = 236 bytes. ByteBuf must be at least that long.
        ''' </summary>
        Public Overloads Shared Sub DeviceInfoToByteBuf(ByVal DeviceInfo As BTST_DEVICEINFO, _
                                   ByVal ByteBuf() As Byte)
            Dim CopyPoint As Int32
            Dim TempInteger As Int32
            Dim j As Int32

            ' Put the DeviceErrorFlag
            Array.Copy(BitConverter.GetBytes(DeviceInfo.DeviceErrorFlag), 0, ByteBuf, _
                       CopyPoint, Marshal.SizeOf(DeviceInfo.DeviceErrorFlag))
            CopyPoint += Marshal.SizeOf(DeviceInfo.DeviceErrorFlag)

            ' Set up the DeviceName
            Dim tempCharDeviceName(DeviceInfo.DeviceName.Length - 1) As Char
            ' DeviceName and DeviceAddress must not be Nothing, since their Length is read.
            DeviceInfo.DeviceName.CopyTo(0, tempCharDeviceName, 0, DeviceInfo.DeviceName.Length)

            For j = 0 To 81
                If j < DeviceInfo.DeviceName.Length Then
                    TempInteger = AscW(tempCharDeviceName(j))
                Else
                    TempInteger = 0
                End If
                ByteBuf(CopyPoint) = CByte(TempInteger Mod 256)
                ByteBuf(CopyPoint + 1) = CByte(TempInteger \ 256)
                CopyPoint += 2
            Next

            ' Set up the DeviceAddress
            Dim tempCharDeviceAddress(DeviceInfo.DeviceAddress.Length - 1) As Char
            DeviceInfo.DeviceAddress.CopyTo(0, tempCharDeviceAddress, 0, DeviceInfo.DeviceAddress.Length)
            For j = 0 To 17
                If j < DeviceInfo.DeviceAddress.Length Then
                    TempInteger = AscW(tempCharDeviceAddress(j))
                Else
                    TempInteger = 0
                End If
                ByteBuf(CopyPoint) = CByte(TempInteger Mod 256)
                ByteBuf(CopyPoint + 1) = CByte(TempInteger \ 256)
                CopyPoint += 2
            Next

            ' Put other members
            Array.Copy(BitConverter.GetBytes(DeviceInfo.MajorDeviceClass), 0, ByteBuf, _
                       CopyPoint, Marshal.SizeOf(DeviceInfo.MajorDeviceClass))

            CopyPoint += Marshal.SizeOf(DeviceInfo.MajorDeviceClass)

            Array.Copy(BitConverter.GetBytes(DeviceInfo.MinorDeviceClass), 0, ByteBuf, _
                       CopyPoint, Marshal.SizeOf(DeviceInfo.MinorDeviceClass))

            CopyPoint += Marshal.SizeOf(DeviceInfo.MinorDeviceClass)

            Array.Copy(BitConverter.GetBytes(DeviceInfo.ServiceClass), 0, ByteBuf, _
                       CopyPoint, Marshal.SizeOf(DeviceInfo.ServiceClass))

            CopyPoint += Marshal.SizeOf(DeviceInfo.ServiceClass)

            Array.Copy(BitConverter.GetBytes(DeviceInfo.ProfileNumber), 0, ByteBuf, _
                       CopyPoint, Marshal.SizeOf(DeviceInfo.ProfileNumber))

            CopyPoint += Marshal.SizeOf(DeviceInfo.ProfileNumber)

            ' The number of UUIDs written follows ProfileUUID.Length, not ProfileNumber. Each
            ' element takes Marshal.SizeOf bytes, which must be 2 to match the reader's ToInt16.
            For j = 0 To DeviceInfo.ProfileUUID.Length - 1
                Array.Copy(BitConverter.GetBytes(DeviceInfo.ProfileUUID(j)), 0, ByteBuf, _
                               CopyPoint, Marshal.SizeOf(DeviceInfo.ProfileUUID(0)))

                CopyPoint += Marshal.SizeOf(DeviceInfo.ProfileUUID(0))
            Next

        End Sub

        ''' <summary>
        ''' Every member is overwritten from the buffer. ProfileUUID is not allocated here: the
        ''' array must already exist, and its length decides how many 2-byte entries are read.
        ''' </summary>
        Public Overloads Shared Sub ByteBufToDeviceInfo(ByVal ByteBuf() As Byte, _
                                   ByVal DeviceInfo As BTST_DEVICEINFO)

            Dim j As Int32
            Dim i As Int32
            Dim CopyPoint As Int32
            Dim TempNumeric As Int32

            ' Get the DeviceErrorFlag
            DeviceInfo.DeviceErrorFlag = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4

            'Translate the DeviceName from UTF16 to string.
            DeviceInfo.DeviceName = ""
            For j = 0 To 81
                TempNumeric = ByteBuf(CopyPoint + 1) * 256 + ByteBuf(CopyPoint)
                If TempNumeric <> 0 Then
                    DeviceInfo.DeviceName += ChrW(TempNumeric)
                    CopyPoint += 2
                Else
                    ' Same skip as for the local name, but the name starts after the 4-byte error
                    ' flag, so the address always starts at byte 168. An empty name has j = 0 and
                    ' skips all 164 bytes.
                    CopyPoint += (82 - j) * 2
                    Exit For
                End If
            Next

            'Translate the DeviceAddress from UTF16 to string.
            DeviceInfo.DeviceAddress = ""
            For j = 0 To 17
                TempNumeric = ByteBuf(CopyPoint + 1) * 256 + ByteBuf(CopyPoint)
                If TempNumeric <> 0 Then
                    DeviceInfo.DeviceAddress += ChrW(TempNumeric)
                    CopyPoint += 2
                Else
                    CopyPoint += (18 - j) * 2
                    Exit For
                End If
            Next

            ' Get other members
            DeviceInfo.MajorDeviceClass = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4

            DeviceInfo.MinorDeviceClass = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4

            DeviceInfo.ServiceClass = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4

            DeviceInfo.ProfileNumber = BitConverter.ToInt32(ByteBuf, CopyPoint)
            CopyPoint += 4

            ' The loop reads as many entries as the array holds, whatever ProfileNumber says.
            For i = 0 To DeviceInfo.ProfileUUID.Length - 1
                DeviceInfo.ProfileUUID(i) = BitConverter.ToInt16(ByteBuf, CopyPoint)
                CopyPoint += 2
            Next

        End Sub

    End Class


    ''' <summary>
    ''' BTLib API Declaration
    ''' </summary>
    Private Class dllApi

        ''' <summary>
        ''' A Declare with no Ansi, Unicode or Auto modifier marshals String parameters as ANSI. So
        ''' PassKey, PortName and SearchKey go out as ANSI, while names inside the byte buffers are
        ''' UTF-16.
        ''' </summary>
        Public Declare Function BTLib_Initialize Lib "BTLib.dll" Alias _
          "BTLib_Initialize" () As Int32

        Public Declare Function BTLib_DeInitialize Lib "BTLib.dll" Alias _
         "BTLib_DeInitialize" () As Int32

        ''' <summary>
        ''' A Byte() reaches the native side as a pointer to its first element. The native code sees
        ''' no length and relies on the buffer being as large as the fixed record.
        ''' </summary>
        Public Declare Function BTLib_GetLocalInfo Lib "BTLib.dll" Alias _
         "BTLib_GetLocalInfo" (ByVal LocalInfo() As Byte) As Int32

        Public Declare Function BTLib_SetLocalInfo Lib "BTLib.dll" Alias _
         "BTLib_SetLocalInfo" (ByVal LocalInfo() As Byte) As Int32

        Public Declare Function BTLib_Inquiry Lib "BTLib.dll" Alias _
         "BTLib_Inquiry" (ByRef DeviceNumber As Int32, _
                           ByVal InquiryTime As Int32) As Int32

        Public Declare Function BTLib_GetDeviceInfo Lib "BTLib.dll" Alias _
         "BTLib_GetDeviceInfo" (ByVal DeviceInfo() As Byte, ByVal DeviceNumber As Int32) As Int32

        Public Declare Function BTLib_GetServiceInfo Lib "BTLib.dll" Alias _
         "BTLib_GetServiceInfo" (ByVal DeviceInfo() As Byte) As Int32

        Public Declare Function BTLib_SelectDevice Lib "BTLib.dll" Alias _
         "BTLib_SelectDevice" (ByVal DeviceInfo() As Byte, ByVal PortName As String) As Int32

        ''' <summary>
        ''' This is the same entry point as above. The overload is chosen by the argument type,
        ''' Byte() or IntPtr.
        ''' </summary>
        Public Declare Function BTLib_SelectDevice Lib "BTLib.dll" Alias _
         "BTLib_SelectDevice" (ByVal NullPtr As IntPtr, ByVal PortName As String) As Int32

        Public Declare Function BTLib_SetPassKey Lib "BTLib.dll" Alias _
         "BTLib_SetPassKey" (ByVal PassKey As String) As Int32

        Public Declare Function BTLib_SetPassKey Lib "BTLib.dll" Alias _
         "BTLib_SetPassKey" (ByVal NullPtr As IntPtr) As Int32

        Public Declare Function BTLib_TrustDevice Lib "BTLib.dll" Alias _
         "BTLib_TrustDevice" (ByVal DeviceInfo() As Byte, ByVal PortName As String) As Int32

        Public Declare Function BTLib_TrustDevice Lib "BTLib.dll" Alias _
         "BTLib_TrustDevice" (ByVal NullPtr As IntPtr, ByVal PortName As String) As Int32

        Public Declare Function BTLib_GetWakeOnStatus Lib "BTLib.dll" Alias _
         "BTLib_GetWakeOnStatus" (ByRef WakeOnStatus As Int32) As Int32

        Public Declare Function BTLib_SetWakeOnStatus Lib "BTLib.dll" Alias _
         "BTLib_SetWakeOnStatus" (ByVal WakeOnStatus As Int32) As Int32

        Public Declare Function BTLib_RegisterLocalInfo Lib "BTLib.dll" Alias _
         "BTLib_RegisterLocalInfo" () As Int32

        Public Declare Function BTLib_RegisterDeviceInfo Lib "BTLib.dll" Alias _
         "BTLib_RegisterDeviceInfo" (ByVal DeviceInfo() As Byte) As Int32

        ''' <summary>
        ''' Four overloads map to one export, one for each combination of buffer or IntPtr and key
        ''' or IntPtr.
        ''' </summary>
        Public Declare Function BTLib_SearchDeviceInfo Lib "BTLib.dll" Alias _
         "BTLib_SearchDeviceInfo" (ByVal DeviceInfo() As Byte, ByRef DeviceNumber As Int32, _
                           ByVal SearchKey As String) As Int32

        Public Declare Function BTLib_SearchDeviceInfo Lib "BTLib.dll" Alias _
         "BTLib_SearchDeviceInfo" (ByVal NullPtr As IntPtr, ByRef DeviceNumber As Int32, _
                           ByVal SearchKey As String) As Int32

        Public Declare Function BTLib_SearchDeviceInfo Lib "BTLib.dll" Alias _
         "BTLib_SearchDeviceInfo" (ByVal DeviceInfo() As Byte, ByRef DeviceNumber As Int32, _
                           ByVal NullPtr As IntPtr) As Int32

        Public Declare Function BTLib_SearchDeviceInfo Lib "BTLib.dll" Alias _
         "BTLib_SearchDeviceInfo" (ByVal NullPtr1 As IntPtr, ByRef DeviceNumber As Int32, _
                           ByVal NullPtr2 As IntPtr) As Int32

        Public Declare Function BTLib_DeleteDeviceInfo Lib "BTLib.dll" Alias _
         "BTLib_DeleteDeviceInfo" (ByVal DeviceInfo() As Byte) As Int32

        Public Declare Function BTLib_GetDefaultDeviceInfo Lib "BTLib.dll" Alias _
         "BTLib_GetDefaultDeviceInfo" (ByVal DeviceInfo() As Byte, _
                           ByVal PortName As String) As Int32

        Public Declare Function BTLib_SetDefaultDevice Lib "BTLib.dll" Alias _
         "BTLib_SetDefaultDevice" (ByVal DeviceInfo() As Byte, ByVal PortName As String) As Int32

        Public Declare Function BTLib_SetDefaultDevice Lib "BTLib.dll" Alias _
         "BTLib_SetDefaultDevice" (ByVal NullPtr As IntPtr, ByVal PortName As String) As Int32

    End Class
End Class
