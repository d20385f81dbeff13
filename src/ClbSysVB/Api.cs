using System.Runtime.InteropServices;

namespace ClbSysVB
{
	public class Api
	{
		
		/// <summary>
		/// This is the only place the native entry points are declared. It is private, so
		/// applications reach the library only through the static wrappers of Api below, and each
		/// import's signature can change without breaking callers.
		/// </summary>
		private class dllApi
		{
			/// <summary>
			/// Every import uses the same attributes. ExactSpelling means the entry point must
			/// match the method name exactly, with no A or W suffix lookup. SetLastError lets a
			/// caller read the native error code with Marshal.GetLastWin32Error after a false
			/// return. Read it straight away, before any other platform call overwrites it.
			/// </summary>
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetBootableButtons(int dwBootableButtons);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetBootableButtons(ref int pdwBootableButtons);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetOffMaskTime(int dwKey, int dwCard);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetOffMaskTime(ref int pdwKey, ref int pdwCard);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetPowerOnKeySenseTime(int dwTime);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetPowerOnKeySenseTime(ref int pdwTime);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetPowerOffKeySenseTime(int dwTime);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetPowerOffKeySenseTime(ref int pdwTime);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static void CLBPowerOff();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBDisablePowerOff();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBEnablePowerOff();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetPowerOff();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBAPODisable();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBAPOEnable();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBAPOGet();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static void CLBSoftReset();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetIndicator(int dwLedMode, int dwTime, int dwOnTime, int dwOffTime);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static int CLBGetIndicator();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static int CLBCheckCharger(int time_out);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBWLANDisable();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBWLANEnable();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBWLANGet();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetFnButtons(bool bFnButtons);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetFnButtons();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetInputChangeButtons(int dwInputChangeButtons);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static int CLBGetInputChangeButtons();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBPlayBuzzer(int dwType, int dwHelz, int dwTime);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBStopBuzzer();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetBuzzerVolume(int dwType, int dwBuzzerVolume);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static int CLBGetBuzzerVolume(int dwType);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetBuzzerMute(int dwType, bool bMute);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetBuzzerMute(int dwType);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetCPUMode(int dwMode);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetCPUMode(ref int pdwMode);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetDeviceIDCode([Out] char[] pdwDevID);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetUserIDCode(ref short pdwUserID);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBPlayVibrator(int dwType, int dwCount, int dwOnTime, int dwOffTime);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBStopVibrator();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetVibratorMute(int dwType, bool bMute);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetVibratorMute(int dwType);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetKeyConversionExceptFnMode(int dwKeyID, int dwKeyCode);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetKeyConversionExceptFnMode(int dwKeyID, ref int pdwKeyCode);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetKeyConversionFnMode(int dwKeyID, int dwKeyCode);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetKeyConversionFnMode(int dwKeyID, ref int pdwKeyCode);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetKeyRepeat(int[] pdwVirtualKeyCodes);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetKeyRepeat(int[] pdwVirtualKeyCodes);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetKeyRepeatFalsehood(int[] pdwVirtualKeyCodes);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetKeyRepeatFalsehood(int[] pdwVirtualKeyCodes);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetKeyConversionTurningOver(short wMode, short wKeyID, int[] pdwCodes);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetKeyConversionTurningOver(short wMode, short wKeyID, int[] pdwCodes);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetKeyNotRepeat(bool bNot);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetKeyNotRepeat();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetKeyInputDisableEx(int dwDisableBits);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static int CLBGetKeyInputDisableEx();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBSetVirtualOffMode(int dwVirtualOffMode);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static bool CLBGetVirtualOffMode(ref int pdwVirtualOffMode);
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static void CLBDisplayOff();
			[DllImport("DirectClb", CharSet=CharSet.Ansi, ExactSpelling=true, SetLastError=true)]
			public extern static void CLBDisplayOn();
		}

		/// <summary>
		/// Each wrapper below forwards its arguments unchanged to the matching import and returns
		/// the native result as is. No wrapper adds validation, retries or error translation,
		/// except the two key-conversion wrappers that narrow the key ID.
		/// </summary>
		public static bool CLBSetBootableButtons(int dwBootableButtons)
		{
			bool CLBSetBootableButtonsRet;
			CLBSetBootableButtonsRet = dllApi.CLBSetBootableButtons(dwBootableButtons);
			return CLBSetBootableButtonsRet;
		}
		/// <summary>
		/// pdwBootableButtons is passed by reference, so the native function writes the current
		/// setting into the caller's variable. Check the return value before trusting that
		/// variable.
		/// </summary>
		public static bool CLBGetBootableButtons(ref int pdwBootableButtons)
		{
			bool CLBGetBootableButtonsRet;
			CLBGetBootableButtonsRet = dllApi.CLBGetBootableButtons(ref pdwBootableButtons);
			return CLBGetBootableButtonsRet;
		}
		public static bool CLBSetOffMaskTime(int dwKey, int dwCard)
		{
			bool CLBSetOffMaskTimeRet;
			CLBSetOffMaskTimeRet = dllApi.CLBSetOffMaskTime(dwKey, dwCard);
			return CLBSetOffMaskTimeRet;
		}
		/// <summary>
		/// Both values come back through the caller's variables in a single call, so they are read
		/// together.
		/// </summary>
		public static bool CLBGetOffMaskTime(ref int pdwKey, ref int pdwCard)
		{
			bool CLBGetOffMaskTimeRet;
			CLBGetOffMaskTimeRet = dllApi.CLBGetOffMaskTime(ref pdwKey, ref pdwCard);
			return CLBGetOffMaskTimeRet;
		}
		public static bool CLBSetPowerOnKeySenseTime(int dwTime)
		{
			bool CLBSetPowerOnKeySenseTimeRet;
			CLBSetPowerOnKeySenseTimeRet = dllApi.CLBSetPowerOnKeySenseTime(dwTime);
			return CLBSetPowerOnKeySenseTimeRet;
		}
		public static bool CLBGetPowerOnKeySenseTime(ref int pdwTime)
		{
			bool CLBGetPowerOnKeySenseTimeRet;
			CLBGetPowerOnKeySenseTimeRet = dllApi.CLBGetPowerOnKeySenseTime(ref pdwTime);
			return CLBGetPowerOnKeySenseTimeRet;
		}
		public static bool CLBSetPowerOffKeySenseTime(int dwTime)
		{
			bool CLBSetPowerOffKeySenseTimeRet;
			CLBSetPowerOffKeySenseTimeRet = dllApi.CLBSetPowerOffKeySenseTime(dwTime);
			return CLBSetPowerOffKeySenseTimeRet;
		}
		public static bool CLBGetPowerOffKeySenseTime(ref int pdwTime)
		{
			bool CLBGetPowerOffKeySenseTimeRet;
			CLBGetPowerOffKeySenseTimeRet = dllApi.CLBGetPowerOffKeySenseTime(ref pdwTime);
			return CLBGetPowerOffKeySenseTimeRet;
		}
		/// <summary>
		/// Nothing is returned, so the caller cannot tell whether the power-off request was
		/// accepted.
		/// </summary>
		public static void CLBPowerOff()
		{
			dllApi.CLBPowerOff();
		}
		public static bool CLBDisablePowerOff()
		{
			bool CLBDisablePowerOffRet;
			CLBDisablePowerOffRet = dllApi.CLBDisablePowerOff();
			return CLBDisablePowerOffRet;
		}
		public static bool CLBEnablePowerOff()
		{
			bool CLBEnablePowerOffRet;
			CLBEnablePowerOffRet = dllApi.CLBEnablePowerOff();
			return CLBEnablePowerOffRet;
		}
		public static bool CLBGetPowerOff()
		{
			bool CLBGetPowerOffRet;
			CLBGetPowerOffRet = dllApi.CLBGetPowerOff();
			return CLBGetPowerOffRet;
		}
		public static bool CLBAPODisable()
		{
			bool CLBAPODisableRet;
			CLBAPODisableRet = dllApi.CLBAPODisable();
			return CLBAPODisableRet;
		}
		public static bool CLBAPOEnable()
		{
			bool CLBAPOEnableRet;
			CLBAPOEnableRet = dllApi.CLBAPOEnable();
			return CLBAPOEnableRet;
		}
		public static bool CLBAPOGet()
		{
			bool CLBAPOGetRet;
			CLBAPOGetRet = dllApi.CLBAPOGet();
			return CLBAPOGetRet;
		}
		/// <summary>
		/// This returns nothing. If the reset happens, code after this call does not get the chance
		/// to run, so save state before calling it.
		/// </summary>
		public static void CLBSoftReset()
		{
			dllApi.CLBSoftReset();
		}
		public static bool CLBSetIndicator(int dwLedMode, int dwTime, int dwOnTime, int dwOffTime)
		{
			bool CLBSetIndicatorRet;
			CLBSetIndicatorRet = dllApi.CLBSetIndicator(dwLedMode, dwTime, dwOnTime, dwOffTime);
			return CLBSetIndicatorRet;
		}
		/// <summary>
		/// The int return is the native value as is, with no bool success flag. How to read it is
		/// decided by the native library.
		/// </summary>
		public static int CLBGetIndicator()
		{
			int CLBGetIndicatorRet;
			CLBGetIndicatorRet = dllApi.CLBGetIndicator();
			return CLBGetIndicatorRet;
		}
		/// <summary>
		/// The timeout is forwarded unchanged, and the int result is the native status value, not a
		/// success flag.
		/// </summary>
		public static int CLBCheckCharger(int time_out)
		{
			int CLBCheckChargerRet;
			CLBCheckChargerRet = dllApi.CLBCheckCharger(time_out);
			return CLBCheckChargerRet;
		}
		public static bool CLBWLANDisable()
		{
			bool CLBWLANDisableRet;
			CLBWLANDisableRet = dllApi.CLBWLANDisable();
			return CLBWLANDisableRet;
		}
		public static bool CLBWLANEnable()
		{
			bool CLBWLANEnableRet;
			CLBWLANEnableRet = dllApi.CLBWLANEnable();
			return CLBWLANEnableRet;
		}
		public static bool CLBWLANGet()
		{
			bool CLBWLANGetRet;
			CLBWLANGetRet = dllApi.CLBWLANGet();
			return CLBWLANGetRet;
		}
		public static bool CLBSetFnButtons(bool bFnButtons)
		{
			bool CLBSetFnButtonsRet;
			CLBSetFnButtonsRet = dllApi.CLBSetFnButtons(bFnButtons);
			return CLBSetFnButtonsRet;
		}
		public static bool CLBGetFnButtons()
		{
			bool CLBGetFnButtonsRet;
			CLBGetFnButtonsRet = dllApi.CLBGetFnButtons();
			return CLBGetFnButtonsRet;
		}
		public static bool CLBSetInputChangeButtons(int dwInputChangeButtons)
		{
			bool CLBSetInputChangeButtonsRet;
			CLBSetInputChangeButtonsRet = dllApi.CLBSetInputChangeButtons(dwInputChangeButtons);
			return CLBSetInputChangeButtonsRet;
		}
		/// <summary>
		/// This returns the setting itself as an int, not a bool success flag, unlike most of the
		/// getters.
		/// </summary>
		public static int CLBGetInputChangeButtons()
		{
			int CLBGetInputChangeButtonsRet;
			CLBGetInputChangeButtonsRet = dllApi.CLBGetInputChangeButtons();
			return CLBGetInputChangeButtonsRet;
		}
		public static bool CLBPlayBuzzer(int dwType, int dwHelz, int dwTime)
		{
			bool CLBPlayBuzzerRet;
			CLBPlayBuzzerRet = dllApi.CLBPlayBuzzer(dwType, dwHelz, dwTime);
			return CLBPlayBuzzerRet;
		}
		public static bool CLBStopBuzzer()
		{
			bool CLBStopBuzzerRet;
			CLBStopBuzzerRet = dllApi.CLBStopBuzzer();
			return CLBStopBuzzerRet;
		}
		public static bool CLBSetBuzzerVolume(int dwType, int dwBuzzerVolume)
		{
			bool CLBSetBuzzerVolumeRet;
			CLBSetBuzzerVolumeRet = dllApi.CLBSetBuzzerVolume(dwType, dwBuzzerVolume);
			return CLBSetBuzzerVolumeRet;
		}
		/// <summary>
		/// The buzzer type selects which volume is read. The int result is the volume value from
		/// the native side.
		/// </summary>
		public static int CLBGetBuzzerVolume(int dwType)
		{
			int CLBGetBuzzerVolumeRet;
			CLBGetBuzzerVolumeRet = dllApi.CLBGetBuzzerVolume(dwType);
			return CLBGetBuzzerVolumeRet;
		}
		public static bool CLBSetBuzzerMute(int dwType, bool bMute)
		{
			bool CLBSetBuzzerMuteRet;
			CLBSetBuzzerMuteRet = dllApi.CLBSetBuzzerMute(dwType, bMute);
			return CLBSetBuzzerMuteRet;
		}
		public static bool CLBGetBuzzerMute(int dwType)
		{
			bool CLBGetBuzzerMuteRet;
			CLBGetBuzzerMuteRet = dllApi.CLBGetBuzzerMute(dwType);
			return CLBGetBuzzerMuteRet;
		}
		public static bool CLBSetCPUMode(int dwMode)
		{
			bool CLBSetCPUModeRet;
			CLBSetCPUModeRet = dllApi.CLBSetCPUMode(dwMode);
			return CLBSetCPUModeRet;
		}
		public static bool CLBGetCPUMode(ref int pdwMode)
		{
			bool CLBGetCPUModeRet;
			CLBGetCPUModeRet = dllApi.CLBGetCPUMode(ref pdwMode);
			return CLBGetCPUModeRet;
		}
		/// <summary>
		/// The caller must supply an array long enough for the native function to fill.
		/// </summary>
		public static bool CLBGetDeviceIDCode(char[] pdwDevID)
		{
			bool CLBGetDeviceIDCodeRet;
			CLBGetDeviceIDCodeRet = dllApi.CLBGetDeviceIDCode(pdwDevID);
			return CLBGetDeviceIDCodeRet;
		}
		/// <summary>
		/// The ID is a 16-bit value returned through the caller's variable.
		/// </summary>
		public static bool CLBGetUserIDCode(ref short pdwUserID)
		{
			bool CLBGetUserIDCodeRet;
			CLBGetUserIDCodeRet = dllApi.CLBGetUserIDCode(ref pdwUserID);
			return CLBGetUserIDCodeRet;
		}
		public static bool CLBPlayVibrator(int dwType, int dwCount, int dwOnTime, int dwOffTime)
		{
			bool CLBPlayVibratorRet;
			CLBPlayVibratorRet = dllApi.CLBPlayVibrator(dwType, dwCount, dwOnTime, dwOffTime);
			return CLBPlayVibratorRet;
		}
		public static bool CLBStopVibrator()
		{
			bool CLBStopVibratorRet;
			CLBStopVibratorRet = dllApi.CLBStopVibrator();
			return CLBStopVibratorRet;
		}
		public static bool CLBSetVibratorMute(int dwType, bool bMute)
		{
			bool CLBSetVibratorMuteRet;
			CLBSetVibratorMuteRet = dllApi.CLBSetVibratorMute(dwType, bMute);
			return CLBSetVibratorMuteRet;
		}
		public static bool CLBGetVibratorMute(int dwType)
		{
			bool CLBGetVibratorMuteRet;
			CLBGetVibratorMuteRet = dllApi.CLBGetVibratorMute(dwType);
			return CLBGetVibratorMuteRet;
		}
		public static bool CLBSetKeyConversionExceptFnMode(int dwKeyID, int dwKeyCode)
		{
			bool CLBSetKeyConversionExceptFnModeRet;
			CLBSetKeyConversionExceptFnModeRet = dllApi.CLBSetKeyConversionExceptFnMode(dwKeyID, dwKeyCode);
			return CLBSetKeyConversionExceptFnModeRet;
		}
		public static bool CLBGetKeyConversionExceptFnMode(int dwKeyID, ref int pdwKeyCode)
		{
			bool CLBGetKeyConversionExceptFnModeRet;
			CLBGetKeyConversionExceptFnModeRet = dllApi.CLBGetKeyConversionExceptFnMode(dwKeyID, ref pdwKeyCode);
			return CLBGetKeyConversionExceptFnModeRet;
		}
		public static bool CLBSetKeyConversionFnMode(int dwKeyID, int dwKeyCode)
		{
			bool CLBSetKeyConversionFnModeRet;
			CLBSetKeyConversionFnModeRet = dllApi.CLBSetKeyConversionFnMode(dwKeyID, dwKeyCode);
			return CLBSetKeyConversionFnModeRet;
		}
		public static bool CLBGetKeyConversionFnMode(int dwKeyID, ref int pdwKeyCode)
		{
			bool CLBGetKeyConversionFnModeRet;
			CLBGetKeyConversionFnModeRet = dllApi.CLBGetKeyConversionFnMode(dwKeyID, ref pdwKeyCode);
			return CLBGetKeyConversionFnModeRet;
		}
		/// <summary>
		/// The array is handed to the native function as is; the wrapper never checks its length or
		/// contents.
		/// </summary>
		public static bool CLBSetKeyRepeat(int[] pdwVirtualKeyCodes)
		{
			bool CLBSetKeyRepeatRet;
			CLBSetKeyRepeatRet = dllApi.CLBSetKeyRepeat(pdwVirtualKeyCodes);
			return CLBSetKeyRepeatRet;
		}
		/// <summary>
		/// The caller allocates the array, and the native function fills it in place because int
		/// arrays are pinned.
		/// </summary>
		public static bool CLBGetKeyRepeat(int[] pdwVirtualKeyCodes)
		{
			bool CLBGetKeyRepeatRet;
			CLBGetKeyRepeatRet = dllApi.CLBGetKeyRepeat(pdwVirtualKeyCodes);
			return CLBGetKeyRepeatRet;
		}
		public static bool CLBSetKeyRepeatFalsehood(int[] pdwVirtualKeyCodes)
		{
			bool CLBSetKeyRepeatFalsehoodRet;
			CLBSetKeyRepeatFalsehoodRet = dllApi.CLBSetKeyRepeatFalsehood(pdwVirtualKeyCodes);
			return CLBSetKeyRepeatFalsehoodRet;
		}
		public static bool CLBGetKeyRepeatFalsehood(int[] pdwVirtualKeyCodes)
		{
			bool CLBGetKeyRepeatFalsehoodRet;
			CLBGetKeyRepeatFalsehoodRet = dllApi.CLBGetKeyRepeatFalsehood(pdwVirtualKeyCodes);
			return CLBGetKeyRepeatFalsehoodRet;
		}
		/// <summary>
		/// The public signature takes the key ID as int while the native import takes short. The
		/// narrowing is done here, so callers never see the short type.
		/// </summary>
		public static bool CLBSetKeyConversionTurningOver(short wMode, int dwKeyID, int[] pdwCodes)
		{
			bool CLBSetKeyConversionTurningOverRet;
			// The cast is checked, so a key ID outside -32768..32767 throws OverflowException
			// before the native call runs. For example, 40000 throws, while 300 passes through as
			// the short 300. Callers pass an int here, but the native entry point takes a 16-bit
			// key ID.
			CLBSetKeyConversionTurningOverRet = dllApi.CLBSetKeyConversionTurningOver(wMode, checked((short)dwKeyID), pdwCodes);
			return CLBSetKeyConversionTurningOverRet;
		}
		public static bool CLBGetKeyConversionTurningOver(short wMode, int dwKeyID, int[] pdwCodes)
		{
			bool CLBGetKeyConversionTurningOverRet;
			// The same checked narrowing applies as in the setter: an out-of-range key ID throws
			// OverflowException instead of silently wrapping to a different key.
			CLBGetKeyConversionTurningOverRet = dllApi.CLBGetKeyConversionTurningOver(wMode, checked((short)dwKeyID), pdwCodes);
			return CLBGetKeyConversionTurningOverRet;
		}
		public static bool CLBSetKeyNotRepeat(bool bNot)
		{
			bool CLBSetKeyNotRepeatRet;
			CLBSetKeyNotRepeatRet = dllApi.CLBSetKeyNotRepeat(bNot);
			return CLBSetKeyNotRepeatRet;
		}
		public static bool CLBGetKeyNotRepeat()
		{
			bool CLBGetKeyNotRepeatRet;
			CLBGetKeyNotRepeatRet = dllApi.CLBGetKeyNotRepeat();
			return CLBGetKeyNotRepeatRet;
		}
		public static bool CLBSetKeyInputDisableEx(int dwDisableBits)
		{
			bool CLBSetKeyInputDisableExRet;
			CLBSetKeyInputDisableExRet = dllApi.CLBSetKeyInputDisableEx(dwDisableBits);
			return CLBSetKeyInputDisableExRet;
		}
		/// <summary>
		/// This returns the current disable bits directly as an int, not a success flag.
		/// </summary>
		public static int CLBGetKeyInputDisableEx()
		{
			int CLBGetKeyInputDisableExRet;
			CLBGetKeyInputDisableExRet = dllApi.CLBGetKeyInputDisableEx();
			return CLBGetKeyInputDisableExRet;
		}
		public static bool CLBSetVirtualOffMode(int dwVirtualOffMode)
		{
			bool CLBSetVirtualOffModeRet;
			CLBSetVirtualOffModeRet = dllApi.CLBSetVirtualOffMode(dwVirtualOffMode);
			return CLBSetVirtualOffModeRet;
		}
		/// <summary>
		/// The current mode is written into the caller's variable; the bool reports whether the
		/// call succeeded.
		/// </summary>
		public static bool CLBGetVirtualOffMode(ref int pdwVirtualOffMode)
		{
			bool CLBGetVirtualOffModeRet;
			CLBGetVirtualOffModeRet = dllApi.CLBGetVirtualOffMode(ref pdwVirtualOffMode);
			return CLBGetVirtualOffModeRet;
		}
        /// <summary>
        /// Nothing is returned, so a failure to switch the display off or on is not visible to
        /// managed code.
        /// </summary>
        public static void CLBDisplayOff()
        {
            dllApi.CLBDisplayOff();
        }
        public static void CLBDisplayOn()
        {
            dllApi.CLBDisplayOn();
        }

	}
}
