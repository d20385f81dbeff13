''' <summary>
''' Example program of BTLibVB: each job of the library on the stand-in radio, printing what came
''' back. The devices in range are those of DEVICE_BT_DEVICES; unset, two made up here.
''' </summary>
Module Program

    Sub Main()
        ' The device list is written only when DEVICE_BT_DEVICES is unset or empty, so a list the
        ' caller already set is kept and used as it stands.
        If String.IsNullOrEmpty(Environment.GetEnvironmentVariable("DEVICE_BT_DEVICES")) Then
            Dim devices As String = Path.Combine(Path.GetTempPath(), "BTLibVBExample-devices.txt")
            ' Each line is name, address, major, minor and service class, then any number of
            ' UUIDs, and the file ends with a line feed. The first device has classes 6/0x20/0x40
            ' and two UUIDs. The second has classes 1/1/0x100 and no UUIDs.
            File.WriteAllText(devices, "Printer 3500T,00:11:22:33:44:55,6,0x20,0x40,0x1101,0x1126" & vbLf & _
                                       "Office PC,66:77:88:99:AA:BB,1,1,0x100" & vbLf)
            Environment.SetEnvironmentVariable("DEVICE_BT_DEVICES", devices)
        End If

        ' Each call's return code is printed as it comes back. The tests treat 0 as success and -1
        ' as failure.
        Console.WriteLine("Initialize: " & Api.BTLib_Initialize())

        Dim local As New BTST_LOCALINFO()
        local.LocalName = "DT-X5 terminal"
        local.LocalAddress = "00:0A:0B:0C:0D:0E"
        local.LocalDeviceMode = 5
        local.LocalMajorClass = 1
        local.LocalMinorClass = 4
        ' &H80 is 128. Encryption keeps its default of False, so the read-back below shows
        ' Authentication True and Encryption False.
        local.LocalServiceClass = &H80
        local.Authentication = True
        Console.WriteLine("SetLocalInfo: " & Api.BTLib_SetLocalInfo(local))
        ' A fresh record, so every field printed next comes from GetLocalInfo and none is left
        ' over from the record that was set.
        Dim back As New BTST_LOCALINFO()
        Console.WriteLine("GetLocalInfo: " & Api.BTLib_GetLocalInfo(back) & " " & back.LocalName & _
                          " (" & back.LocalAddress & ") mode " & back.LocalDeviceMode & " classes " & _
                          back.LocalMajorClass & "/" & back.LocalMinorClass & "/" & back.LocalServiceClass & _
                          " authentication " & back.Authentication & " encryption " & back.Encryption)
        Console.WriteLine("RegisterLocalInfo: " & Api.BTLib_RegisterLocalInfo())

        Dim count As Int32
        Console.WriteLine("Inquiry: " & Api.BTLib_Inquiry(count, 2000) & ", devices in range: " & count)
        ' Math.Max keeps the array at least one element long. A count of 0 gives bounds 0 to 0,
        ' and a count of 2 gives devs(0) and devs(1). Every slot gets its own object, because
        ' GetDeviceInfo fills the objects it is given.
        Dim devs(Math.Max(count, 1) - 1) As BTST_DEVICEINFO
        For i As Integer = 0 To devs.Length - 1
            devs(i) = New BTST_DEVICEINFO()
        Next
        Console.WriteLine("GetDeviceInfo: " & Api.BTLib_GetDeviceInfo(devs, count))
        For i As Integer = 0 To count - 1
            Console.WriteLine("  " & Describe(devs(i)))
        Next
        ' With no device found, the calls below would have no devs(0) to use, so the library is
        ' closed here and the program ends early.
        If count = 0 Then
            Console.WriteLine("DeInitialize: " & Api.BTLib_DeInitialize())
            Return
        End If

        ' The lookup goes by devs(0).DeviceAddress. On success the profile count and UUIDs are
        ' filled in, and Describe prints them.
        Console.WriteLine("GetServiceInfo: " & Api.BTLib_GetServiceInfo(devs(0)) & " " & Describe(devs(0)))
        Console.WriteLine("SelectDevice COM5: " & Api.BTLib_SelectDevice(devs(0), "COM5"))
        ' The pass key is kept for the TrustDevice call that follows. The tests show a trust made
        ' after it carries "with pass key 1234".
        Console.WriteLine("SetPassKey: " & Api.BTLib_SetPassKey("1234"))
        Console.WriteLine("TrustDevice COM5: " & Api.BTLib_TrustDevice(devs(0), "COM5"))
        Console.WriteLine("SetWakeOnStatus 1: " & Api.BTLib_SetWakeOnStatus(1))
        Dim wake As Int32
        Console.WriteLine("GetWakeOnStatus: " & Api.BTLib_GetWakeOnStatus(wake) & ", status " & wake)

        ' Every device found is registered, so the count-only search below reports how many are
        ' registered.
        For i As Integer = 0 To count - 1
            Console.WriteLine("RegisterDeviceInfo " & devs(i).DeviceName & ": " & Api.BTLib_RegisterDeviceInfo(devs(i)))
        Next
        Dim found As Int32
        ' IntPtr.Zero for both the array and the key asks only for the number of registered
        ' devices, which is written to found.
        Console.WriteLine("SearchDeviceInfo (count only): " & Api.BTLib_SearchDeviceInfo(IntPtr.Zero, found, IntPtr.Zero) & ", " & found)
        ' This uses the same at-least-one sizing as devs. When found is 0, the array has one
        ' unfilled slot and the loop below prints nothing.
        Dim all(Math.Max(found, 1) - 1) As BTST_DEVICEINFO
        For i As Integer = 0 To all.Length - 1
            all(i) = New BTST_DEVICEINFO()
        Next
        Console.WriteLine("SearchDeviceInfo (all): " & Api.BTLib_SearchDeviceInfo(all, found, IntPtr.Zero) & ", " & found)
        For i As Integer = 0 To found - 1
            Console.WriteLine("  " & Describe(all(i)))
        Next
        ' There is one slot, and found is set to 1 before the call. The search by devs(0)'s
        ' address returns the number of matches in found.
        Dim one() As BTST_DEVICEINFO = {New BTST_DEVICEINFO()}
        found = 1
        Console.WriteLine("SearchDeviceInfo """ & devs(0).DeviceAddress & """: " & _
                          Api.BTLib_SearchDeviceInfo(one, found, devs(0).DeviceAddress) & ", " & found)
        ' The record is printed only when a match was written into it.
        If found > 0 Then Console.WriteLine("  " & Describe(one(0)))
        Console.WriteLine("SetDefaultDevice COM5: " & Api.BTLib_SetDefaultDevice(devs(0), "COM5"))
        Dim def As New BTST_DEVICEINFO()
        ' def is a new record, so what Describe prints is what GetDefaultDeviceInfo read for COM5.
        Console.WriteLine("GetDefaultDeviceInfo COM5: " & Api.BTLib_GetDefaultDeviceInfo(def, "COM5") & " " & Describe(def))
        ' After this delete, the final count-only search reports one device fewer than the earlier
        ' one.
        Console.WriteLine("DeleteDeviceInfo " & devs(0).DeviceName & ": " & Api.BTLib_DeleteDeviceInfo(devs(0)))
        found = 0
        Console.WriteLine("SearchDeviceInfo (count only): " & Api.BTLib_SearchDeviceInfo(IntPtr.Zero, found, IntPtr.Zero) & ", " & found)
        Console.WriteLine("DeInitialize: " & Api.BTLib_DeInitialize())
    End Sub

    ''' <summary>
    ''' Only the first ProfileNumber UUIDs are shown, each in hex with no padding. For example, a
    ''' device with ProfileNumber 2 and entries &amp;H1101, &amp;H1126 gives " 0x1101 0x1126".
    ''' </summary>
    Function Describe(ByVal d As BTST_DEVICEINFO) As String
        Dim uuids As String = ""
        For i As Integer = 0 To d.ProfileNumber - 1
            uuids &= " 0x" & Hex(d.ProfileUUID(i))
        Next
        Return d.DeviceName & " (" & d.DeviceAddress & ") classes " & d.MajorDeviceClass & "/" & _
               d.MinorDeviceClass & "/" & d.ServiceClass & " profiles " & d.ProfileNumber & ":" & uuids
    End Function

End Module
