using System;
using System.IO;
using BTApi = CalibCs.BTLibCs.Api;
using BTDef = CalibCs.BTLibCs.Def;
using DeviceInfo = CalibCs.BTLibCs.BTST_DEVICEINFO;
using LocalInfo = CalibCs.BTLibCs.BTST_LOCALINFO;

static partial class Program
{
    /// <summary>BTLibCs on the stand-in BTLib: local record, inquiry, services, port, pairing,
    /// registered devices. Devices in range: DEVICE_BT_DEVICES; unset, two made up here.</summary>
    static void BTLibCsSection()
    {
        // BTLibCs's device record holds 16 UUIDs.
        Environment.SetEnvironmentVariable("DEVICE_BT_UUIDS", BTDef.MAX_UUID_NUMBER.ToString());
        if (string.IsNullOrEmpty(Environment.GetEnvironmentVariable("DEVICE_BT_DEVICES")))
        {
            string devices = Path.Combine(Path.GetTempPath(), "BTLibCsSection-devices.txt");
            File.WriteAllText(devices, "Printer 3500T,00:11:22:33:44:55,6,0x20,0x40,0x1101,0x1126\nOffice PC,66:77:88:99:AA:BB,1,1,0x100\n");
            Environment.SetEnvironmentVariable("DEVICE_BT_DEVICES", devices);
        }
        Console.WriteLine("Initialize: {0}", BTApi.BTLib_Initialize());

        var local = new LocalInfo();
        "DT-X5 terminal".CopyTo(0, local.LocalName, 0, 14);
        "00:0A:0B:0C:0D:0E".CopyTo(0, local.LocalAddress, 0, 17);
        local.LocalDeviceMode = BTDef.BTMODE_BOTH_ENABLED;
        local.LocalMajorClass = BTDef.BTCOD_MAJOR_COMPUTER;
        local.LocalMinorClass = BTDef.BTCOD_COMPUTER_HANDHELD;
        local.LocalServiceClass = BTDef.BTCOD_OBJECT_TRANSFER;
        local.Encryption = true;
        Console.WriteLine("SetLocalInfo: {0}", BTApi.BTLib_SetLocalInfo(local));
        var back = new LocalInfo();
        Console.WriteLine("GetLocalInfo: {0} {1} ({2}) mode {3} classes {4}/{5}/{6} authentication {7} encryption {8}",
            BTApi.BTLib_GetLocalInfo(back), BTText(back.LocalName), BTText(back.LocalAddress), back.LocalDeviceMode,
            back.LocalMajorClass, back.LocalMinorClass, back.LocalServiceClass, back.Authentication, back.Encryption);
        Console.WriteLine("RegisterLocalInfo: {0}", BTApi.BTLib_RegisterLocalInfo());

        uint count = 0;
        Console.WriteLine("Inquiry: {0}, devices in range: {1}", BTApi.BTLib_Inquiry(ref count, 2000), count);
        var devs = new DeviceInfo[Math.Max(count, 1)];
        for (int i = 0; i < devs.Length; i++) devs[i] = new DeviceInfo();
        Console.WriteLine("GetDeviceInfo: {0}", BTApi.BTLib_GetDeviceInfo(devs, count));
        for (int i = 0; i < count; i++) Console.WriteLine("  " + BTDescribe(devs[i]));
        if (count > 0)
        {
            Console.WriteLine("GetServiceInfo: {0} {1}", BTApi.BTLib_GetServiceInfo(devs[0]), BTDescribe(devs[0]));
            Console.WriteLine("SelectDevice {0}: {1}", BTDef.BTPORT_SERIAL, BTApi.BTLib_SelectDevice(devs[0], BTDef.BTPORT_SERIAL));
            Console.WriteLine("SetPassKey: {0}", BTApi.BTLib_SetPassKey("1234"));
            Console.WriteLine("TrustDevice {0}: {1}", BTDef.BTPORT_SERIAL, BTApi.BTLib_TrustDevice(devs[0], BTDef.BTPORT_SERIAL));
            uint wake = 0;
            Console.WriteLine("SetWakeOnStatus: {0}", BTApi.BTLib_SetWakeOnStatus(BTDef.BTWAKEON_ENABLE));
            Console.WriteLine("GetWakeOnStatus: {0}, status {1}", BTApi.BTLib_GetWakeOnStatus(ref wake), wake);

            for (int i = 0; i < count; i++)
                Console.WriteLine("RegisterDeviceInfo {0}: {1}", BTText(devs[i].DeviceName), BTApi.BTLib_RegisterDeviceInfo(devs[i]));
            uint found = 0;
            Console.WriteLine("SearchDeviceInfo (count only): {0}, {1}", BTApi.BTLib_SearchDeviceInfo(IntPtr.Zero, ref found, IntPtr.Zero), found);
            var all = new DeviceInfo[Math.Max(found, 1)];
            for (int i = 0; i < all.Length; i++) all[i] = new DeviceInfo();
            Console.WriteLine("SearchDeviceInfo (all): {0}, {1}", BTApi.BTLib_SearchDeviceInfo(all, ref found, IntPtr.Zero), found);
            for (int i = 0; i < found; i++) Console.WriteLine("  " + BTDescribe(all[i]));
            var one = new[] { new DeviceInfo() };
            found = 1;
            string key = BTText(devs[0].DeviceAddress);
            Console.WriteLine("SearchDeviceInfo \"{0}\": {1}, {2} {3}", key, BTApi.BTLib_SearchDeviceInfo(one, ref found, key), found, BTDescribe(one[0]));
            Console.WriteLine("SetDefaultDevice: {0}", BTApi.BTLib_SetDefaultDevice(devs[0], BTDef.BTPORT_SERIAL));
            var def = new DeviceInfo();
            Console.WriteLine("GetDefaultDeviceInfo: {0} {1}", BTApi.BTLib_GetDefaultDeviceInfo(def, BTDef.BTPORT_SERIAL), BTDescribe(def));
            Console.WriteLine("DeleteDeviceInfo {0}: {1}", BTText(devs[0].DeviceName), BTApi.BTLib_DeleteDeviceInfo(devs[0]));
            found = 0;
            Console.WriteLine("SearchDeviceInfo (count only): {0}, {1}", BTApi.BTLib_SearchDeviceInfo(IntPtr.Zero, ref found, IntPtr.Zero), found);
        }
        Console.WriteLine("DeInitialize: {0}", BTApi.BTLib_DeInitialize());
    }

    static string BTText(char[] field)
    {
        return new string(field).TrimEnd('\0');
    }

    static string BTDescribe(DeviceInfo d)
    {
        string uuids = "";
        for (int i = 0; i < d.ProfileNumber; i++) uuids += " 0x" + d.ProfileUUID[i].ToString("X");
        return string.Format("{0} ({1}) classes {2}/{3}/{4} profiles {5}:{6}", BTText(d.DeviceName), BTText(d.DeviceAddress),
            d.MajorDeviceClass, d.MinorDeviceClass, d.ServiceClass, d.ProfileNumber, uuids);
    }
}
