using System;
using System.IO;
using System.Text;
using ObrLibVB;

static partial class Program
{
    /// <summary>ObrLibVB: scanner settings, a symbology option, the whole table, config file, one read.</summary>
    static void ObrLibSection()
    {
        byte b = 0;
        int i = 0;
        Api.OBRSetBuzzer(1);
        Api.OBRGetBuzzer(ref b);
        Console.WriteLine("buzzer: " + b);
        Api.OBRSetVibrator(0);
        Api.OBRGetVibrator(ref i);
        Console.WriteLine("vibrator: " + i);
        Api.OBRSetScanningTimeout(50);
        Api.OBRGetScanningTimeout(ref i);
        Console.WriteLine("scanning timeout: " + i);

        bool en = false;
        byte mn = 0, mx = 0, of = 0, cd = 0, cc = 0;
        Api.OBRSetCode39Option(1, 2, 30, 0, 1, 0);
        Api.OBRGetCode39Option(ref en, ref mn, ref mx, ref of, ref cd, ref cc);
        Console.WriteLine("Code39: enable " + en + ", min " + mn + ", max " + mx + ", check digit " + cd);

        M_TBL t = new M_TBL();
        Api.OBRGetAllOptions(t);
        t.dwSwing = 3;
        Api.OBRSetAllOptions(t);
        Api.OBRGetSwing(ref i);
        Console.WriteLine("table: Cd39 " + BitConverter.ToString(t.Cd39) + ", buzzer " + t.Buzc + "; swing set through the table: " + i);

        Environment.SetEnvironmentVariable("DEVICE_OBR_CONFIG", Path.Combine(Path.GetTempPath(), "example-obr.bin"));
        Console.WriteLine("save config: " + Api.OBRSaveConfigFile());
        Api.OBRSetDefaultSymbology();
        Api.OBRGetCode39Option(ref en, ref mn, ref mx, ref of, ref cd, ref cc);
        Console.WriteLine("after default symbology, Code39: enable " + en + ", max " + mx);
        Console.WriteLine("load config: " + Api.OBRLoadConfigFile());
        Api.OBRGetCode39Option(ref en, ref mn, ref mx, ref of, ref cd, ref cc);
        Console.WriteLine("after load, Code39: enable " + en + ", max " + mx);

        string barcodes = Path.Combine(Path.GetTempPath(), "example-barcodes.txt");
        File.WriteAllText(barcodes, "2,A1234B\n1,CODE39-7\n");
        Environment.SetEnvironmentVariable("DEVICE_BARCODES", barcodes);
        Api.OBROpen(IntPtr.Zero, 0);
        byte num = 0;
        Api.OBRGetStat(ref i, ref num);
        Console.WriteLine("buffered: " + num + " barcode(s), " + i + " bytes");
        Api.OBRGetLastEventStatus(ref i);
        Console.WriteLine("last event status: " + i);
        byte[] data = new byte[256];
        byte len = 0;
        Api.OBRGets(data, ref i, ref len);
        Console.WriteLine("read: " + Encoding.ASCII.GetString(data, 0, len) + ", code type " + i + ", length " + len);
        Api.OBRStartScanning(0);
        Api.OBRGets(data, ref i, ref len);
        Api.OBRStopScanning();
        Console.WriteLine("next read: " + Encoding.ASCII.GetString(data, 0, len) + ", code type " + i);
        Api.OBRClose();
    }
}
