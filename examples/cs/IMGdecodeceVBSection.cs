using System;
using System.IO;
using System.Text;
using System.Threading;
using IMGdecodeceVB;

static partial class Program
{
    /// <summary>IMGdecodeceVB: the IMG* calls of IMGdecodece through Wrap.Api.</summary>
    static void IMGdecodeceVBSection()
    {
        string dir = ImagerScene("imgdecodecevb");

        // init and connect (IMGdecodeceVB has no revision or error-text call)
        Console.WriteLine("IMGConnect before IMGInit: " + Wrap.Api.IMGConnect() + " (IMG_ERR_NOTINITIALIZED " + Wrap.Def.IMG_ERR_NOTINITIALIZED + ")");
        Console.WriteLine("IMGInit: " + Wrap.Api.IMGInit() + ", IMGConnect: " + Wrap.Api.IMGConnect());

        // two barcodes in a row (text, then raw bytes), then nothing in view
        char[] msg = new char[Wrap.Def.MAX_MESSAGE_LENGTH];
        char cid = ' ', aim = ' ', mod = ' ';
        int len = 0;
        int r = Wrap.Api.IMGWaitForDecode(300, msg, ref cid, ref aim, ref mod, ref len, IntPtr.Zero);
        Console.WriteLine("IMGWaitForDecode: " + r + " '" + Str(msg) + "' code ID " + cid + " AIM ]" + aim + mod + " length " + len);
        byte[] raw = new byte[Wrap.Def.MAX_MESSAGE_LENGTH];
        r = Wrap.Api.IMGWaitForDecodeRaw(300, raw, ref cid, ref aim, ref mod, ref len, IntPtr.Zero);
        Console.WriteLine("IMGWaitForDecodeRaw: " + r + " '" + Encoding.ASCII.GetString(raw, 0, len) + "' code ID " + cid + " AIM ]" + aim + mod + " length " + len);
        Console.WriteLine("IMGWaitForDecode, nothing in view: " + Wrap.Api.IMGWaitForDecode(200, msg, ref cid, ref aim, ref mod, ref len, IntPtr.Zero)
            + " (IMG_ERR_NODECODE " + Wrap.Def.IMG_ERR_NODECODE + ")");
        int stopped = -1;
        Thread wait = new Thread(() => stopped = Wrap.Api.IMGWaitForDecode(0, new char[Wrap.Def.MAX_MESSAGE_LENGTH], ref cid, ref aim, ref mod, ref len, IntPtr.Zero));
        wait.Start();
        Thread.Sleep(200);
        Wrap.Api.IMGStopDecode();
        wait.Join(5000);
        Console.WriteLine("IMGWaitForDecode with no time-out, ended by IMGStopDecode: " + stopped);

        // an image window, saved by this program as a PGM file; a signature region
        byte[] img = new byte[640 * 480];
        int size = img.Length;
        r = Wrap.Api.IMGGetImage(img, ref size, 40, 80, 400, 280, 1, (int)Wrap.Def.ImageFormat.IMAGE_256MONO, 255);
        string pgm = Path.Combine(dir, "window.pgm");
        using (FileStream f = File.Create(pgm))
        {
            byte[] head = Encoding.ASCII.GetBytes("P5 320 240 255\n");
            f.Write(head, 0, head.Length);
            f.Write(img, 0, size);
        }
        Console.WriteLine("IMGGetImage: " + r + " " + size + " bytes, saved " + pgm);
        byte[] frame = new byte[img.Length];
        int fsize = frame.Length;
        Wrap.Api.IMGStartStream(80, 40, 400, 280, 1, (int)Wrap.Def.ImageFormat.IMAGE_256MONO);
        r = Wrap.Api.IMGGetStreamData(frame, ref fsize);
        Wrap.Api.IMGStopStream();
        Console.WriteLine("IMGGetStreamData: " + r + " " + fsize + " bytes, same as the IMGGetImage window: " + (fsize == size && frame[4321] == img[4321]));
        r = Wrap.Api.IMGCaptureSign(img, 0, 100, 50, 16, 8, 0, (int)Wrap.Def.FileFormat_t.FF_RAW_BINARY);
        Console.WriteLine("IMGCaptureSign 16x8 binary: " + r + ", first row " + img[0].ToString("X2") + img[1].ToString("X2"));

        // a symbology setup, set then read back (bools in, nonzero-is-true out)
        Wrap.Api.IMGSetCode39(true, 4, 20, false, true, false, true, false);
        bool en = false, ssx = true, chk = false, xmit = true, full = false, app = true;
        int min = 0, max = 0;
        Wrap.Api.IMGGetCode39(ref en, ref min, ref max, ref ssx, ref chk, ref xmit, ref full, ref app);
        Console.WriteLine("Code39: enabled " + en + " length " + min + "-" + max + " SSXmit " + ssx + " CheckChar " + chk + " XmitCheck " + xmit + " FullAscii " + full + " Append " + app);

        // indicators and imager settings, set then read back
        Wrap.Api.IMGSetLED(Wrap.Def.IMG_LEDON);
        Wrap.Api.IMGSetBuzzer(Wrap.Def.IMG_BUZON);
        Wrap.Api.IMGSetVibrator(Wrap.Def.IMG_VIBON);
        Wrap.Api.IMGSetAimer(1);
        Wrap.Api.IMGSetIllumination(2);
        Wrap.Api.IMGSetScanMode((int)Wrap.Def.ScanMode.IMG_SCAN_MODE_INDOOR);
        Wrap.Api.IMGSetImagerAPO(5000);
        Wrap.Api.IMGSetDeliberation(150);
        Wrap.Api.IMGSetPrintWeight(6);
        Wrap.Api.IMGSetDecodeMode(Wrap.Def.IMG_DECODEMODE_MULTISTEP, 2, ',');
        int led = 0, buz = 0, vib = 0, aimer = 0, ill = 0, scan = 0, apo = 0, delib = 0, pw = 0, mode = 0, num = 0;
        char sep = ' ';
        Wrap.Api.IMGGetLED(ref led); Wrap.Api.IMGGetBuzzer(ref buz); Wrap.Api.IMGGetVibrator(ref vib);
        Wrap.Api.IMGGetAimer(ref aimer); Wrap.Api.IMGGetIllumination(ref ill); Wrap.Api.IMGGetScanMode(ref scan);
        Wrap.Api.IMGGetImagerAPO(ref apo); Wrap.Api.IMGGetDeliberation(ref delib); Wrap.Api.IMGGetPrintWeight(ref pw);
        Wrap.Api.IMGGetDecodeMode(ref mode, ref num, ref sep);
        Console.WriteLine("LED " + led + " buzzer " + buz + " vibrator " + vib + ", aimer " + aimer + " illumination " + ill + ", scan mode " + (Wrap.Def.ScanMode)scan
            + ", APO " + apo + " ms, deliberation " + delib + " ms, print weight " + pw + ", decode mode " + mode + " x" + num + " separator '" + sep + "'");

        // config save, change, load
        string cfg = Path.Combine(dir, "img.cfg");
        Console.Write("IMGSaveConfigFile: " + Wrap.Api.IMGSaveConfigFile(cfg));
        Wrap.Api.IMGSetDeliberation(800);
        Wrap.Api.IMGGetDeliberation(ref delib);
        Console.Write(", deliberation changed to " + delib + ", IMGLoadConfigFile: " + Wrap.Api.IMGLoadConfigFile(cfg));
        Wrap.Api.IMGGetDeliberation(ref delib);
        Console.WriteLine(", deliberation " + delib);

        Console.WriteLine("IMGDisconnect: " + Wrap.Api.IMGDisconnect() + ", then IMGGetLED: " + Wrap.Api.IMGGetLED(ref led)
            + " (IMG_ERR_NOTCONNECTED " + Wrap.Def.IMG_ERR_NOTCONNECTED + "), IMGDeinit: " + Wrap.Api.IMGDeinit());
    }
}
