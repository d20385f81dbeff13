Imports System.Reflection
Imports System.Runtime.InteropServices
Imports BTLibVB

''' <summary>
''' BTLibVB on the stand-in BTLib (one radio for the process), records of 8 UUIDs: two devices in
''' range. What the radio does (bind a port, pair) is read from the stand-in's stderr.
''' </summary>
Public Class BTLibVBTests
    Implements IDisposable

    ''' <summary>
    ''' These are libc's descriptor calls, used by Stderr to redirect descriptor 2 itself. Output
    ''' written by native code to stderr is captured this way as well as .NET output.
    ''' </summary>
    <DllImport("libc")> Private Shared Function dup(ByVal fd As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function dup2(ByVal fd As Integer, ByVal fd2 As Integer) As Integer
    End Function
    <DllImport("libc")> Private Shared Function close(ByVal fd As Integer) As Integer
    End Function

    ''' <summary>
    ''' Stderr runs action with descriptor 2 pointed at a temporary file, then returns everything
    ''' written there and deletes the file. The tests use it to read the library's log lines and the
    ''' message boxes.
    ''' </summary>
    Friend Shared Function Stderr(ByVal action As Action) As String
        Dim path As String = IO.Path.GetTempFileName()
        ' A duplicate of the original stderr is kept so that it can be put back afterwards.
        Dim saved As Integer = dup(2)
        Using file As New FileStream(path, FileMode.Open, FileAccess.Write)
            ' dup2 makes descriptor 2 refer to the file's descriptor, so every write to stderr
            ' during action lands in the file.
            dup2(CInt(file.SafeFileHandle.DangerousGetHandle()), 2)
            Try
                action()
            Finally
                ' The restore is in Finally, so an assertion failing inside action still leaves
                ' stderr as it was. The saved duplicate is then closed so it is not left open.
                dup2(saved, 2)
                close(saved)
            End Try
        End Using
        Dim text As String = IO.File.ReadAllText(path)
        IO.File.Delete(path)
        Return text
    End Function

    ''' <summary>The devices in radio range, one "name,address[,major,minor,service[,uuid...]]" each.</summary>
    Friend Shared Sub InRange(ByVal ParamArray devices() As String)
        ' Each call overwrites the same file. Called with no arguments, it writes a single line
        ' feed, which is an empty device list.
        Dim path As String = IO.Path.Combine(IO.Path.GetTempPath(), "BTLibVBTests-devices.txt")
        File.WriteAllText(path, String.Join(vbLf, devices) & vbLf)
        Environment.SetEnvironmentVariable("DEVICE_BT_DEVICES", path)
        ' DEVICE_BT_UUIDS is cleared so that no value set earlier in the process applies to the
        ' devices listed here.
        Environment.SetEnvironmentVariable("DEVICE_BT_UUIDS", Nothing)
    End Sub

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts with these two devices and
    ''' an initialized library, and Dispose closes the library after it.
    ''' </summary>
    Public Sub New()
        InRange("Printer 3500T,00:11:22:33:44:55,6,32,64,0x1101,0x1126", "Office PC,66:77:88:99:AA:BB,1,4,256")
        Api.BTLib_Initialize()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Api.BTLib_DeInitialize()
    End Sub

    ''' <summary>
    ''' There are two slots because the constructor lists two devices. The asserts fail the calling
    ''' test unless the inquiry succeeds and finds exactly two.
    ''' </summary>
    Private Shared Function Found() As BTST_DEVICEINFO()
        Dim n As Int32
        Dim devs() As BTST_DEVICEINFO = {New BTST_DEVICEINFO(), New BTST_DEVICEINFO()}
        Assert.Equal(0, Api.BTLib_Inquiry(n, 2000))
        Assert.Equal(2, n)
        Assert.Equal(0, Api.BTLib_GetDeviceInfo(devs, n))
        Return devs
    End Function

    ''' <summary>
    ''' Line joins the name, the address and the three classes with "|", so records can be compared
    ''' as text. Profiles are left out.
    ''' </summary>
    Private Shared Function Line(ByVal d As BTST_DEVICEINFO) As String
        Return String.Join("|", d.DeviceName, d.DeviceAddress, d.MajorDeviceClass, d.MinorDeviceClass, d.ServiceClass)
    End Function

    <Fact>
    Public Sub LocalInfo_SetThenGet_GivesNameAddressClassesFlags_Registers()
        Dim info As New BTST_LOCALINFO()
        info.LocalName = "DT-X5"
        info.LocalAddress = "00:0A:0B:0C:0D:0E"
        info.LocalDeviceMode = 5
        info.LocalMajorClass = 1
        info.LocalMinorClass = 4
        info.LocalServiceClass = &H80
        ' Authentication stays False on the way in, and Encryption is True, so the two flags are
        ' told apart.
        info.Encryption = True
        Assert.Equal(0, Api.BTLib_SetLocalInfo(info))
        Dim back As New BTST_LOCALINFO()
        ' back.Authentication is preset to True, so the expected False proves that GetLocalInfo
        ' overwrites it rather than leaving it.
        back.Authentication = True
        Assert.Equal(0, Api.BTLib_GetLocalInfo(back))
        ' The 128 is the &H80 service class.
        Assert.Equal("DT-X5|00:0A:0B:0C:0D:0E|5|1|4|128|False|True", String.Join("|", back.LocalName, back.LocalAddress, _
            back.LocalDeviceMode, back.LocalMajorClass, back.LocalMinorClass, back.LocalServiceClass, back.Authentication, back.Encryption))
        Assert.Equal("BTLib: local info registered: DT-X5 (00:0A:0B:0C:0D:0E)" & vbLf, Stderr(Sub() Api.BTLib_RegisterLocalInfo()))
    End Sub

    <Fact>
    Public Sub Inquiry_TwoDevicesInRange_EachRecordReadIntoItsOwnObject()
        Dim devs() As BTST_DEVICEINFO = Found()
        Assert.Equal("Printer 3500T|00:11:22:33:44:55|6|32|64", Line(devs(0)))
        Assert.Equal("Office PC|66:77:88:99:AA:BB|1|4|256", Line(devs(1)))
    End Sub

    <Fact>
    Public Sub ServiceInfo_FillsTheDeviceOfTheAddressGiven_UnknownAddressFails()
        ' Only the address is set. GetServiceInfo fills the name, the classes and the profiles
        ' from the listed device with that address. The six unused UUID entries stay 0.
        Dim dev As New BTST_DEVICEINFO()
        dev.DeviceAddress = "00:11:22:33:44:55"
        Assert.Equal(0, Api.BTLib_GetServiceInfo(dev))
        Assert.Equal("Printer 3500T|00:11:22:33:44:55|6|32|64", Line(dev))
        Assert.Equal(2, dev.ProfileNumber)
        Assert.Equal(New Short() {&H1101S, &H1126S, 0, 0, 0, 0, 0, 0}, dev.ProfileUUID)
        dev.DeviceAddress = "01:02:03:04:05:06"
        Assert.Equal(-1, Api.BTLib_GetServiceInfo(dev))
    End Sub

    <Fact>
    Public Sub SelectAndTrust_BindTheDeviceToThePort_DeviceOutOfRangeFails()
        Dim devs() As BTST_DEVICEINFO = Found()
        ' The pass key is cleared first, so the trust lines below have no "with pass key" suffix.
        Api.BTLib_SetPassKey(IntPtr.Zero)
        Dim world As String = Stderr(Sub()
                                         Assert.Equal(0, Api.BTLib_SelectDevice(devs(1), "COM5"))
                                         Assert.Equal(0, Api.BTLib_TrustDevice(devs(1), "COM5"))
                                         ' A null device is accepted by both calls, which log
                                         ' "none" and return 0.
                                         Assert.Equal(0, Api.BTLib_TrustDevice(IntPtr.Zero, "COM5"))
                                         Assert.Equal(0, Api.BTLib_SelectDevice(IntPtr.Zero, "COM5"))
                                     End Sub)
        Assert.Equal("BTLib: select Office PC (66:77:88:99:AA:BB) on COM5" & vbLf & _
                     "BTLib: trust Office PC (66:77:88:99:AA:BB) on COM5" & vbLf & _
                     "BTLib: trust none on COM5" & vbLf & "BTLib: select none on COM5" & vbLf, world)
        ' The name is unchanged but the address is no longer listed. Both calls then fail with -1,
        ' so the lookup goes by address.
        devs(1).DeviceAddress = "01:02:03:04:05:06"
        Assert.Equal(-1, Api.BTLib_SelectDevice(devs(1), "COM5"))
        Assert.Equal(-1, Api.BTLib_TrustDevice(devs(1), "COM5"))
    End Sub

    <Fact>
    Public Sub PassKeyAndWakeOn_KeepWhatTheyAreGiven()
        Dim devs() As BTST_DEVICEINFO = Found()
        ' The same trust is logged with the key while one is set, and without it after
        ' SetPassKey(IntPtr.Zero) clears it.
        Assert.Equal("BTLib: trust Printer 3500T (00:11:22:33:44:55) on COM5 with pass key 1234" & vbLf & _
                     "BTLib: trust Printer 3500T (00:11:22:33:44:55) on COM5" & vbLf, _
                     Stderr(Sub()
                                Assert.Equal(0, Api.BTLib_SetPassKey("1234"))
                                Api.BTLib_TrustDevice(devs(0), "COM5")
                                Assert.Equal(0, Api.BTLib_SetPassKey(IntPtr.Zero))
                                Api.BTLib_TrustDevice(devs(0), "COM5")
                            End Sub))
        Dim status As Int32
        Assert.Equal(0, Api.BTLib_SetWakeOnStatus(1))
        Assert.Equal(0, Api.BTLib_GetWakeOnStatus(status))
        Assert.Equal(1, status)
        ' Both values, 1 and then 0, are read back, so the status is not fixed at either one.
        Api.BTLib_SetWakeOnStatus(0)
        Api.BTLib_GetWakeOnStatus(status)
        Assert.Equal(0, status)
    End Sub

    <Fact>
    Public Sub RegisteredDevices_SearchByKeyAndAll_Default_Delete()
        Dim devs() As BTST_DEVICEINFO = Found()
        Dim n As Int32
        Assert.Equal(0, Api.BTLib_RegisterDeviceInfo(devs(0)))
        Assert.Equal(0, Api.BTLib_RegisterDeviceInfo(devs(1)))
        ' This is a count-only query, with no array and no key, after both devices are registered.
        Assert.Equal(0, Api.BTLib_SearchDeviceInfo(IntPtr.Zero, n, IntPtr.Zero))
        Assert.Equal(2, n)
        Dim all() As BTST_DEVICEINFO = {New BTST_DEVICEINFO(), New BTST_DEVICEINFO()}
        ' n is set to the two slots given before the search that fills them.
        n = 2
        Assert.Equal(0, Api.BTLib_SearchDeviceInfo(all, n, IntPtr.Zero))
        Assert.Equal({Line(devs(0)), Line(devs(1))}, {Line(all(0)), Line(all(1))})
        Dim one() As BTST_DEVICEINFO = {New BTST_DEVICEINFO()}
        n = 1
        ' The key is the second device's address, and exactly that device comes back.
        Assert.Equal(0, Api.BTLib_SearchDeviceInfo(one, n, "66:77:88:99:AA:BB"))
        Assert.Equal(1, n)
        Assert.Equal(Line(devs(1)), Line(one(0)))

        Dim def As New BTST_DEVICEINFO()
        Assert.Equal(0, Api.BTLib_SetDefaultDevice(devs(1), "COM5"))
        Assert.Equal(0, Api.BTLib_GetDefaultDeviceInfo(def, "COM5"))
        Assert.Equal(Line(devs(1)), Line(def))

        Assert.Equal(0, Api.BTLib_DeleteDeviceInfo(devs(0)))
        ' With devs(0) deleted, no registered device matches "Printer", and n is 0.
        Assert.Equal(0, Api.BTLib_SearchDeviceInfo(IntPtr.Zero, n, "Printer"))
        Assert.Equal(0, n)
        Assert.Equal(0, Api.BTLib_DeleteDeviceInfo(devs(1)))
        ' Deleting a device that is no longer registered fails with -1.
        Assert.Equal(-1, Api.BTLib_DeleteDeviceInfo(devs(1)))
    End Sub

    <Fact>
    Public Sub Records_NamesAndAddressesAtFixedOffsets_FullLengthAndEmptyName()
        ' Eighty-two characters fill the whole name field with no room for a terminator. The
        ' address must still be read from its own offset, 82 × 2 = 164 bytes in. An empty name
        ' checks that the address is not shifted the other way.
        Dim full As New String("N"c, 82)
        InRange(full & ",00:11:22:33:44:55,1,2,3", ",66:77:88:99:AA:BB,4,5,6")
        Dim devs() As BTST_DEVICEINFO = Found()
        Assert.Equal(full & "|00:11:22:33:44:55|1|2|3", Line(devs(0)))
        Assert.Equal("|66:77:88:99:AA:BB|4|5|6", Line(devs(1)))
        ' Written back, the address after a full-length name is where the stand-in looks for it.
        Assert.Equal(0, Api.BTLib_GetServiceInfo(devs(0)))

        Dim info As New BTST_LOCALINFO()
        Dim back As New BTST_LOCALINFO()
        info.LocalAddress = "00:0A:0B:0C:0D:0E"
        info.LocalMajorClass = 7
        ' The local record is checked at both extremes, a full 82-character name and an empty one.
        ' Each time, the log and the read-back must show the address unchanged.
        For Each name As String In {New String("L"c, 82), ""}
            info.LocalName = name
            Api.BTLib_SetLocalInfo(info)
            Assert.Equal("BTLib: local info registered: " & name & " (00:0A:0B:0C:0D:0E)" & vbLf, Stderr(Sub() Api.BTLib_RegisterLocalInfo()))
            Api.BTLib_GetLocalInfo(back)
            Assert.Equal(name & "|00:0A:0B:0C:0D:0E|7", back.LocalName & "|" & back.LocalAddress & "|" & back.LocalMajorClass)
        Next
    End Sub

    <Fact>
    Public Sub LocalInfoFlags_WrittenAs0Or1_AnyNonzeroReadAsTrue()
        ' The private nested type inCall is reached by reflection, so that the record-to-buffer
        ' conversion can be tested without the library.
        Dim inCall As Type = GetType(Api).GetNestedType("inCall", BindingFlags.NonPublic)
        Dim buf(223) As Byte
        Dim info As New BTST_LOCALINFO()
        info.Authentication = True
        inCall.GetMethod("LocalInfoToByteBuf").Invoke(Nothing, New Object() {info, buf})
        ' The flags sit after name (164 bytes), address (36) and four Int32 (16), at 216 and 220.
        ' Authentication True is written as 1, and Encryption False as 0.
        Assert.Equal({1, 0}, {BitConverter.ToInt32(buf, 216), BitConverter.ToInt32(buf, 220)})
        ' Bytes 216 to 219 become 00 00 00 80, which is Int32 -2147483648, and byte 220 makes the
        ' next Int32 2. Both are nonzero, so both flags read True.
        buf(216) = 0
        buf(219) = &H80
        buf(220) = 2
        inCall.GetMethod("ByteBufToLocalInfo").Invoke(Nothing, New Object() {buf, info})
        Assert.True(info.Authentication)
        Assert.True(info.Encryption)
    End Sub
End Class
