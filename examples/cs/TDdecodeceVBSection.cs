/*
 * Runs the imager decode calls exposed through Wrap.Api once each, in order, and prints every
 * result to the console. It connects and then tries three decodes. It captures an image window to
 * a BMP file and starts an intelligent image transfer. It sets the Code39, indicator and imager
 * settings and reads each back. It round-trips the scan mode through a config file, then
 * disconnects. The files go under one scene directory, and several locals are reused by later
 * calls.
 */
using System;
using System.IO;
using TDdecodeceVB;

static partial class Program
{
    /// <summary>TDdecodeceVB: the TD* calls of IMGdecodece through Wrap.Api.</summary>
    static void TDdecodeceVBSection()
    {
        string dir = ImagerScene("tddecodecevb");
        // One 256-char buffer is reused, first for the revision and then for the error text.
        char[] text = new char[256];

        // connect, revision, an error text
        Console.WriteLine("TDConnect: " + Wrap.Api.TDConnect());
        Wrap.Api.TDGetAPIRevision(text);
        Console.WriteLine("TDGetAPIRevision: " + Str(text));
        // The error code is passed explicitly, so the text describes NOTCONNECTED rather than any
        // earlier call's result.
        Wrap.Api.TDGetErrorMessage(text, (int)Wrap.Result_t.RESULT_ERR_NOTCONNECTED);
        Console.WriteLine("TDGetErrorMessage(NOTCONNECTED): " + Str(text));

        // two barcodes in a row, then nothing in view
        for (int i = 0; i < 3; i++)
        {
            // Each attempt gets a fresh buffer, so text from an earlier decode cannot show up in a
            // later print.
            char[] msg = new char[Wrap.Def.ENGINE_API_RESPONSE_LEN];
            char cid = ' ', aim = ' ', mod = ' ';
            short len = 0;
            int r = Wrap.Api.TDWaitForDecode(300, msg, ref cid, ref aim, ref mod, ref len, IntPtr.Zero);
            // The message parts are printed only when r is 0, which is RESULT_SUCCESS. The AIM
            // identifier is built as "]" plus two chars, so aim 'A' and mod '0' print as "]A0".
            Console.WriteLine("TDWaitForDecode: " + (Wrap.Result_t)r + (r == 0 ? " '" + Str(msg) + "' code ID " + cid + " AIM ]" + aim + mod + " length " + len : ""));
        }

        // an image window, saved as a BMP file
        short cols = 0, rows = 0, bits = 0;
        // cols and rows are overwritten by TDGetLastImageSize further on, so these values are
        // printed before that call.
        Wrap.Api.TDGetImagerInfo(ref cols, ref rows, ref bits);
        byte[] img = new byte[Wrap.Def.MAX_IMAGE_SIZE];
        // size goes in as the buffer's capacity, and whatever the call leaves in it is the byte
        // count handed to TDMakeImageFile.
        int size = img.Length;
        // The window spans 320 by 240, and a skip of 2 halves each side, which gives the 160 by
        // 120 passed to TDMakeImageFile.
        int res = Wrap.Api.TDGetImage(img, ref size, 0, 0, 320, 240, 2, 8, Wrap.FileFormat_t.FF_RAW_GRAY, 255, 1, 0, true, IntPtr.Zero);
        string bmp = Path.Combine(dir, "window.bmp");
        // The path is sent as a char array with an explicit trailing "\0", so the native side gets
        // a terminated string.
        Console.WriteLine("imager " + cols + "x" + rows + "x" + bits + ", TDGetImage (skip 2, flipped): " + (Wrap.Result_t)res + " " + size + " bytes, TDMakeImageFile: "
            + (Wrap.Result_t)Wrap.Api.TDMakeImageFile((bmp + "\0").ToCharArray(), img, size, 160, 120, Wrap.Def.IMG_FORMAT_BMP) + " " + bmp);
        Wrap.IntellImgDesc_t desc = new Wrap.IntellImgDesc_t { OffsetX = 0, OffsetY = 0, width = 32, height = 16, format = Wrap.FileFormat_t.FF_RAW_BINARY };
        int bytes = 0;
        Wrap.Api.TDStartIntellImgXfer(desc);
        Wrap.Api.TDGetLastImageSize(ref cols, ref rows, ref bytes);
        Console.WriteLine("TDStartIntellImgXfer (binary): " + cols + "x" + rows + ", " + bytes + " bytes");

        // a symbology setup, set then read back (flags go as -1/0, come back nonzero-is-true)
        Wrap.Api.TDSetupCode39(true, false, true, false, true, 3, 30);
        // The array has one slot per Symbol value, and only the Code39 slot is set.
        bool[] list = new bool[(int)Wrap.Def.Symbol.NUM_SYMBOLOGIES];
        list[(int)Wrap.Def.Symbol.SYM_CODE39] = true;
        Wrap.Api.TDEnableSymbology(list);
        bool en = false, ssx = false, full = false, app = false, chk = false, xmit = false;
        short min = 0, max = 0;
        Wrap.Api.TDGetSetupCode39(Wrap.SetupType_t.SETUP_TYPE_CURRENT, ref en, ref min, ref max, ref ssx, ref full, ref app, ref chk, ref xmit);
        Console.WriteLine("Code39 current: enabled " + en + " length " + min + "-" + max + " SSXmit " + ssx + " CheckChar " + chk + " XmitCheck " + xmit + " FullAscii " + full + " Append " + app);
        bool[] all = new bool[(int)Wrap.Def.Symbol.NUM_SYMBOLOGIES];
        Wrap.Api.TDGetSetupAll(Wrap.SetupType_t.SETUP_TYPE_CURRENT, all);
        Console.WriteLine("TDGetSetupAll current: Code39 " + all[(int)Wrap.Def.Symbol.SYM_CODE39] + ", Code128 " + all[(int)Wrap.Def.Symbol.SYM_CODE128]);

        // indicators and imager settings, set then read back
        Wrap.Api.TDSetIndicator(Wrap.Def.TD_LED_ERR_OFF, Wrap.Def.TD_BUZZER_ON);
        Wrap.Api.TDSetLEDIntensity(30, 70);
        Wrap.Api.TDSetScanMode((int)Wrap.ScanMode.SCAN_MODE_WAREHOUSE);
        Wrap.Api.TDSetPrintWeight(4);
        // The rectangle is 80 by 80 pixels: 360 minus 280, and 280 minus 200.
        Wrap.RECT win = new Wrap.RECT { left = 280, top = 200, right = 360, bottom = 280 };
        Wrap.Api.TDSetDecodeCenteringWindow(true, ref win);
        short led = 0, buz = 0, aimLed = 0, illLed = 0, pw = 0;
        int scan = 0;
        bool cen = false;
        Wrap.RECT w2 = new Wrap.RECT();
        Wrap.Api.TDGetIndicator(ref led, ref buz);
        Wrap.Api.TDGetLEDIntensity(ref aimLed, ref illLed);
        Wrap.Api.TDGetScanMode(ref scan);
        Wrap.Api.TDGetPrintWeight(Wrap.SetupType_t.SETUP_TYPE_CURRENT, ref pw);
        Wrap.Api.TDGetDecodeCenteringWindow(Wrap.SetupType_t.SETUP_TYPE_CURRENT, ref cen, ref w2);
        Console.WriteLine("indicator LED " + led + " buzzer " + buz + ", LED intensity " + aimLed + "/" + illLed + ", scan mode " + (Wrap.ScanMode)scan + ", print weight " + pw
            + ", centering " + cen + " (" + w2.left + "," + w2.top + ")-(" + w2.right + "," + w2.bottom + ")");

        // config save, change, load
        string cfg = Path.Combine(dir, "td.cfg");
        // Saving before switching to outdoor mode lets the mode printed after the load be compared
        // with the warehouse mode saved here.
        Console.Write("TDSaveConfigFile: " + (Wrap.Result_t)Wrap.Api.TDSaveConfigFile(cfg));
        Wrap.Api.TDSetScanMode((int)Wrap.ScanMode.SCAN_MODE_OUTDOOR);
        Wrap.Api.TDGetScanMode(ref scan);
        Console.Write(", scan mode changed to " + (Wrap.ScanMode)scan + ", TDLoadConfigFile: " + (Wrap.Result_t)Wrap.Api.TDLoadConfigFile(cfg));
        Wrap.Api.TDGetScanMode(ref scan);
        Console.WriteLine(", scan mode " + (Wrap.ScanMode)scan);

        // Operands are evaluated left to right, so TDGetScanMode runs after TDDisconnect and shows
        // the result a call returns without a connection.
        Console.WriteLine("TDDisconnect: " + Wrap.Api.TDDisconnect() + ", then TDGetScanMode: " + (Wrap.Result_t)Wrap.Api.TDGetScanMode(ref scan));
    }
}
