using System;
using System.IO;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Xunit;
using CsApi = CalibCs.ClbSysCs.Api;
using CsDef = CalibCs.ClbSysCs.Def;
using VbApi = ClbSysVB.Api;
using VbDef = ClbSysVB.Def;

/// <summary>
/// CSSysLibDemo, ClbSysCs and ClbSysVB on the stand-in DirectClb (one state for the process). What the
/// terminal does (power off, buzzer ...) is read from the stand-in's stderr.
/// </summary>
public class ClbSysTests
{
    static Button Field(Form form, string name)
    {
        return (Button)form.GetType().GetField(name, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(form);
    }

    [Fact]
    public void CSSysLibDemo_PowerOffReachesTerminal_ExitAndDeleteClose()
    {
        var form = new CSSysLibDemo.Form1();
        form.Show();
        Assert.Contains("power off", NativeStderr.Of(() => Field(form, "btn_PowerOff").PerformClick()));
        Field(form, "btn_Exit").PerformClick();
        Assert.True(form.IsDisposed);
        foreach (string button in new[] { "btn_PowerOff", "btn_Exit" })
        {
            form = new CSSysLibDemo.Form1();
            form.Show();
            typeof(Control).GetMethod("OnKeyDown", BindingFlags.NonPublic | BindingFlags.Instance)
                .Invoke(Field(form, button), new object[] { new KeyEventArgs(Keys.Delete) });
            Assert.True(form.IsDisposed, button);
        }
    }

    [Fact]
    public void ClbSysCs_PowerManagement()
    {
        uint on = 0, off = 0, buttons = 0, key = 0, card = 0, mode = 9;
        Assert.True(CsApi.CLBDisablePowerOff());
        Assert.False(CsApi.CLBGetPowerOff());
        Assert.True(CsApi.CLBEnablePowerOff());
        Assert.True(CsApi.CLBGetPowerOff());
        Assert.True(CsApi.CLBAPOEnable());
        Assert.True(CsApi.CLBAPOGet());
        Assert.True(CsApi.CLBAPODisable());
        Assert.False(CsApi.CLBAPOGet());
        Assert.True(CsApi.CLBSetPowerOnKeySenseTime(CsDef.MIN_ONSENSE_TIME) && CsApi.CLBSetPowerOffKeySenseTime(CsDef.MAX_SENSE_TIME));
        Assert.True(CsApi.CLBGetPowerOnKeySenseTime(ref on) && CsApi.CLBGetPowerOffKeySenseTime(ref off));
        Assert.Equal(new uint[] { 16, 1750 }, new[] { on, off });
        Assert.True(CsApi.CLBSetBootableButtons(CsDef.CLB_BUTTON_MULTI | CsDef.CLB_BUTTON_ARRIVAL));
        Assert.True(CsApi.CLBGetBootableButtons(ref buttons));
        Assert.Equal(0x8200u, buttons);
        Assert.True(CsApi.CLBSetOffMaskTime(7, CsDef.MAX_OFFMASK_TIME));
        Assert.True(CsApi.CLBGetOffMaskTime(ref key, ref card));
        Assert.Equal(new uint[] { 7, 60 }, new[] { key, card });
        Assert.True(CsApi.CLBSetVirtualOffMode(CsDef.CLB_VIRTUALOFF_DISABLE));
        Assert.True(CsApi.CLBGetVirtualOffMode(ref mode));
        Assert.Equal(CsDef.CLB_VIRTUALOFF_DISABLE, mode);
        Assert.Contains("soft reset", NativeStderr.Of(CsApi.CLBSoftReset));
    }

    [Fact]
    public void ClbSysCs_Indicators()
    {
        string world = NativeStderr.Of(() =>
        {
            Assert.True(CsApi.CLBSetIndicator(CsDef.CLB_LED_ORANGE, 3000, 200, 300));
            Assert.True(CsApi.CLBPlayBuzzer(CsDef.B_SCANEND, 4000, 150));
            Assert.True(CsApi.CLBStopBuzzer());
            Assert.True(CsApi.CLBPlayVibrator(CsDef.CLB_VIBRATOR_DEFAULT, 3, 400, 100));
            Assert.True(CsApi.CLBStopVibrator());
        });
        Assert.Contains("indicator mode 3 time 3000 on 200 off 300", world);
        Assert.Contains("buzzer type 3 4000 Hz 150 ms", world);
        Assert.Contains("buzzer stop", world);
        Assert.Contains("vibrator type 0 count 3 on 400 ms off 100 ms", world);
        Assert.Contains("vibrator stop", world);
        Assert.Equal(CsDef.CLB_LED_ORANGE, CsApi.CLBGetIndicator());
        Assert.True(CsApi.CLBSetBuzzerVolume(CsDef.B_WARNING, CsDef.CLB_BUZZERVOLUME_MAX));
        Assert.True(CsApi.CLBSetBuzzerVolume(CsDef.B_CREAD, CsDef.CLB_BUZZERVOLUME_MIN));
        Assert.Equal(CsDef.CLB_BUZZERVOLUME_MAX, CsApi.CLBGetBuzzerVolume(CsDef.B_WARNING));
        Assert.True(CsApi.CLBSetBuzzerMute(CsDef.B_CREAD, true) && CsApi.CLBSetBuzzerMute(CsDef.B_WARNING, false));
        Assert.True(CsApi.CLBGetBuzzerMute(CsDef.B_CREAD));
        Assert.False(CsApi.CLBGetBuzzerMute(CsDef.B_WARNING));
        Assert.True(CsApi.CLBSetVibratorMute(CsDef.CLB_VIBRATOR_DEFAULT, true));
        Assert.True(CsApi.CLBGetVibratorMute(CsDef.CLB_VIBRATOR_DEFAULT));
    }

    [Fact]
    public void ClbSysCs_Keys()
    {
        uint normal = 0, fn = 0;
        uint[] repeat = new uint[CsDef.KEY_REPEAT_NUMBEROFENTRY], falsehood = new uint[CsDef.KEY_REPEATFALSEHOOD_NUMBEROFENTRY];
        uint[] kana = new uint[CsDef.KEY_CONVERSION_NUMBEROFENTRY_TURNINGOVERELEMENT], abc = new uint[CsDef.KEY_CONVERSION_NUMBEROFENTRY_TURNINGOVERELEMENT];
        uint[] setRepeat = new uint[CsDef.KEY_REPEAT_NUMBEROFENTRY], setKana = new uint[CsDef.KEY_CONVERSION_NUMBEROFENTRY_TURNINGOVERELEMENT];
        setRepeat[0] = 0x25; setRepeat[15] = 0x28; setKana[0] = 0xB1; setKana[19] = 0xB5;
        Assert.True(CsApi.CLBSetKeyConversionExceptFnMode(CsDef.KEY_ID_F2, 0x71));
        Assert.True(CsApi.CLBSetKeyConversionFnMode(CsDef.KEY_ID_F2, 0x7B));
        Assert.True(CsApi.CLBGetKeyConversionExceptFnMode(CsDef.KEY_ID_F2, ref normal) && CsApi.CLBGetKeyConversionFnMode(CsDef.KEY_ID_F2, ref fn));
        Assert.Equal(new uint[] { 0x71, 0x7B }, new[] { normal, fn });
        Assert.True(CsApi.CLBSetKeyRepeat(setRepeat) && CsApi.CLBGetKeyRepeat(repeat));
        Assert.Equal(setRepeat, repeat);
        Assert.True(CsApi.CLBSetKeyRepeatFalsehood(new uint[] { 8, 0, 0, 9 }) && CsApi.CLBGetKeyRepeatFalsehood(falsehood));
        Assert.Equal(new uint[] { 8, 0, 0, 9 }, falsehood);
        Assert.True(CsApi.CLBSetKeyConversionTurningOver(CsDef.KEY_CONVERSION_MODE_KANA, CsDef.KEY_ID_3, setKana));
        Assert.True(CsApi.CLBGetKeyConversionTurningOver(CsDef.KEY_CONVERSION_MODE_KANA, CsDef.KEY_ID_3, kana));
        Assert.True(CsApi.CLBGetKeyConversionTurningOver(CsDef.KEY_CONVERSION_MODE_SMALLALPHA, CsDef.KEY_ID_3, abc));
        Assert.Equal(setKana, kana);
        Assert.Equal(new uint[CsDef.KEY_CONVERSION_NUMBEROFENTRY_TURNINGOVERELEMENT], abc);
        Assert.True(CsApi.CLBSetKeyNotRepeat(true));
        Assert.True(CsApi.CLBGetKeyNotRepeat());
        Assert.True(CsApi.CLBSetKeyInputDisableEx(CsDef.KEY_DISABLE_ALL));
        Assert.Equal(0x0FFFFFF8u, CsApi.CLBGetKeyInputDisableEx());
        Assert.True(CsApi.CLBSetFnButtons(true));
        Assert.True(CsApi.CLBGetFnButtons());
        Assert.True(CsApi.CLBSetInputChangeButtons(CsDef.CLB_BUTTON_LOCK_KANA));
        Assert.Equal(CsDef.CLB_BUTTON_LOCK_KANA, CsApi.CLBGetInputChangeButtons());
    }

    [Fact]
    public void ClbSysCs_TerminalFactsAndModes()
    {
        uint cpu = 0;
        ushort user = 0;
        char[] id = new char[32];
        Environment.SetEnvironmentVariable("DEVICE_CHARGER", "1");
        Environment.SetEnvironmentVariable("DEVICE_ID_CODE", "DT-000123");
        Environment.SetEnvironmentVariable("DEVICE_USER_ID", "0xBEEF");
        Assert.True(CsApi.CLBSetCPUMode(CsDef.CLB_CPUMODE_LOW) && CsApi.CLBGetCPUMode(ref cpu));
        Assert.Equal(CsDef.CLB_CPUMODE_LOW, cpu);
        Assert.True(CsApi.CLBWLANEnable());
        Assert.True(CsApi.CLBWLANGet());
        Assert.True(CsApi.CLBWLANDisable());
        Assert.False(CsApi.CLBWLANGet());
        Assert.Equal(1, CsApi.CLBCheckCharger(100));
        Assert.True(CsApi.CLBGetDeviceIDCode(id));
        Assert.Equal("DT-000123", new string(id).TrimEnd('\0'));
        Assert.True(CsApi.CLBGetUserIDCode(ref user));
        Assert.Equal(0xBEEF, user);
        Environment.SetEnvironmentVariable("DEVICE_CHARGER", "0");
        Assert.Equal(0, CsApi.CLBCheckCharger(100));
        Assert.Equal("DirectClb: display off\nDirectClb: display on\n", NativeStderr.Of(() => { CsApi.CLBDisplayOff(); CsApi.CLBDisplayOn(); }));
    }

    [Fact]
    public void ClbSysVB_PowerManagement()
    {
        int on = 0, off = 0, buttons = 0, key = 0, card = 0, mode = 0;
        Assert.True(VbApi.CLBEnablePowerOff());
        Assert.True(VbApi.CLBGetPowerOff());
        Assert.True(VbApi.CLBDisablePowerOff());
        Assert.False(VbApi.CLBGetPowerOff());
        Assert.True(VbApi.CLBAPODisable());
        Assert.False(VbApi.CLBAPOGet());
        Assert.True(VbApi.CLBAPOEnable());
        Assert.True(VbApi.CLBAPOGet());
        Assert.True(VbApi.CLBSetPowerOnKeySenseTime(500) && VbApi.CLBSetPowerOffKeySenseTime(VbDef.MIN_OFFSENSE_TIME));
        Assert.True(VbApi.CLBGetPowerOnKeySenseTime(ref on) && VbApi.CLBGetPowerOffKeySenseTime(ref off));
        Assert.Equal(new[] { 500, 250 }, new[] { on, off });
        Assert.True(VbApi.CLBSetBootableButtons(VbDef.CLB_BUTTON_LEFT | VbDef.CLB_BUTTON_RIGHTTRIGGER));
        Assert.True(VbApi.CLBGetBootableButtons(ref buttons));
        Assert.Equal(0x4800, buttons);
        Assert.True(VbApi.CLBSetOffMaskTime(VbDef.MAX_OFFMASK_TIME, 3));
        Assert.True(VbApi.CLBGetOffMaskTime(ref key, ref card));
        Assert.Equal(new[] { 60, 3 }, new[] { key, card });
        Assert.True(VbApi.CLBSetVirtualOffMode(VbDef.CLB_VIRTUALOFF_ENABLE));
        Assert.True(VbApi.CLBGetVirtualOffMode(ref mode));
        Assert.Equal(VbDef.CLB_VIRTUALOFF_ENABLE, mode);
        Assert.Equal("DirectClb: power off\nDirectClb: soft reset\n", NativeStderr.Of(() => { VbApi.CLBPowerOff(); VbApi.CLBSoftReset(); }));
    }

    [Fact]
    public void ClbSysVB_Indicators()
    {
        string world = NativeStderr.Of(() =>
        {
            Assert.True(VbApi.CLBSetIndicator(VbDef.CLB_LED_RED, VbDef.CLB_LED_MAXTIME, 100, 900));
            Assert.True(VbApi.CLBPlayBuzzer(VbDef.B_USERDEF, VbDef.MIN_BUZZER_FREQ, 80));
            Assert.True(VbApi.CLBStopBuzzer());
            Assert.True(VbApi.CLBPlayVibrator(VbDef.CLB_VIBRATOR_DEFAULT, VbDef.INFINITE, 16000, 1000));
            Assert.True(VbApi.CLBStopVibrator());
        });
        Assert.Contains("indicator mode 1 time 1800000 on 100 off 900", world);
        Assert.Contains("buzzer type 6 64 Hz 80 ms", world);
        Assert.Contains("buzzer stop", world);
        Assert.Contains("vibrator type 0 count 4294967295 on 16000 ms off 1000 ms", world);
        Assert.Contains("vibrator stop", world);
        Assert.Equal(VbDef.CLB_LED_RED, VbApi.CLBGetIndicator());
        Assert.True(VbApi.CLBSetBuzzerVolume(VbDef.B_WIREREAD, VbDef.CLB_BUZZERVOLUME_MID));
        Assert.Equal(VbDef.CLB_BUZZERVOLUME_MID, VbApi.CLBGetBuzzerVolume(VbDef.B_WIREREAD));
        Assert.True(VbApi.CLBSetBuzzerMute(VbDef.B_ALARM, true));
        Assert.True(VbApi.CLBGetBuzzerMute(VbDef.B_ALARM));
        Assert.True(VbApi.CLBSetVibratorMute(VbDef.CLB_VIBRATOR_DEFAULT, false));
        Assert.False(VbApi.CLBGetVibratorMute(VbDef.CLB_VIBRATOR_DEFAULT));
    }

    [Fact]
    public void ClbSysVB_Keys()
    {
        int normal = 0, fn = 0;
        int[] repeat = new int[VbDef.KEY_REPEAT_NUMBEROFENTRY], falsehood = new int[VbDef.KEY_REPEATFALSEHOOD_NUMBEROFENTRY];
        int[] abc = new int[VbDef.KEY_CONVERSION_NUMBEROFENTRY_TURNINGOVERELEMENT], setAbc = new int[VbDef.KEY_CONVERSION_NUMBEROFENTRY_TURNINGOVERELEMENT], setRepeat = new int[VbDef.KEY_REPEAT_NUMBEROFENTRY];
        setRepeat[3] = 0x26; setAbc[0] = 0x41; setAbc[19] = 0x5A;
        Assert.True(VbApi.CLBSetKeyConversionExceptFnMode(VbDef.KEY_ID_CLEAR, 0x08) && VbApi.CLBSetKeyConversionFnMode(VbDef.KEY_ID_CLEAR, 0x1B));
        Assert.True(VbApi.CLBGetKeyConversionExceptFnMode(VbDef.KEY_ID_CLEAR, ref normal) && VbApi.CLBGetKeyConversionFnMode(VbDef.KEY_ID_CLEAR, ref fn));
        Assert.Equal(new[] { 0x08, 0x1B }, new[] { normal, fn });
        Assert.True(VbApi.CLBSetKeyRepeat(setRepeat) && VbApi.CLBGetKeyRepeat(repeat));
        Assert.Equal(setRepeat, repeat);
        Assert.True(VbApi.CLBSetKeyRepeatFalsehood(new[] { 1, 2, 3, 4 }) && VbApi.CLBGetKeyRepeatFalsehood(falsehood));
        Assert.Equal(new[] { 1, 2, 3, 4 }, falsehood);
        Assert.True(VbApi.CLBSetKeyConversionTurningOver(VbDef.KEY_CONVERSION_MODE_CAPITALALPHA, VbDef.KEY_ID_9, setAbc));
        Assert.True(VbApi.CLBGetKeyConversionTurningOver(VbDef.KEY_CONVERSION_MODE_CAPITALALPHA, VbDef.KEY_ID_9, abc));
        Assert.Equal(setAbc, abc);
        Assert.True(VbApi.CLBSetKeyNotRepeat(false));
        Assert.False(VbApi.CLBGetKeyNotRepeat());
        Assert.True(VbApi.CLBSetKeyInputDisableEx(VbDef.KEY_DISABLE_UP | VbDef.KEY_DISABLE_0));
        Assert.Equal(0x10040, VbApi.CLBGetKeyInputDisableEx());
        Assert.True(VbApi.CLBSetFnButtons(false));
        Assert.False(VbApi.CLBGetFnButtons());
        Assert.True(VbApi.CLBSetInputChangeButtons(VbDef.CLB_BUTTON_ALPHAS));
        Assert.Equal(VbDef.CLB_BUTTON_ALPHAS, VbApi.CLBGetInputChangeButtons());
        // A key ID beyond 16 bits is refused before the terminal is reached.
        Assert.Throws<OverflowException>(() => VbApi.CLBSetKeyConversionTurningOver(VbDef.KEY_CONVERSION_MODE_KANA, 40000, setAbc));
    }

    [Fact]
    public void ClbSysVB_TerminalFactsAndModes()
    {
        int cpu = 0;
        short user = 0;
        char[] id = new char[32];
        Environment.SetEnvironmentVariable("DEVICE_CHARGER", "1");
        Environment.SetEnvironmentVariable("DEVICE_ID_CODE", "VB-42");
        Environment.SetEnvironmentVariable("DEVICE_USER_ID", "1234");
        Assert.True(VbApi.CLBSetCPUMode(VbDef.CLB_CPUMODE_HIGH) && VbApi.CLBGetCPUMode(ref cpu));
        Assert.Equal(VbDef.CLB_CPUMODE_HIGH, cpu);
        Assert.True(VbApi.CLBWLANDisable());
        Assert.False(VbApi.CLBWLANGet());
        Assert.True(VbApi.CLBWLANEnable());
        Assert.True(VbApi.CLBWLANGet());
        Assert.Equal(1, VbApi.CLBCheckCharger(100));
        Assert.True(VbApi.CLBGetDeviceIDCode(id));
        Assert.Equal("VB-42", new string(id).TrimEnd('\0'));
        Assert.True(VbApi.CLBGetUserIDCode(ref user));
        Assert.Equal(1234, user);
        Environment.SetEnvironmentVariable("DEVICE_CHARGER", null);
        Assert.Equal(0, VbApi.CLBCheckCharger(100));
        Assert.Equal("DirectClb: display off\nDirectClb: display on\n", NativeStderr.Of(() => { VbApi.CLBDisplayOff(); VbApi.CLBDisplayOn(); }));
    }
}
