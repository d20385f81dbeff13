using System;
using System.IO;
using CalibCs;

static partial class Program
{
    /// <summary>TDdecodeCe: the TD* imports of IMGdecodece called directly.</summary>
    static void TDdecodeCeSection()
    {
        string dir = ImagerScene("tddecodece");
        char[] text = new char[256];

        // connect, revision, an error text
        Console.WriteLine("TDConnect: " + TDdecodeCe.TDConnect());
        TDdecodeCe.TDGetAPIRevision(text);
        Console.WriteLine("TDGetAPIRevision: " + Str(text));
        TDdecodeCe.TDGetErrorMessage(text, (int)Result_t.RESULT_ERR_NODECODE);
        Console.WriteLine("TDGetErrorMessage(NODECODE): " + Str(text));

        // two barcodes in a row, then nothing in view
        for (int i = 0; i < 3; i++)
        {
            char[] msg = new char[4096];
            char cid = ' ', aim = ' ', mod = ' ';
            ushort len = 0;
            int r = TDdecodeCe.TDWaitForDecode(300, msg, ref cid, ref aim, ref mod, ref len, IntPtr.Zero);
            Console.WriteLine("TDWaitForDecode: " + (Result_t)r + (r == 0 ? " '" + Str(msg) + "' code ID " + cid + " AIM ]" + aim + mod + " length " + len : ""));
        }
        char[] last = new char[4096], c = new char[1], a = new char[1], m = new char[1];
        ushort n = 0;
        uint ms = 0;
        TDdecodeCe.TDGetMessage(last, c, a, m, ref n);
        TDdecodeCe.TDGetDecodeTime(ref ms);
        Console.WriteLine("TDGetMessage: '" + Str(last) + "' " + c[0] + " ]" + a[0] + m[0] + " length " + n + ", decode time " + ms + " ms");

        // an image window, saved as a BMP file
        ushort cols = 0, rows = 0, bits = 0;
        TDdecodeCe.TDGetImagerInfo(ref cols, ref rows, ref bits);
        byte[] img = new byte[cols * rows];
        uint size = (uint)img.Length;
        int res = TDdecodeCe.TDGetImage(img, ref size, 100, 200, 440, 300, 1, 8, FileFormat_t.FF_RAW_GRAY, 255, 1, 0, false, IntPtr.Zero);
        byte[] img2 = (byte[])img.Clone();
        string bmp = Path.Combine(dir, "window.bmp");
        Console.WriteLine("imager " + cols + "x" + rows + "x" + bits + ", TDGetImage: " + (Result_t)res + " " + size + " bytes, TDMakeImageFile: "
            + (Result_t)TDdecodeCe.TDMakeImageFile(bmp, img, size, 240, 200, 0) + " " + bmp);
        IntellImgDesc_t desc = new IntellImgDesc_t { OffsetX = 10, OffsetY = 20, width = 64, height = 32, format = FileFormat_t.FF_RAW_GRAY };
        uint bytes = 0, got = 0, total = 0;
        TDdecodeCe.TDStartIntellImgXfer(ref desc);
        TDdecodeCe.TDGetLastImageSize(ref cols, ref rows, ref bytes);
        while (TDdecodeCe.TDGetImageData(1000, img, ref got) == 0 && got > 0) total += got;
        Console.WriteLine("TDStartIntellImgXfer: " + cols + "x" + rows + ", " + bytes + " bytes, read back in pieces " + total);
        RECT sr = new RECT { left = 200, top = 100, right = 440, bottom = 300 };
        byte[] frame = new byte[img.Length];
        uint fsize = (uint)frame.Length;
        TDdecodeCe.TDImageStreamInit(1, ref sr, 0);
        TDdecodeCe.TDImageStreamStart();
        int fr = TDdecodeCe.TDImageStreamRead(frame, ref fsize);
        TDdecodeCe.TDImageStreamStop();
        Console.WriteLine("TDImageStreamRead: " + (Result_t)fr + " " + fsize + " bytes, same as the TDGetImage window: " + (fsize == size && frame[1234] == img2[1234]));
        ImagerSetup_t acq = new ImagerSetup_t();
        Console.Write("TDAcquireImage: " + (Result_t)TDdecodeCe.TDAcquireImage(ref acq));
        TDdecodeCe.TDGetLastImageSize(ref cols, ref rows, ref bytes);
        Console.WriteLine(", last image " + cols + "x" + rows + " " + bytes + " bytes");

        // a symbology setup, set then read back, current and default
        TDdecodeCe.TDSetupCode39(true, false, true, false, true, 2, 40);
        int[] list = new int[(int)Sym_t.NUM_SYMBOLOGIES];
        list[(int)Sym_t.SYM_CODE39] = 1;
        TDdecodeCe.TDEnableSymbology(list);
        foreach (SetupType_t t in new[] { SetupType_t.SETUP_TYPE_CURRENT, SetupType_t.SETUP_TYPE_DEFAULT })
        {
            int en = 0, ssx = 0, full = 0, app = 0, chk = 0, xmit = 0;
            ushort min = 0, max = 0;
            TDdecodeCe.TDGetSetupCode39(t, ref en, ref min, ref max, ref ssx, ref full, ref app, ref chk, ref xmit);
            Console.WriteLine("Code39 " + t + ": enabled " + en + " length " + min + "-" + max + " SSXmit " + ssx + " CheckChar " + chk + " XmitCheck " + xmit + " FullAscii " + full + " Append " + app);
        }

        // indicators and imager settings, set then read back
        TDdecodeCe.TDSetIndicator(1, 0);
        TDdecodeCe.TDSetLEDIntensity(40, 90);
        TDdecodeCe.TDSetScanMode(3);
        TDdecodeCe.TDSetPrintWeight(5);
        RECT win = new RECT { left = 300, top = 220, right = 340, bottom = 260 };
        TDdecodeCe.TDSetDecodeCenteringWindow(true, ref win);
        ExposureSettings_t exp = new ExposureSettings_t { Exposure = 120, Gain = 2, TargetWhite = 125, TargetWhiteWindow = 10, NumUpdates = 3 };
        TDdecodeCe.TDSetExposureSettings(ref exp);
        ushort led = 0, buz = 0, aimLed = 0, illLed = 0, pw = 0;
        int scan = 0, cen = 0;
        RECT w2 = new RECT();
        ImagerSetup_t setup = new ImagerSetup_t();
        TDdecodeCe.TDGetIndicator(ref led, ref buz);
        TDdecodeCe.TDGetLEDIntensity(ref aimLed, ref illLed);
        TDdecodeCe.TDGetScanMode(ref scan);
        TDdecodeCe.TDGetPrintWeight(SetupType_t.SETUP_TYPE_CURRENT, ref pw);
        TDdecodeCe.TDGetDecodeCenteringWindow(SetupType_t.SETUP_TYPE_CURRENT, ref cen, ref w2);
        TDdecodeCe.TDGetSetupImager(SetupType_t.SETUP_TYPE_CURRENT, ref setup);
        Console.WriteLine("indicator LED " + led + " buzzer " + buz + ", LED intensity " + aimLed + "/" + illLed + ", scan mode " + scan + ", print weight " + pw
            + ", centering " + cen + " (" + w2.left + "," + w2.top + ")-(" + w2.right + "," + w2.bottom + "), imager exposure " + setup.Exposure + " gain " + setup.Gain);

        // config save, change, load
        string cfg = Path.Combine(dir, "td.cfg");
        Console.Write("TDSaveConfigFile: " + (Result_t)TDdecodeCe.TDSaveConfigFile(cfg));
        TDdecodeCe.TDSetPrintWeight(9);
        TDdecodeCe.TDGetPrintWeight(SetupType_t.SETUP_TYPE_CURRENT, ref pw);
        Console.Write(", print weight changed to " + pw + ", TDLoadConfigFile: " + (Result_t)TDdecodeCe.TDLoadConfigFile(cfg));
        TDdecodeCe.TDGetPrintWeight(SetupType_t.SETUP_TYPE_CURRENT, ref pw);
        Console.WriteLine(", print weight " + pw);

        Console.WriteLine("TDDisconnect: " + TDdecodeCe.TDDisconnect() + ", then TDGetScanMode: " + (Result_t)TDdecodeCe.TDGetScanMode(ref scan));
    }

    /// <summary>Text of a char buffer up to its terminating zero.</summary>
    static string Str(char[] buffer)
    {
        int end = Array.IndexOf(buffer, '\0');
        return new string(buffer, 0, end < 0 ? buffer.Length : end);
    }

    /// <summary>
    /// Puts two barcodes and a picture in front of the imager (DEVICE_IMG_BARCODES,
    /// DEVICE_IMG_PICTURE, DEVICE_IMG_SIZE) in a folder of its own, and returns the folder.
    /// </summary>
    static string ImagerScene(string name)
    {
        string dir = Path.Combine(Path.GetTempPath(), name + "-example");
        Directory.CreateDirectory(dir);
        File.WriteAllText(Path.Combine(dir, "barcodes.txt"), "j C 0 ABC-123\nd E 0 4901234567894\n");
        byte[] pic = new byte[640 * 480];
        for (int i = 0; i < pic.Length; i++)
            pic[i] = (byte)(i % 640 / 3 ^ (i / 640 / 40 % 2 == 0 ? 0 : 255));
        File.WriteAllBytes(Path.Combine(dir, "picture.raw"), pic);
        Environment.SetEnvironmentVariable("DEVICE_IMG_BARCODES", Path.Combine(dir, "barcodes.txt"));
        Environment.SetEnvironmentVariable("DEVICE_IMG_PICTURE", Path.Combine(dir, "picture.raw"));
        Environment.SetEnvironmentVariable("DEVICE_IMG_SIZE", "640x480");
        return dir;
    }
}
