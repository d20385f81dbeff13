/*
 * xUnit tests that drive the ObrLibVB Api and check that each value set is read back. Device
 * settings, symbology options and the whole M_TBL table are covered, as are per-field offsets,
 * config-file save and load, and resetting symbologies. Dump and GetAll turn the table into
 * comparable text, so a changed or misplaced field shows as a string mismatch. The library keeps
 * its state between calls, so tests start from whatever earlier tests left. Tests compare against
 * a table read just before the change rather than against fixed defaults.
 */
using System;
using System.IO;
using System.Linq;
using ObrLibVB;
using Xunit;

public class ObrLibTests
{
    // Every field of the table, in order, as text: a field read from another place shows here.
    static string Dump(M_TBL t) =>
        string.Join(";", typeof(M_TBL).GetFields().Where(f => f.Name != "length").Select(f =>
            f.Name + "=" + (f.GetValue(t) is byte[] b ? string.Join(",", b) : f.GetValue(t).ToString())));

    /// <summary>
    /// Fails the test unless the call returns 0, so callers always work from a table the library
    /// reported as filled.
    /// </summary>
    static M_TBL GetAll()
    {
        var t = new M_TBL();
        Assert.Equal(0, Api.OBRGetAllOptions(t));
        return t;
    }

    [Fact]
    public void DeviceSettings_EachSetIsReadBack()
    {
        // Each setting gets its own value, so two settings stored in one place would overwrite
        // each other and fail a read-back. Only the buzzer setter's return code is checked.
        byte b = 0; int i = 0; IntPtr w = IntPtr.Zero;
        Assert.Equal(0, Api.OBRSetBuzzer(1)); Api.OBRGetBuzzer(ref b); Assert.Equal(1, b);
        Api.OBRSetLED(2); Api.OBRGetLED(ref b); Assert.Equal(2, b);
        Api.OBRSetBuffType(3); Api.OBRGetBuffType(ref b); Assert.Equal(3, b);
        Api.OBRSetSuffixChar(13); Api.OBRGetSuffixChar(ref b); Assert.Equal(13, b);
        Api.OBRSetScanningType(4); Api.OBRGetScanningType(ref b); Assert.Equal(4, b);
        Api.OBRSetMultiStepReading(5); Api.OBRGetMultiStepReading(ref b); Assert.Equal(5, b);
        Api.OBRSetVibrator(6); Api.OBRGetVibrator(ref i); Assert.Equal(6, i);
        Api.OBRSetSwing(7); Api.OBRGetSwing(ref i); Assert.Equal(7, i);
        Api.OBRSetFocus(8); Api.OBRGetFocus(ref i); Assert.Equal(8, i);
        Api.OBRSetScanningKey(9); Api.OBRGetScanningKey(ref i); Assert.Equal(9, i);
        Api.OBRSetCheckCounter(10); Api.OBRGetCheckCounter(ref i); Assert.Equal(10, i);
        Api.OBRSetScanningTimeout(11); Api.OBRGetScanningTimeout(ref i); Assert.Equal(11, i);
        Api.OBRSetScanningCounter(12); Api.OBRGetScanningCounter(ref i); Assert.Equal(12, i);
        // The low byte of 0x7FFF is 0xFF, so a getter that kept only one byte would return 255 and
        // fail here.
        Api.OBRSetScanningCode(0x7FFF); Api.OBRGetScanningCode(ref i); Assert.Equal(0x7FFF, i);
        Api.OBRSetFilterFunction(14); Api.OBRGetFilterFunction(ref i); Assert.Equal(14, i);
        Api.OBRSetFilterOnTimer(15); Api.OBRGetFilterOnTimer(ref i); Assert.Equal(15, i);
        Api.OBRSetScanningNotification(2, (IntPtr)16); Api.OBRGetScanningNotification(ref i, ref w);
        Assert.Equal(2, i); Assert.Equal((IntPtr)16, w);
    }

    [Fact]
    public void SymbologyOption_SetIsReadBack_EnableTrueFromAnyNonzero()
    {
        bool en = false; byte mn = 0, mx = 0, of = 0, cd = 0, cc = 0;
        // Enable is passed as 2, and the getter must still give true.
        Api.OBRSetCode39Option(2, 3, 40, 1, 1, 0);
        Assert.Equal(0, Api.OBRGetCode39Option(ref en, ref mn, ref mx, ref of, ref cd, ref cc));
        Assert.Equal((true, 3, 40, 1, 1, 0), (en, (int)mn, (int)mx, (int)of, (int)cd, (int)cc));
        // The short setter writes only enable and check digit; the getter sends true in, 0 comes back false.
        Api.OBRSetWPCOptionEx(1, 5, 6, 7, 8, 9);
        Api.OBRSetWPCOption(0, 2);
        en = true;
        Api.OBRGetWPCOption(ref en, ref mn, ref mx, ref of, ref cd, ref cc);
        // The Ex setter stored 5, 6, 7, 8, 9. The short setter then replaced only enable (with 0)
        // and check digit (with 2), leaving 5, 6, 7, 2, 9.
        Assert.Equal((false, 5, 6, 7, 2, 9), (en, (int)mn, (int)mx, (int)of, (int)cd, (int)cc));
    }

    [Fact]
    public void AllOptions_OneChangeShowsAtItsPlace_EveryOtherFieldStays()
    {
        var t = GetAll();
        // One field is changed and the whole table is written. Equal dumps afterwards show no
        // other field moved. The single getter must then see the same value.
        t.dwVibc = 0x5A5A;
        Assert.Equal(0, Api.OBRSetAllOptions(t));
        Assert.Equal(Dump(t), Dump(GetAll()));
        int vib = 0;
        Api.OBRGetVibrator(ref vib);
        Assert.Equal(0x5A5A, vib);

        Api.OBRSetNW7Option(1, 4, 30, 2);
        // The NW7 setter's four arguments are expected at the first four bytes of the Nw7 block.
        new byte[] { 1, 4, 30, 2 }.CopyTo(t.Nw7, 0);
        Assert.Equal(Dump(t), Dump(GetAll()));
    }

    [Fact]
    public void MTbl_PacksAndUnpacksEveryFieldAtItsOwnOffset()
    {
        // Every byte of the table distinct, so a field read one place off shows.
        var t = new M_TBL();
        byte n = 1;
        foreach (var f in typeof(M_TBL).GetFields().Where(f => f.Name != "length"))
        {
            // The counter n gives each byte its own value, and each int is built from the next
            // four counter values.
            if (f.GetValue(t) is byte[] b) for (int k = 0; k < b.Length; k++) b[k] = n++;
            else if (f.FieldType == typeof(byte)) f.SetValue(t, n++);
            else { f.SetValue(t, BitConverter.ToInt32(new byte[] { n, (byte)(n + 1), (byte)(n + 2), (byte)(n + 3) }, 0)); n += 4; }
        }
        Assert.Equal(0, Api.OBRSetAllOptions(t));
        Assert.Equal(Dump(t), Dump(GetAll()));

        // The stand-in's single getters read the table at the places M_TBL's fields must have.
        int i = 0; byte b1 = 0;
        Api.OBRGetScanningCode(ref i); Assert.Equal(t.Code, i);
        Api.OBRGetScanningType(ref b1); Assert.Equal(t.Type, b1);
        Api.OBRGetBuzzer(ref b1); Assert.Equal(t.Buzc, b1);
        Api.OBRGetLED(ref b1); Assert.Equal(t.Ledc, b1);
        Api.OBRGetBuffType(ref b1); Assert.Equal(t.Bufc, b1);
        Api.OBRGetSuffixChar(ref b1); Assert.Equal(t.Endc, b1);
        Api.OBRGetMultiStepReading(ref b1); Assert.Equal(t.Mode, b1);
        Api.OBRGetCheckCounter(ref i); Assert.Equal(t.cmp_ct, i);
        Api.OBRGetScanningCounter(ref i); Assert.Equal(t.rd_ct, i);
        Api.OBRGetScanningTimeout(ref i); Assert.Equal(t.scn_tm, i);
        Api.OBRGetFilterFunction(ref i); Assert.Equal(t.dwFilterMode, i);
        Api.OBRGetFilterOnTimer(ref i); Assert.Equal(t.dwFilterCnt, i);
        Api.OBRGetVibrator(ref i); Assert.Equal(t.dwVibc, i);
        Api.OBRGetScanningKey(ref i); Assert.Equal(t.dwScanningKey, i);
        Api.OBRGetSwing(ref i); Assert.Equal(t.dwSwing, i);
        Api.OBRGetFocus(ref i); Assert.Equal(t.dwFocus, i);
        IntPtr w = IntPtr.Zero;
        Api.OBRGetScanningNotification(ref i, ref w); Assert.Equal(t.dwNotification, i);
        bool en = false; byte mn = 0, mx = 0, of = 0, cd = 0, cc = 0;
        Api.OBRGetRSSExpandedOption(ref en, ref mn, ref mx, ref of, ref cd, ref cc);
        // Element 0 is copied from the table because enable comes back as a bool. The other five
        // bytes must equal the getter's outputs in order.
        Assert.Equal(t.RssExp, new[] { t.RssExp[0], mn, mx, of, cd, cc });
        Api.OBRGetCode39Option(ref en, ref mn, ref mx, ref of, ref cd, ref cc);
        Assert.Equal(t.Cd39, new[] { t.Cd39[0], mn, mx, of, cd, cc });
    }

    [Fact]
    public void ConfigFile_SaveChangeLoad_RestoresTable()
    {
        string path = Path.Combine(Path.GetTempPath(), "obrlibtests-config.bin");
        // The config file location is taken from this variable, so it must be set before saving or
        // loading.
        Environment.SetEnvironmentVariable("DEVICE_OBR_CONFIG", path);
        Api.OBRSetBuzzer(1);
        Api.OBRSetCode128Option(1, 2, 50, 0, 1);
        var saved = GetAll();
        Assert.Equal(0, Api.OBRSaveConfigFile());
        // These changes after saving must be undone by the load.
        Api.OBRSetBuzzer(0);
        Api.OBRSetCode128Option(0, 0, 0, 0, 0);
        Assert.Equal(0, Api.OBRLoadConfigFile());
        Assert.Equal(Dump(saved), Dump(GetAll()));
        File.Delete(path);
        // Once the file is gone, loading must report failure with a nonzero code.
        Assert.NotEqual(0, Api.OBRLoadConfigFile());
    }

    [Fact]
    public void DefaultSymbology_ResetsOnlyTheSymbologyBlocks()
    {
        Api.OBRSetMSIOption(1, 2, 20, 1, 1);
        Api.OBRSetBuzzer(1);
        var t = GetAll();
        Assert.Equal(0, Api.OBRSetDefaultSymbology());
        // All fifteen symbology blocks are zeroed in the expected table. Every other field, such
        // as the buzzer set to 1, must survive the reset.
        foreach (var b in new[] { t.Cd39, t.Nw7, t.Wpcea, t.Wpce, t.Upcea, t.Upce, t.Idsf, t.Itrf,
                                  t.Cd93, t.Cd128, t.Msi, t.Iata, t.Rss14, t.RssLtd, t.RssExp })
            Array.Clear(b, 0, b.Length);
        Assert.Equal(Dump(t), Dump(GetAll()));
    }
}
