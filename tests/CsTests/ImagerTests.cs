/*
 * Exercises three APIs that drive one process-wide imaging device: the direct imports aliased
 * `Ce`, the `Td` wrapper and the `Img` wrapper. The device finds its input through three
 * environment variables: a text file of barcodes, a raw 8-bit picture and that picture's size. The
 * constructor writes both files into a private temp directory, sets the variables, connects TD,
 * then initializes and connects IMG. `Dispose` undoes those steps and deletes the directory. Most
 * tests set values through one API and read them back through the same or another API, so a value
 * set by one wrapper and read by another shows that the state is shared.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Threading;
using CalibCs;
using Xunit;
using Ce = CalibCs.TDdecodeCe;
using Img = IMGdecodeceVB.Wrap;
using Td = TDdecodeceVB.Wrap;

/// <summary>
/// TDdecodeCe, TDdecodeceVB and IMGdecodeceVB on the stand-in IMGdecodece (one
/// state for the process). Each test puts two barcodes and a 16x12 picture (pixel value = its
/// index) in view and connects all three; TDdecodeCe's direct imports read what a wrapper sent.
/// </summary>
public class ImagerTests : IDisposable
{
    /// <summary>
    /// Shorthand for asking a getter for the current settings rather than the defaults.
    /// </summary>
    const SetupType_t CUR = SetupType_t.SETUP_TYPE_CURRENT;
    /// <summary>
    /// A GUID suffix gives each test instance its own directory, so the config, BMP and fixture
    /// files of different tests cannot collide.
    /// </summary>
    readonly string dir = Path.Combine(Path.GetTempPath(), "imager-tests-" + Guid.NewGuid().ToString("N"));

    public ImagerTests()
    {
        Directory.CreateDirectory(dir);
        // Each line holds three one-character fields and then the message; the decode tests expect
        // the fields back as the three id chars and the rest, embedded space included, as the
        // message (FIRST 1, length 7). With two lines, exactly two decodes succeed before
        // NODECODE.
        File.WriteAllText(Path.Combine(dir, "codes"), "j C 0 FIRST 1\nd E 3 4901234567894\n");
        // 16x12 = 192 bytes where byte i equals i, so pixel (x, y) holds y*16 + x; the largest
        // value, 191, still fits in a byte.
        File.WriteAllBytes(Path.Combine(dir, "pic"), Enumerable.Range(0, 16 * 12).Select(i => (byte)i).ToArray());
        Environment.SetEnvironmentVariable("DEVICE_IMG_BARCODES", Path.Combine(dir, "codes"));
        Environment.SetEnvironmentVariable("DEVICE_IMG_PICTURE", Path.Combine(dir, "pic"));
        Environment.SetEnvironmentVariable("DEVICE_IMG_SIZE", "16x12");
        Ce.TDConnect();
        // IMG has two levels: it must be initialized before it is connected, or connect returns
        // IMG_ERR_NOTINITIALIZED.
        Img.Api.IMGInit();
        Img.Api.IMGConnect();
    }

    public void Dispose()
    {
        Ce.TDDisconnect();
        Img.Api.IMGDeinit();
        // The recursive delete also removes the config and BMP files the tests write into the
        // directory.
        Directory.Delete(dir, true);
    }

    /// <summary>
    /// Turns a NUL-terminated buffer into a string by stopping at the first '\0'; if the buffer has
    /// no NUL, the whole buffer is used.
    /// </summary>
    static string Str(char[] buffer) { return new string(buffer.TakeWhile(c => c != '\0').ToArray()); }
    /// <summary>
    /// The expected byte at column x, row y of the fixture picture, e.g. Pixel(4, 4) = 4*16 + 4 =
    /// 68.
    /// </summary>
    static byte Pixel(int x, int y) { return (byte)(y * 16 + x); }

    [Fact]
    public void TDdecodeCe_RevisionAndErrorText_NotConnectedAfterDisconnect()
    {
        char[] rev = new char[256], err = new char[256];
        Assert.Equal(0, Ce.TDGetAPIRevision(rev));
        Assert.Equal(0, Ce.TDGetErrorMessage(err, (int)Result_t.RESULT_ERR_NODECODE));
        Assert.NotEqual("", Str(rev));
        Assert.NotEqual("", Str(err));
        ushort n = 0;
        // Disconnecting makes any call that needs a connection return NOTCONNECTED; reconnecting
        // leaves the device connected again for `Dispose`.
        Assert.Equal(0, Ce.TDDisconnect());
        Assert.Equal((int)Result_t.RESULT_ERR_NOTCONNECTED, Ce.TDGetMaxMessageChars(ref n));
        Assert.Equal(0, Ce.TDConnect());
        Assert.Equal(0, Ce.TDGetMaxMessageChars(ref n));
    }

    [Fact]
    public void TDdecodeceVB_RevisionAndErrorText_NotConnectedAfterDisconnect()
    {
        char[] rev = new char[256], err = new char[256];
        Assert.Equal(0, Td.Api.TDGetAPIRevision(rev));
        // The wrapper has its own Result_t, so its codes are compared through that enum and not
        // through the Ce one.
        Assert.Equal(0, Td.Api.TDGetErrorMessage(err, (int)Td.Result_t.RESULT_ERR_NOTCONNECTED));
        Assert.NotEqual("", Str(rev));
        Assert.NotEqual("", Str(err));
        int mode = 0;
        Assert.Equal(0, Td.Api.TDDisconnect());
        Assert.Equal((int)Td.Result_t.RESULT_ERR_NOTCONNECTED, Td.Api.TDGetScanMode(ref mode));
        Assert.Equal(0, Td.Api.TDConnect());
        Assert.Equal(0, Td.Api.TDGetScanMode(ref mode));
    }

    [Fact]
    public void IMGdecodeceVB_InitAndConnect_NotConnectedAfterDisconnect()
    {
        int led = 0;
        // A disconnect keeps IMG initialized, so only the connection error is reported at this
        // point.
        Assert.Equal(0, Img.Api.IMGDisconnect());
        Assert.Equal(Img.Def.IMG_ERR_NOTCONNECTED, Img.Api.IMGGetLED(ref led));
        Assert.Equal(0, Img.Api.IMGDeinit());
        // After deinit, connecting fails until IMGInit runs again; the last two calls restore the
        // state `Dispose` expects.
        Assert.Equal(Img.Def.IMG_ERR_NOTINITIALIZED, Img.Api.IMGConnect());
        Assert.Equal(0, Img.Api.IMGInit());
        Assert.Equal(0, Img.Api.IMGConnect());
        Assert.Equal(0, Img.Api.IMGGetLED(ref led));
    }

    [Fact]
    public void TDdecodeCe_TwoBarcodesInARow_ThenNoDecode()
    {
        char[] msg = new char[4096];
        char c = ' ', a = ' ', m = ' ';
        ushort len = 0;
        // Each successful wait takes the next barcode from the file; len counts characters without
        // the terminating NUL.
        Assert.Equal(0, Ce.TDWaitForDecode(500, msg, ref c, ref a, ref m, ref len, IntPtr.Zero));
        Assert.Equal(("FIRST 1", 'j', 'C', '0', 7), (Str(msg), c, a, m, (int)len));
        Assert.Equal(0, Ce.TDWaitForDecode(500, msg, ref c, ref a, ref m, ref len, IntPtr.Zero));
        Assert.Equal(("4901234567894", 'd', 'E', '3', 13), (Str(msg), c, a, m, (int)len));
        // Both barcodes are used up, so a shorter wait now ends with NODECODE.
        Assert.Equal((int)Result_t.RESULT_ERR_NODECODE, Ce.TDWaitForDecode(100, msg, ref c, ref a, ref m, ref len, IntPtr.Zero));
        char[] last = new char[4096], lc = new char[1], la = new char[1], lm = new char[1];
        // The last good decode stays readable after the failed wait; the three id chars come back
        // in one-element arrays.
        Assert.Equal(0, Ce.TDGetMessage(last, lc, la, lm, ref len));
        Assert.Equal(("4901234567894", 'd', 'E', '3', 13), (Str(last), lc[0], la[0], lm[0], (int)len));
    }

    [Fact]
    public void TDdecodeceVB_TwoBarcodesInARow_ThenNoDecode()
    {
        char[] msg = new char[Td.Def.ENGINE_API_RESPONSE_LEN];
        char c = ' ', a = ' ', m = ' ';
        // This wrapper returns the length as a short, where the direct import uses ushort.
        short len = 0;
        Assert.Equal(0, Td.Api.TDWaitForDecode(500, msg, ref c, ref a, ref m, ref len, IntPtr.Zero));
        Assert.Equal(("FIRST 1", 'j', 'C', '0', 7), (Str(msg), c, a, m, (int)len));
        Assert.Equal(0, Td.Api.TDWaitForDecode(500, msg, ref c, ref a, ref m, ref len, IntPtr.Zero));
        Assert.Equal(("4901234567894", 'd', 'E', '3', 13), (Str(msg), c, a, m, (int)len));
        Assert.Equal((int)Td.Result_t.RESULT_ERR_NODECODE, Td.Api.TDWaitForDecode(100, msg, ref c, ref a, ref m, ref len, IntPtr.Zero));
    }

    [Fact]
    public void IMGdecodeceVB_TwoBarcodesTextAndRaw_ThenNoDecode_StopDecodeEndsAWait()
    {
        char[] msg = new char[Img.Def.MAX_MESSAGE_LENGTH];
        byte[] raw = new byte[Img.Def.MAX_MESSAGE_LENGTH];
        char c = ' ', a = ' ', m = ' ';
        int len = 0;
        Assert.Equal(0, Img.Api.IMGWaitForDecode(500, msg, ref c, ref a, ref m, ref len, IntPtr.Zero));
        Assert.Equal(("FIRST 1", 'j', 'C', '0', 7), (Str(msg), c, a, m, len));
        // The text and raw waits draw from the same queue, so the raw call yields the second
        // barcode as bytes that are read back with ASCII and len.
        Assert.Equal(0, Img.Api.IMGWaitForDecodeRaw(500, raw, ref c, ref a, ref m, ref len, IntPtr.Zero));
        Assert.Equal(("4901234567894", 'd', 'E', '3', 13), (System.Text.Encoding.ASCII.GetString(raw, 0, len), c, a, m, len));
        Assert.Equal(Img.Def.IMG_ERR_NODECODE, Img.Api.IMGWaitForDecode(100, msg, ref c, ref a, ref m, ref len, IntPtr.Zero));
        int stopped = -1;
        // The lambda captures c, a, m and len and gets its own message buffer; its result lands in
        // stopped.
        var wait = new Thread(() => stopped = Img.Api.IMGWaitForDecode(0, new char[Img.Def.MAX_MESSAGE_LENGTH], ref c, ref a, ref m, ref len, IntPtr.Zero));
        wait.Start();
        // Gives the thread time to enter the wait before IMGStopDecode is sent.
        Thread.Sleep(100);
        Assert.Equal(0, Img.Api.IMGStopDecode());
        // The 5-second bound makes a wait that never ends fail the test instead of hanging it.
        Assert.True(wait.Join(5000));
        Assert.Equal(Img.Def.IMG_ERR_NODECODE, stopped);
    }

    [Fact]
    public void TDdecodeCe_ImageWindow_SavedAsBmpThatOpens()
    {
        byte[] img = new byte[100];
        uint size = (uint)img.Length, bytes = 0;
        ushort cols = 0, rows = 0;
        // size goes in as the buffer length and comes back as the byte count. The expected values
        // imply the window covers columns 3–6 and rows 2–4: 4 columns x 3 rows = 12 bytes.
        Assert.Equal(0, Ce.TDGetImage(img, ref size, 2, 3, 7, 5, 1, 8, FileFormat_t.FF_RAW_GRAY, 255, 1, 0, false, IntPtr.Zero));
        Assert.Equal(0, Ce.TDGetLastImageSize(ref cols, ref rows, ref bytes));
        Assert.Equal((4, 3, 12u, 12u), ((int)cols, (int)rows, bytes, size));
        string bmp = Path.Combine(dir, "w.bmp");
        // Opening the output with System.Drawing's Bitmap shows it is a readable BMP. Its pixel
        // (1, 2) must hold Pixel(3+1, 2+2) = 68, matching the window traced above.
        Assert.Equal(0, Ce.TDMakeImageFile(bmp, img, size, 4, 3, 0));
        using (var picture = new Bitmap(bmp))
        {
            Assert.Equal((4, 3), (picture.Width, picture.Height));
            Assert.Equal(Pixel(3 + 1, 2 + 2), picture.GetPixel(1, 2).R);
        }
    }

    [Fact]
    public void TDdecodeceVB_ImageWindowSkippedAndFlipped_SavedAsBmpThatOpens()
    {
        byte[] img = new byte[100];
        int size = img.Length;
        // With a step of 2 over the 8x6 window, columns 0,2,4,6 and rows 0,2,4 are taken, 12 bytes
        // in all. The flip puts row 4 first, so the data starts Pixel(0,4), Pixel(2,4), … and then
        // Pixel(0,2).
        Assert.Equal(0, Td.Api.TDGetImage(img, ref size, 0, 0, 8, 6, 2, 8, Td.FileFormat_t.FF_RAW_GRAY, 255, 1, 0, true, IntPtr.Zero));
        Assert.Equal(12, size);
        Assert.Equal(new[] { Pixel(0, 4), Pixel(2, 4), Pixel(4, 4), Pixel(6, 4), Pixel(0, 2) }, img.Take(5));
        string bmp = Path.Combine(dir, "w.bmp");
        // This wrapper takes the path as a NUL-terminated char array.
        Assert.Equal(0, Td.Api.TDMakeImageFile((bmp + "\0").ToCharArray(), img, size, 4, 3, Td.Def.IMG_FORMAT_BMP));
        using (var picture = new Bitmap(bmp))
            Assert.Equal((4, 3, (int)Pixel(2, 0)), (picture.Width, picture.Height, (int)picture.GetPixel(1, 2).R));
    }

    [Fact]
    public void IMGdecodeceVB_ImageWindowAndSignatureRegion()
    {
        byte[] img = new byte[100];
        int size = img.Length;
        // The result implies columns 2–4 and rows 1–2 at full resolution, so 3 x 2 = 6 bytes, laid
        // out row by row.
        Assert.Equal(0, Img.Api.IMGGetImage(img, ref size, 1, 2, 5, 3, 1, (int)Img.Def.ImageFormat.IMAGE_256MONO, 255));
        Assert.Equal(6, size);
        Assert.Equal(new[] { Pixel(2, 1), Pixel(3, 1), Pixel(4, 1), Pixel(2, 2) }, img.Take(4));
        // Copies the 2x2 block whose corner is at (8, 10), row by row and unflipped, over the
        // start of the same buffer.
        Assert.Equal(0, Img.Api.IMGCaptureSign(img, 0, 8, 10, 2, 2, 0, (int)Img.Def.FileFormat_t.FF_RAW_GRAY));
        Assert.Equal(new[] { Pixel(8, 10), Pixel(9, 10), Pixel(8, 11), Pixel(9, 11) }, img.Take(4));
    }

    [Fact]
    public void TDdecodeceVB_IntellImgDesc_FlattenedInFieldOrder()
    {
        // Offset (3, 5) with 6x2 gray pixels should give 12 bytes at one byte each.
        var desc = new Td.IntellImgDesc_t { OffsetX = 3, OffsetY = 5, width = 6, height = 2, format = Td.FileFormat_t.FF_RAW_GRAY };
        short cols = 0, rows = 0;
        int bytes = 0, got = 0;
        Assert.Equal(0, Td.Api.TDStartIntellImgXfer(desc));
        Assert.Equal(0, Td.Api.TDGetLastImageSize(ref cols, ref rows, ref bytes));
        Assert.Equal((6, 2, 12), ((int)cols, (int)rows, bytes));
        byte[] piece = new byte[5];
        // Reads only the first 5 bytes of the transfer, which are row 5 from column 3 on; got
        // reports how many arrived.
        Assert.Equal(0, Td.Api.TDGetImageData(5, piece, ref got));
        Assert.Equal(new[] { Pixel(3, 5), Pixel(4, 5), Pixel(5, 5), Pixel(6, 5), Pixel(7, 5) }, piece.Take(got));
        // The same window in binary format reports 2 bytes, which fits one bit per pixel with each
        // 6-pixel row filling one byte.
        desc.format = Td.FileFormat_t.FF_RAW_BINARY;
        Assert.Equal(0, Td.Api.TDStartIntellImgXfer(desc));
        Assert.Equal(0, Td.Api.TDGetLastImageSize(ref cols, ref rows, ref bytes));
        Assert.Equal((6, 2, 2), ((int)cols, (int)rows, bytes));
    }

    [Fact]
    public void TDdecodeCe_SymbologySetup_CurrentAndDefaultApart()
    {
        // The list is indexed by Sym_t; only Code 93 is marked, so only its enable flag changes.
        int[] list = new int[(int)Sym_t.NUM_SYMBOLOGIES];
        list[(int)Sym_t.SYM_CODE93] = 1;
        Assert.Equal(0, Ce.TDSetupCode93(2, 40));
        Assert.Equal(0, Ce.TDEnableSymbology(list));
        int en = 0;
        ushort min = 0, max = 0;
        Assert.Equal(0, Ce.TDGetSetupCode93(CUR, ref en, ref min, ref max));
        Assert.Equal((1, 2, 40), (en, (int)min, (int)max));
        int den = 0;
        ushort dmin = 0, dmax = 0;
        Assert.Equal(0, Ce.TDGetSetupCode93(SetupType_t.SETUP_TYPE_DEFAULT, ref den, ref dmin, ref dmax));
        // The default record differs from the values just set, which shows that current and
        // default settings are stored apart.
        Assert.NotEqual((1, 2, 40), (den, (int)dmin, (int)dmax));
        // Resetting Code 93 to its defaults makes the current record equal the default one read
        // above.
        Assert.Equal(0, Ce.TDDefaultSymbology(list));
        Ce.TDGetSetupCode93(CUR, ref en, ref min, ref max);
        Assert.Equal((den, dmin, dmax), (en, min, max));
    }

    [Fact]
    public void TDdecodeceVB_SymbologySetup_FlagsGoAsMinusOneOrZero_NonzeroComesBackTrue()
    {
        // The wrapper's bool flags read back through the int getter as -1 for true and 0 for
        // false. The assertion lists them in the setter's order: ssx, chk, xmit, full, app.
        Assert.Equal(0, Td.Api.TDSetupCode39(true, false, true, false, true, 3, 30));
        int en = 0, ssx = 0, full = 0, app = 0, chk = 0, xmit = 0;
        ushort min = 0, max = 0;
        Ce.TDGetSetupCode39(CUR, ref en, ref min, ref max, ref ssx, ref full, ref app, ref chk, ref xmit);
        Assert.Equal(new[] { -1, 0, -1, 0, -1, 3, 30 }, new[] { ssx, chk, xmit, full, app, min, max });
        // The direct import sets the opposite flags, so the wrapper's bool getter must show values
        // it did not write itself.
        Ce.TDSetupCode39(false, true, false, true, false, 3, 30);
        bool[] list = new bool[(int)Td.Def.Symbol.NUM_SYMBOLOGIES], all = new bool[list.Length];
        list[(int)Td.Def.Symbol.SYM_CODE39] = true;
        Assert.Equal(0, Td.Api.TDEnableSymbology(list));
        // Each local starts at the opposite of its expected value, so a getter that leaves an
        // argument unwritten fails the assertion.
        bool ben = false, bssx = true, bfull = false, bapp = true, bchk = false, bxmit = true;
        short smin = 0, smax = 0;
        Assert.Equal(0, Td.Api.TDGetSetupCode39(Td.SetupType_t.SETUP_TYPE_CURRENT, ref ben, ref smin, ref smax, ref bssx, ref bfull, ref bapp, ref bchk, ref bxmit));
        Assert.Equal(new[] { true, false, true, false, true, false }, new[] { ben, bssx, bchk, bxmit, bfull, bapp });
        Assert.Equal(0, Td.Api.TDGetSetupAll(Td.SetupType_t.SETUP_TYPE_CURRENT, all));
        Assert.True(all[(int)Td.Def.Symbol.SYM_CODE39]);

        // All OCR strings are passed NUL-terminated and read back with Str, so the terminators do
        // not count.
        Assert.Equal(0, Td.Api.TDSetupOCR(Td.OCRMode_t.OCR_B, "dddd\0".ToCharArray(), "AB\0".ToCharArray(),
            "CD\0".ToCharArray(), "0\0".ToCharArray(), Td.OCRDirection_t.TopToBottom));
        char[] tm = new char[256], g = new char[256], h = new char[256], ck = new char[256];
        var font = Td.OCRMode_t.OCR_DISABLED;
        var way = Td.OCRDirection_t.LeftToRight;
        Assert.Equal(0, Td.Api.TDGetSetupOCR(Td.SetupType_t.SETUP_TYPE_CURRENT, ref font, tm, g, h, ck, ref way));
        Assert.Equal((Td.OCRMode_t.OCR_B, "dddd", "AB", "CD", "0", Td.OCRDirection_t.TopToBottom),
            (font, Str(tm), Str(g), Str(h), Str(ck), way));
    }

    [Fact]
    public void IMGdecodeceVB_SymbologySetup_ReadBack_NonzeroIsTrue()
    {
        Assert.Equal(0, Img.Api.IMGSetCode39(true, 4, 20, false, true, false, true, false));
        bool en = false, ssx = true, chk = false, xmit = true, full = false, app = true;
        int min = 0, max = 0;
        Assert.Equal(0, Img.Api.IMGGetCode39(ref en, ref min, ref max, ref ssx, ref chk, ref xmit, ref full, ref app));
        Assert.Equal((true, 4, 20, false, true, false, true, false), (en, min, max, ssx, chk, xmit, full, app));
        // Values written through Td show up in the IMG getter, so both wrappers use the same Code
        // 39 state.
        Td.Api.TDSetupCode39(true, false, true, false, true, 4, 20);
        Img.Api.IMGGetCode39(ref en, ref min, ref max, ref ssx, ref chk, ref xmit, ref full, ref app);
        Assert.Equal((true, false, true, false, true), (ssx, chk, xmit, full, app));
    }

    [Fact]
    public void TDdecodeCe_IndicatorsAndImagerSettings_ReadBack()
    {
        RECT win = new RECT { left = 300, top = 220, right = 340, bottom = 260 }, back = new RECT();
        var exp = new ExposureSettings_t { Exposure = 120, Gain = 2, TargetWhite = 125, TargetWhiteWindow = 10, NumUpdates = 3, FixedFrameRate = 15 };
        var got = new ExposureSettings_t();
        var setup = new ImagerSetup_t();
        // The return codes are added so one assertion covers all seven setters.
        Assert.Equal(0, Ce.TDSetIndicator(1, 0) + Ce.TDSetLEDIntensity(40, 90) + Ce.TDSetScanMode(3) + Ce.TDSetPrintWeight(5)
            + Ce.TDSetDecodeCenteringWindow(true, ref win) + Ce.TDSetExposureMode((int)ExposureMode_t.EXP_MODE_ONCHIP) + Ce.TDSetExposureSettings(ref exp));
        // led and buz start at 9 so that an unwritten result cannot pass by accident.
        ushort led = 9, buz = 9, aim = 0, ill = 0, pw = 0, pwDefault = 0;
        int scan = 0, cen = 0;
        Ce.TDGetIndicator(ref led, ref buz);
        Ce.TDGetLEDIntensity(ref aim, ref ill);
        Ce.TDGetScanMode(ref scan);
        Ce.TDGetPrintWeight(CUR, ref pw);
        Ce.TDGetPrintWeight(SetupType_t.SETUP_TYPE_DEFAULT, ref pwDefault);
        Ce.TDGetDecodeCenteringWindow(CUR, ref cen, ref back);
        Ce.TDGetExposureSettings(ref got);
        Ce.TDGetSetupImager(CUR, ref setup);
        Assert.Equal(new[] { 1, 0, 40, 90, 3, 5, 1 }, new[] { led, buz, aim, ill, scan, pw, cen });
        // Setting the print weight changes only the current record and leaves the default alone.
        Assert.NotEqual(5, pwDefault);
        Assert.Equal(win, back);
        Assert.Equal(exp, got);
        // The imager setup record reflects the exposure values set a few lines above.
        Assert.Equal((3, 120, 2, 125, 10), (setup.NumUpdates, setup.Exposure, setup.Gain, setup.TargetWhite, setup.TargetWhiteWindow));
    }

    [Fact]
    public void TDdecodeceVB_IndicatorsAndImagerSettings_ReadBack()
    {
        Td.RECT win = new Td.RECT { left = 280, top = 200, right = 360, bottom = 280 }, back = new Td.RECT();
        Assert.Equal(0, Td.Api.TDSetIndicator(Td.Def.TD_LED_ERR_OFF, Td.Def.TD_BUZZER_ON) + Td.Api.TDSetLEDIntensity(30, 70)
            + Td.Api.TDSetScanMode((int)Td.ScanMode.SCAN_MODE_WAREHOUSE) + Td.Api.TDSetPrintWeight(4) + Td.Api.TDSetDecodeCenteringWindow(true, ref win));
        short led = 0, buz = 0, aim = 0, ill = 0, pw = 0;
        int scan = 0;
        bool cen = false;
        Td.Api.TDGetIndicator(ref led, ref buz);
        Td.Api.TDGetLEDIntensity(ref aim, ref ill);
        Td.Api.TDGetScanMode(ref scan);
        Td.Api.TDGetPrintWeight(Td.SetupType_t.SETUP_TYPE_CURRENT, ref pw);
        Td.Api.TDGetDecodeCenteringWindow(Td.SetupType_t.SETUP_TYPE_CURRENT, ref cen, ref back);
        // The wrapper's LED-off constant reads back as 2 and buzzer-on as 1.
        Assert.Equal(new[] { 2, 1, 30, 70, (int)Td.ScanMode.SCAN_MODE_WAREHOUSE, 4 }, new[] { led, buz, aim, ill, scan, pw });
        Assert.True(cen);
        Assert.Equal(win, back);
    }

    [Fact]
    public void IMGdecodeceVB_IndicatorsAndImagerSettings_ReadBack()
    {
        Assert.Equal(0, Img.Api.IMGSetLED(Img.Def.IMG_LEDON) + Img.Api.IMGSetBuzzer(Img.Def.IMG_BUZON) + Img.Api.IMGSetVibrator(Img.Def.IMG_VIBON)
            + Img.Api.IMGSetAimer(1) + Img.Api.IMGSetIllumination(2) + Img.Api.IMGSetScanMode((int)Img.Def.ScanMode.IMG_SCAN_MODE_OUTDOOR)
            + Img.Api.IMGSetImagerAPO(5000) + Img.Api.IMGSetDeliberation(150) + Img.Api.IMGSetPrintWeight(6)
            + Img.Api.IMGSetDecodeMode(Img.Def.IMG_DECODEMODE_MULTISTEP, 2, ','));
        int led = 0, buz = 0, vib = 0, aim = 0, ill = 0, scan = 0, apo = 0, delib = 0, pw = 0, mode = 0, num = 0;
        char sep = ' ';
        Img.Api.IMGGetLED(ref led); Img.Api.IMGGetBuzzer(ref buz); Img.Api.IMGGetVibrator(ref vib);
        Img.Api.IMGGetAimer(ref aim); Img.Api.IMGGetIllumination(ref ill); Img.Api.IMGGetScanMode(ref scan);
        Img.Api.IMGGetImagerAPO(ref apo); Img.Api.IMGGetDeliberation(ref delib); Img.Api.IMGGetPrintWeight(ref pw);
        Img.Api.IMGGetDecodeMode(ref mode, ref num, ref sep);
        // The separator ',' widens to int in the array; decode mode MULTISTEP reads back as 1.
        Assert.Equal(new[] { 2, 1, 1, 1, 2, 3, 5000, 150, 6, 1, 2, ',' }, new[] { led, buz, vib, aim, ill, scan, apo, delib, pw, mode, num, sep });
    }

    [Fact]
    public void TDdecodeCe_ConfigSaveChangeLoad_Restores()
    {
        string cfg = Path.Combine(dir, "td.cfg");
        ushort pw = 0;
        Ce.TDSetPrintWeight(5);
        // The saved file holds print weight 5; loading it after the change to 9 must bring 5 back.
        Assert.Equal(0, Ce.TDSaveConfigFile(cfg));
        Ce.TDSetPrintWeight(9);
        Assert.Equal(0, Ce.TDLoadConfigFile(cfg));
        Ce.TDGetPrintWeight(CUR, ref pw);
        Assert.Equal(5, pw);
    }

    [Fact]
    public void TDdecodeceVB_ConfigSaveChangeLoad_Restores()
    {
        string cfg = Path.Combine(dir, "td.cfg");
        int scan = 0;
        Td.Api.TDSetScanMode((int)Td.ScanMode.SCAN_MODE_INDOOR);
        // The file saved with indoor mode must replace the outdoor setting made afterwards.
        Assert.Equal(0, Td.Api.TDSaveConfigFile(cfg));
        Td.Api.TDSetScanMode((int)Td.ScanMode.SCAN_MODE_OUTDOOR);
        Assert.Equal(0, Td.Api.TDLoadConfigFile(cfg));
        Td.Api.TDGetScanMode(ref scan);
        Assert.Equal((int)Td.ScanMode.SCAN_MODE_INDOOR, scan);
    }

    [Fact]
    public void IMGdecodeceVB_ConfigSaveChangeLoad_Restores()
    {
        string cfg = Path.Combine(dir, "img.cfg");
        int delib = 0;
        Img.Api.IMGSetDeliberation(150);
        // The saved deliberation of 150 must replace the value 800 set after saving.
        Assert.Equal(0, Img.Api.IMGSaveConfigFile(cfg));
        Img.Api.IMGSetDeliberation(800);
        Assert.Equal(0, Img.Api.IMGLoadConfigFile(cfg));
        Img.Api.IMGGetDeliberation(ref delib);
        Assert.Equal(150, delib);
    }
}
