/*
 * Exposes functions of the native DirectClb library to managed code as public static methods of
 * Api. Each DllImport declaration sits in the private nested class. Each public method forwards
 * its arguments to the matching declaration and returns its result, so callers never reach the
 * imports directly. The only exception is the pair of turning-over key-conversion methods, which
 * narrow the key ID first. Data moves by value, through ref parameters, or through arrays the
 * native side reads or fills, and no state is kept on the managed side.
 */
using System.Runtime.InteropServices;

namespace ClbSysVB
{
	/// <summary>
	/// Api has no fields and every member is static, so no instance is ever needed to make these
	/// calls.
	/// </summary>
	public class Api
	{
		
		/// <summary>
		/// Keeping the extern declarations private makes the public wrappers below the only entry
		/// points. Any change to a native signature has to be made both here and in the matching
		/// wrapper, and the parameter types must stay in step.
		/// </summary>
		private class dllApi
		{
			/// <summary>
			/// Every import in this class uses the same attribute settings. The runtime loads
			/// DirectClb by that name, adding the .dll extension on Windows. ExactSpelling stops it
			/// from searching for A- or W-suffixed entry points. SetLastError keeps the native
			/// error code so Marshal.GetLastWin32Error can read it after the call. By default a
			/// bool return or parameter is marshalled as a 4-byte Win32 BOOL.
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
		/// Each wrapper from here on passes through directly: same arguments, same return value,
		/// and no checks on ranges or nulls. Whatever the caller supplies reaches the native
		/// library unchanged.
		/// </summary>
		public static bool CLBSetBootableButtons(int dwBootableButtons)
		{
			return dllApi.CLBSetBootableButtons(dwBootableButtons);
		}
		/// <summary>
		/// The ref is forwarded rather than copied into a local, so the caller's own variable
		/// receives the native value.
		/// </summary>
		public static bool CLBGetBootableButtons(ref int pdwBootableButtons)
		{
			return dllApi.CLBGetBootableButtons(ref pdwBootableButtons);
		}
		public static bool CLBSetOffMaskTime(int dwKey, int dwCard)
		{
			return dllApi.CLBSetOffMaskTime(dwKey, dwCard);
		}
		public static bool CLBGetOffMaskTime(ref int pdwKey, ref int pdwCard)
		{
			return dllApi.CLBGetOffMaskTime(ref pdwKey, ref pdwCard);
		}
		public static bool CLBSetPowerOnKeySenseTime(int dwTime)
		{
			return dllApi.CLBSetPowerOnKeySenseTime(dwTime);
		}
		public static bool CLBGetPowerOnKeySenseTime(ref int pdwTime)
		{
			return dllApi.CLBGetPowerOnKeySenseTime(ref pdwTime);
		}
		public static bool CLBSetPowerOffKeySenseTime(int dwTime)
		{
			return dllApi.CLBSetPowerOffKeySenseTime(dwTime);
		}
		public static bool CLBGetPowerOffKeySenseTime(ref int pdwTime)
		{
			return dllApi.CLBGetPowerOffKeySenseTime(ref pdwTime);
		}
		/// <summary>
		/// Because the native call returns void, this wrapper reports nothing either. A caller that
		/// needs to know about failure has to read Marshal.GetLastWin32Error itself.
		/// </summary>
		public static void CLBPowerOff()
		{
			dllApi.CLBPowerOff();
		}
		public static bool CLBDisablePowerOff()
		{
			return dllApi.CLBDisablePowerOff();
		}
		public static bool CLBEnablePowerOff()
		{
			return dllApi.CLBEnablePowerOff();
		}
		public static bool CLBGetPowerOff()
		{
			return dllApi.CLBGetPowerOff();
		}
		public static bool CLBAPODisable()
		{
			return dllApi.CLBAPODisable();
		}
		public static bool CLBAPOEnable()
		{
			return dllApi.CLBAPOEnable();
		}
		public static bool CLBAPOGet()
		{
			return dllApi.CLBAPOGet();
		}
		/// <summary>
		/// Like CLBPowerOff, this wrapper has no result to check.
		/// </summary>
		public static void CLBSoftReset()
		{
			dllApi.CLBSoftReset();
		}
		public static bool CLBSetIndicator(int dwLedMode, int dwTime, int dwOnTime, int dwOffTime)
		{
			return dllApi.CLBSetIndicator(dwLedMode, dwTime, dwOnTime, dwOffTime);
		}
		/// <summary>
		/// The indicator state comes back as a raw int and is not decoded here.
		/// </summary>
		public static int CLBGetIndicator()
		{
			return dllApi.CLBGetIndicator();
		}
		/// <summary>
		/// time_out goes through unchanged, with no unit conversion or clamping on this side.
		/// </summary>
		public static int CLBCheckCharger(int time_out)
		{
			return dllApi.CLBCheckCharger(time_out);
		}
		public static bool CLBWLANDisable()
		{
			return dllApi.CLBWLANDisable();
		}
		public static bool CLBWLANEnable()
		{
			return dllApi.CLBWLANEnable();
		}
		public static bool CLBWLANGet()
		{
			return dllApi.CLBWLANGet();
		}
		public static bool CLBSetFnButtons(bool bFnButtons)
		{
			return dllApi.CLBSetFnButtons(bFnButtons);
		}
		public static bool CLBGetFnButtons()
		{
			return dllApi.CLBGetFnButtons();
		}
		public static bool CLBSetInputChangeButtons(int dwInputChangeButtons)
		{
			return dllApi.CLBSetInputChangeButtons(dwInputChangeButtons);
		}
		public static int CLBGetInputChangeButtons()
		{
			return dllApi.CLBGetInputChangeButtons();
		}
		public static bool CLBPlayBuzzer(int dwType, int dwHelz, int dwTime)
		{
			return dllApi.CLBPlayBuzzer(dwType, dwHelz, dwTime);
		}
		public static bool CLBStopBuzzer()
		{
			return dllApi.CLBStopBuzzer();
		}
		public static bool CLBSetBuzzerVolume(int dwType, int dwBuzzerVolume)
		{
			return dllApi.CLBSetBuzzerVolume(dwType, dwBuzzerVolume);
		}
		/// <summary>
		/// Volume is returned as an int result, unlike the mute getter, which returns a bool.
		/// </summary>
		public static int CLBGetBuzzerVolume(int dwType)
		{
			return dllApi.CLBGetBuzzerVolume(dwType);
		}
		public static bool CLBSetBuzzerMute(int dwType, bool bMute)
		{
			return dllApi.CLBSetBuzzerMute(dwType, bMute);
		}
		public static bool CLBGetBuzzerMute(int dwType)
		{
			return dllApi.CLBGetBuzzerMute(dwType);
		}
		public static bool CLBSetCPUMode(int dwMode)
		{
			return dllApi.CLBSetCPUMode(dwMode);
		}
		public static bool CLBGetCPUMode(ref int pdwMode)
		{
			return dllApi.CLBGetCPUMode(ref pdwMode);
		}
		/// <summary>
		/// The caller's own array is the buffer that [Out] fills, so its contents after the call
		/// are the native output. Its size must be chosen by the caller.
		/// </summary>
		public static bool CLBGetDeviceIDCode(char[] pdwDevID)
		{
			return dllApi.CLBGetDeviceIDCode(pdwDevID);
		}
		/// <summary>
		/// The short must match the 16-bit native parameter, since a ref cannot be widened.
		/// </summary>
		public static bool CLBGetUserIDCode(ref short pdwUserID)
		{
			return dllApi.CLBGetUserIDCode(ref pdwUserID);
		}
		public static bool CLBPlayVibrator(int dwType, int dwCount, int dwOnTime, int dwOffTime)
		{
			return dllApi.CLBPlayVibrator(dwType, dwCount, dwOnTime, dwOffTime);
		}
		public static bool CLBStopVibrator()
		{
			return dllApi.CLBStopVibrator();
		}
		public static bool CLBSetVibratorMute(int dwType, bool bMute)
		{
			return dllApi.CLBSetVibratorMute(dwType, bMute);
		}
		public static bool CLBGetVibratorMute(int dwType)
		{
			return dllApi.CLBGetVibratorMute(dwType);
		}
		public static bool CLBSetKeyConversionExceptFnMode(int dwKeyID, int dwKeyCode)
		{
			return dllApi.CLBSetKeyConversionExceptFnMode(dwKeyID, dwKeyCode);
		}
		public static bool CLBGetKeyConversionExceptFnMode(int dwKeyID, ref int pdwKeyCode)
		{
			return dllApi.CLBGetKeyConversionExceptFnMode(dwKeyID, ref pdwKeyCode);
		}
		public static bool CLBSetKeyConversionFnMode(int dwKeyID, int dwKeyCode)
		{
			return dllApi.CLBSetKeyConversionFnMode(dwKeyID, dwKeyCode);
		}
		public static bool CLBGetKeyConversionFnMode(int dwKeyID, ref int pdwKeyCode)
		{
			return dllApi.CLBGetKeyConversionFnMode(dwKeyID, ref pdwKeyCode);
		}
		/// <summary>
		/// The array passes through unchanged. For the Set calls it carries key codes in, and for
		/// the Get calls below it receives them.
		/// </summary>
		public static bool CLBSetKeyRepeat(int[] pdwVirtualKeyCodes)
		{
			return dllApi.CLBSetKeyRepeat(pdwVirtualKeyCodes);
		}
		public static bool CLBGetKeyRepeat(int[] pdwVirtualKeyCodes)
		{
			return dllApi.CLBGetKeyRepeat(pdwVirtualKeyCodes);
		}
		public static bool CLBSetKeyRepeatFalsehood(int[] pdwVirtualKeyCodes)
		{
			return dllApi.CLBSetKeyRepeatFalsehood(pdwVirtualKeyCodes);
		}
		public static bool CLBGetKeyRepeatFalsehood(int[] pdwVirtualKeyCodes)
		{
			return dllApi.CLBGetKeyRepeatFalsehood(pdwVirtualKeyCodes);
		}
		/// <summary>
		/// The public signature takes the key ID as int while the native import takes short. The
		/// narrowing is done here, so callers never narrow the key ID themselves.
		/// </summary>
		public static bool CLBSetKeyConversionTurningOver(short wMode, int dwKeyID, int[] pdwCodes)
		{
			// checked makes the cast throw OverflowException for key IDs outside -32768..32767
			// instead of wrapping. For example, 5 goes through as 5, while 40000 throws before the
			// native function is reached; an unchecked cast would have sent -25536.
			return dllApi.CLBSetKeyConversionTurningOver(wMode, checked((short)dwKeyID), pdwCodes);
		}
		public static bool CLBGetKeyConversionTurningOver(short wMode, int dwKeyID, int[] pdwCodes)
		{
			// Same narrowing as the setter. Keeping both checked means a key ID accepted by one is
			// accepted by the other.
			return dllApi.CLBGetKeyConversionTurningOver(wMode, checked((short)dwKeyID), pdwCodes);
		}
		public static bool CLBSetKeyNotRepeat(bool bNot)
		{
			return dllApi.CLBSetKeyNotRepeat(bNot);
		}
		public static bool CLBGetKeyNotRepeat()
		{
			return dllApi.CLBGetKeyNotRepeat();
		}
		/// <summary>
		/// The disable bits travel as one int mask, so combining or testing individual bits is left
		/// to the caller.
		/// </summary>
		public static bool CLBSetKeyInputDisableEx(int dwDisableBits)
		{
			return dllApi.CLBSetKeyInputDisableEx(dwDisableBits);
		}
		/// <summary>
		/// The getter hands back the same mask form directly as its result.
		/// </summary>
		public static int CLBGetKeyInputDisableEx()
		{
			return dllApi.CLBGetKeyInputDisableEx();
		}
		/// <summary>
		/// The mode is passed by value here, while its getter below returns it through a ref
		/// parameter.
		/// </summary>
		public static bool CLBSetVirtualOffMode(int dwVirtualOffMode)
		{
			return dllApi.CLBSetVirtualOffMode(dwVirtualOffMode);
		}
		public static bool CLBGetVirtualOffMode(ref int pdwVirtualOffMode)
		{
			return dllApi.CLBGetVirtualOffMode(ref pdwVirtualOffMode);
		}
        /// <summary>
        /// Like the power-off and soft-reset wrappers, these display wrappers return void, so the
        /// caller gets no success indication from the result.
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
