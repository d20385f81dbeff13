/*
 * Declares P/Invoke bindings to the native IMGdecodece.dll, together with the enums and structs
 * those calls exchange. Every entry point is a static extern returning an int status, and results
 * come back through ref parameters, caller-allocated char, int or byte arrays, or structs passed
 * by reference. The class keeps no fields, so whatever state the calls share is held on the native
 * side. The enums number their members by position and the structs lay out fields in declaration
 * order, so reordering or inserting members changes what the native library receives.
 */
using System;
using System.Runtime.InteropServices;

namespace CalibCs
{
/// <summary>
/// Holds only static extern declarations, so callers use it without creating an instance.
/// </summary>
public class TDdecodeCe
{
	#region ErrorMessage
	/// <summary>
	/// The error code is a plain int, so a Result_t value must be cast before it is passed. No
	/// buffer length is sent, so the caller must size ptcErrorMsg large enough for whatever text
	/// the native side writes.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetErrorMessage([Out] char[] ptcErrorMsg, int nError);
	#endregion

	#region Connection
	[DllImport("IMGdecodece.dll")]
	public static extern int TDConnect();
	[DllImport("IMGdecodece.dll")]
	public static extern int TDDisconnect();
	#endregion

	#region API Revision
	/// <summary>
	/// As with TDGetErrorMessage, no length travels with ptcRev, so its size is entirely the
	/// caller's choice.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetAPIRevision([Out] char[] ptcRev);
	#endregion

	#region Illumination
	/// <summary>
	/// A C# bool parameter is marshalled by default as a 4-byte Win32 BOOL, which is the case for
	/// every bool argument in this class.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDAimerOn(bool bEnable);
	[DllImport("IMGdecodece.dll")]
	public static extern int TDLightsOn(bool bEnable);
	#endregion

	#region ImageAcquisition
	/// <summary>
	/// The region arguments come in top, left, right, bottom order, unlike RECT's left, top, right,
	/// bottom, so positional arguments are easy to swap. pdwSize is passed by reference so the
	/// native side can both read and update it. fpProgress is a raw pointer: a managed delegate
	/// must be converted with Marshal.GetFunctionPointerForDelegate and kept alive for as long as
	/// native code may call it.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetImage(byte[] pImageBuffer, ref uint pdwSize, ushort nTop, ushort nLeft, ushort nRight, ushort nBottom, ushort nSkip, ushort nBits, FileFormat_t nFormat, ushort nWhiteValue, ushort nExposeAttempts, ushort nGap, bool Invert, IntPtr fpProgress);
	/// <summary>
	/// The requested count is passed separately from pBuffer, so the caller must keep
	/// dwNumberToRead within the array's length. pNumBytesRead receives the count actually read.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetImageData(uint dwNumberToRead, byte[] pBuffer, ref uint pNumBytesRead);
	/// <summary>
	/// The format is taken as a uint rather than FileFormat_t, so a cast is needed; for example,
	/// FF_RAW_GRAY becomes 1.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDMakeImageFile(string pFileName, byte[] pBuffer, uint dwSize, ushort nWidth, ushort nHeight, uint dwFormat);
	#endregion
	#region ImageStreaming
	/// <summary>
	/// The region goes by reference as a RECT, while the flip flag is a uint rather than a bool.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDImageStreamInit(ushort nSkip, ref RECT imgRect, uint bFlip);
	[DllImport("IMGdecodece.dll")]
	public static extern int TDImageStreamStart();
	/// <summary>
	/// Both the buffer and its size are supplied by the caller, and the size is passed by reference
	/// so the call can report back through it.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDImageStreamRead(byte[] pImageBuffer, ref uint pdwSize);
	[DllImport("IMGdecodece.dll")]
	public static extern int TDImageStreamStop();

	#endregion
	#region ExposureControl
	/// <summary>
	/// The descriptor struct is passed by reference, so its sequential field layout is what the
	/// native code sees.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDStartIntellImgXfer(ref IntellImgDesc_t pImageDesc);

	/// <summary>
	/// C# requires ref arguments to be definitely assigned, so the caller must initialise all three
	/// ushort variables before the call, even though the call fills them in.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetImagerInfo(ref ushort pnCols, ref ushort pnRows, ref ushort pnBits);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupImager(SetupType_t SetupType, ref ImagerSetup_t pImagerSetup);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDAcquireImage(ref ImagerSetup_t pImagerSetup);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetLastImageSize(ref ushort pnCols, ref ushort pnRows, ref uint pdwSize);

	/// <summary>
	/// The mode is a plain int even though ExposureMode_t exists, so callers cast the enum; for
	/// example, EXP_MODE_ONCHIP is passed as 1.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetExposureMode(int ExpMode);

	/// <summary>
	/// ExposureSettings_t is passed by reference and is read the same way by TDGetExposureSettings,
	/// so the two calls share one 15-int layout.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetExposureSettings(ref ExposureSettings_t pExpSettings);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetExposureSettings(ref ExposureSettings_t pExpSettings);
	#endregion

	#region Decoding
	/// <summary>
	/// The getter returns the enabled flag in an int, while TDSetDecodeCenteringWindow takes a
	/// bool; this getter/setter split recurs throughout the class.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetDecodeCenteringWindow(SetupType_t SetupType, ref int pbEnabled, ref RECT pIntersectRect);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetDecodeTime(ref uint pdwTime);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetMaxMessageChars(ref ushort pnChars);

	/// <summary>
	/// Four separate caller-allocated arrays receive the message and its identifiers. Only pnLength
	/// comes back as a count, so each array's capacity is the caller's responsibility.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetMessage([Out] char[] ptcMessage, [Out] char[] ptcCodeID, [Out] char[] ptcAIMID, [Out] char[] ptcSymModifier, ref ushort pnLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetPrintWeight(SetupType_t SetupType, ref ushort pnPrintWeight);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetDecodeCenteringWindow(bool bEnable, ref RECT pIntersectRect);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetPrintWeight(ushort nPrintWeight);

	/// <summary>
	/// Unlike TDGetMessage, the code ID, AIM ID and modifier arrive here as single chars by
	/// reference rather than as arrays. dwTime is unsigned, and fpCallBack carries the same
	/// delegate-lifetime rule as the other IntPtr callbacks.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDWaitForDecode(uint dwTime, [Out] char[] ptcMessage, ref char ptcCodeID, ref char ptcAimId, ref char ptcSymModifier, ref ushort pnLength, IntPtr fpCallBack);

	/// <summary>
	/// The separator is a single char by reference, mirroring the by-value char accepted by
	/// TDSetDecodeMode.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetDecodeMode(ref ushort wMode, ref ushort wNum, ref char tcSeparator);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetDecodeMode(ushort wMode, ushort wNum, char tcSeparator);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetIndicator(ref ushort pwLED, ref ushort pwBuzzer);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetIndicator(ushort wLED, ushort wBuzzer);
	#endregion

	#region Symbology
	/// <summary>
	/// int arrays are blittable and pinned during the call, so anything the native side writes to
	/// pSymbology is visible in the managed array without an [Out] attribute.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDDefaultSymbology(int[] pSymbology);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDDisableSymbology(int[] pSymbology);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDEnableSymbology(int[] pSymbology);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDEnableSymbologyAll();

	[DllImport("IMGdecodece.dll")]
	public static extern int TDDisableSymbologyAll();

	/// <summary>
	/// pbEnabled is an int array, so the caller must size it for every entry the native side fills.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupAll(SetupType_t SetupType, int[] pbEnabled);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupAusPost(SetupType_t SetupType, ref int pbEnabled);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupAztec(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupBPO(SetupType_t SetupType, ref int pbEnabled);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCanPost(SetupType_t SetupType, ref int pbEnabled);

	/// <summary>
	/// The getter lists the lengths before the flags, while TDSetupCodabar takes the flags first
	/// and the lengths last. Because arguments are positional, copying values between the two calls
	/// needs care.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCodabar(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength, ref int pbSSXmit, ref int pbCheckCharOn, ref int pbXmitCheckChar);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCodablock(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCode11(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength, ref int pbTwoCheckDigits);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCode128(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCode39(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength, ref int pbSSXmit, ref int pbFullAscii, ref int pbAppend, ref int pbCheckCharOn, ref int pbXmitCheckChar);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCode49(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCode93(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupComposite(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupCompositeEx(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength, ref int pbCompositeOnUpcEan);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupDataMatrix(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupDutchPost(SetupType_t SetupType, ref int pbEnabled);

	/// <summary>
	/// The getter order is XmitCheckChar, AddendaReq, Separator, 2Digit, 5Digit, but TDSetupEAN13
	/// expects XmitCheckChar, 2Digit, 5Digit, AddendaReq, Separator. Passing values across in
	/// getter order would silently swap flags. EAN8 follows the same pattern.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupEAN13(SetupType_t SetupType, ref int pbEnabled, ref int bXmitCheckChar, ref int pAddendaReq, ref int bAddendaSeparator, ref int bAddenda2Digit, ref int bAddenda5Digit);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupEAN8(SetupType_t SetupType, ref int pbEnabled, ref int bXmitCheckChar, ref int pAddendaReq, ref int bAddendaSeparator, ref int bAddenda2Digit, ref int bAddenda5Digit);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupIATA25(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupInt25(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength, ref int pbCheckDigitOn, ref int pbXmitCheckDigit);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupISBT(SetupType_t SetupType, ref int pbEnabled);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupJapost(SetupType_t SetupType, ref int pbEnabled);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupMaxicode(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength, ref int pbCarrierMsgOnly);

	/// <summary>
	/// The six flags appear in the same order here as in TDSetupMesa, so they can be passed across
	/// positionally.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupMesa(SetupType_t SetupType, ref int pUMSEnabled, ref int pEMSEnabled, ref int p3MSEnabled, ref int p1MSEnabled, ref int pIMSEnabled, ref int p9MSEnabled);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupMicroPDF(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupMSI(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength, ref int pbXmitCheckChar);

	/// <summary>
	/// The font and direction come back as enums by reference, and the four text fields go to
	/// caller-allocated [Out] arrays with no lengths sent.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupOCR(SetupType_t SetupType, ref OCRMode_t pnFont, [Out] char[] ptcTemplate, [Out] char[] ptcGroupG, [Out] char[] ptcGroupH, [Out] char[] ptcCheckChar, ref OCRDirection_t pnDirection);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupPDF417(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupPlanet(SetupType_t SetupType, ref int pbEnabled, ref int pbXmitCheckDigit);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupPostnet(SetupType_t SetupType, ref int pbEnabled, ref int pbXmitCheckDigit);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupQR(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupRSS(SetupType_t SetupType, ref int pbEnabled, ref ushort pbMinLength, ref ushort pbMaxLength);

	/// <summary>
	/// The getter ends with XmitNumSys, while TDSetupUPCA places it second and moves AddendaReq and
	/// Separator to the end.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupUPCA(SetupType_t SetupType, ref int pbEnabled, ref int pbXmitCheckDigit, ref int pbAddendaReq, ref int pbAddendaSeparator, ref int pbAddenda2Digit, ref int pbAddenda5Digit, ref int pbXmitNumSys);

	/// <summary>
	/// The getter reports two enable flags, E0 and E1, which TDSetupUPCE does not take. Its other
	/// flags also follow a different order from the setter.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetSetupUPCE(SetupType_t SetupType, ref int pbE0Enabled, ref int pbE1Enabled, ref int pbXmitCheckDigit, ref int pbAddendaReq, ref int pbExpandVersionE, ref int pbAddendaSeparator, ref int pbAddenda2Digit, ref int pbAddenda5Digit, ref int pbXmitNumSys);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupAztec(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupCodabar(bool bSSXmit, bool bCheckCharOn, bool bXmitCheckChar, ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupCodablock(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupCode11(bool bTwoCheckDigits, ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupCode128(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupCode39(bool bSSXmit, bool bCheckCharOn, bool bXmitCheckChar, bool bFullAscii, bool bAppend, ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupCode49(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupCode93(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupComposite(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupCompositeEx(ushort nMinLength, ushort nMaxLength, bool bCompositeOnUpcEan);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupDataMatrix(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupEAN13(bool bXmitCheckChar, bool bAddenda2Digit, bool bAddenda5Digit, bool bAddendaReq, bool bAddendaSeparator);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupEAN8(bool bXmitCheckChar, bool bAddenda2Digit, bool bAddenda5Digit, bool bAddendaReq, bool bAddendaSeparator);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupIATA25(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupInt25(bool bCheckDigitOn, bool bXmitCheckDigit, ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupMaxicode(bool bCarrierMsgOnly, ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupMesa(bool pUMSEnabled, bool pEMSEnabled, bool p3MSEnabled, bool p1MSEnabled, bool pIMSEnabled, bool p9MSEnabled);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupMicroPDF(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupMSI(ushort nMinLength, ushort nMaxLength, bool bXmitCheckChar);

	/// <summary>
	/// These char arrays carry no [Out] attribute, so they are marshalled only into the native
	/// call.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupOCR(OCRMode_t nFont, char[] ptcTemplate, char[] ptcGroupG, char[] ptcGroupH, char[] ptcCheckChar, OCRDirection_t nDirection);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupPDF417(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupPlanet(bool bXmitCheckDigit);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupPostnet(bool bXmitCheckDigit);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupQR(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupRSS(ushort nMinLength, ushort nMaxLength);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupUPCA(bool bXmitCheckDigit, bool bXmitNumSys, bool bAddenda2Digit, bool bAddenda5Digit, bool bAddendaReq, bool bAddendaSeparator);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetupUPCE(bool bXmitCheckDigit, bool bXmitNumSys, bool bExpandVersionE, bool bAddenda2Digit, bool bAddenda5Digit, bool bAddendaReq, bool bAddendaSeparator);
	#endregion

	#region Configuration
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetLEDIntensity(ref ushort wAimLED, ref ushort wIllumLED);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetLEDIntensity(ushort wAimLED, ushort wIllumLED);

	/// <summary>
	/// The scan mode is a plain int in both directions, with no enum attached.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDGetScanMode(ref int pScanMode);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDSetScanMode(int dwScanMode);

	/// <summary>
	/// The path is passed as a managed string, which is marshalled according to the default
	/// DllImport character set.
	/// </summary>
	[DllImport("IMGdecodece.dll")]
	public static extern int TDSaveConfigFile(string pFileName);

	[DllImport("IMGdecodece.dll")]
	public static extern int TDLoadConfigFile(string pFileName);
	#endregion
}
/// <summary>
/// Numbered by position, from OCR_DISABLED = 0 to OCR_MICR_UNSUPPORTED = 4.
/// </summary>
public enum OCRMode_t
{
	OCR_DISABLED,
	OCR_A,
	OCR_B,
	OCR_MONEY,
	OCR_MICR_UNSUPPORTED
}

/// <summary>
/// SETUP_TYPE_DEFAULT is 0 and SETUP_TYPE_CURRENT is 1. Every TDGetSetup* call takes one of these
/// to choose which of the two setting sets it reads.
/// </summary>
public enum SetupType_t
{
	SETUP_TYPE_DEFAULT,
	SETUP_TYPE_CURRENT
}

public enum ScanIlluminat_t
{
	SCAN_ILLUM_AIMER_OFF,
	SCAN_ILLUM_ONLY_ON,
	SCAN_AIMER_ONLY_ON,
	SCAN_ILLUM_AIMER_ON
}

/// <summary>
/// Only RESULT_INITIALIZE has an explicit value (-1); the rest count up from it, so RESULT_SUCCESS
/// is 0, RESULT_ERR_NODECODE is 10 and RESULT_ERR_NONEWDECODE is 24. Inserting a member shifts
/// every later value. The extern methods return int rather than this type, so callers cast to
/// compare.
/// </summary>
public enum Result_t
{
	RESULT_INITIALIZE = -1,
	RESULT_SUCCESS,
	RESULT_ERR_BADFILENAME,
	RESULT_ERR_BADPORT,
	RESULT_ERR_BADREGION,
	RESULT_ERR_DRIVER,
	RESULT_ERR_ENGINEBUSY,
	RESULT_ERR_FILE,
	RESULT_ERR_FILEINCOMPATIBLE,
	RESULT_ERR_FILEINVALID,
	RESULT_ERR_MEMORY,
	RESULT_ERR_NODECODE,
	RESULT_ERR_NODRIVER,
	RESULT_ERR_NOIMAGE,
	RESULT_ERR_NORESPONSE,
	RESULT_ERR_NOTCONNECTED,
	RESULT_ERR_PARAMETER,
	RESULT_ERR_UNSUPPORTED,
	RESULT_ERR_UPGRADE,
	RESULT_ERR_MENUDECODE,
	RESULT_ERR_REFLASH,
	RESULT_ERR_NOTRIGGER,
	RESULT_ERR_BADSMARTIMAGE,
	RESULT_ERR_SMARTIMAGETOOLARGE,
	RESULT_ERR_BUFFER_TOO_SMALL,
	RESULT_ERR_NONEWDECODE
}

/// <summary>
/// FF_RAW_BINARY is 0 and FF_RAW_GRAY is 1. It is passed as its underlying int where a parameter or
/// field is typed FileFormat_t.
/// </summary>
public enum FileFormat_t
{
	FF_RAW_BINARY,
	FF_RAW_GRAY
}

/// <summary>
/// Positional values run from INTEL_IMG_MOVE_LEFT = 0 to INTEL_IMG_EVERYTHING_OK = 8.
/// </summary>
public enum Intel_Img_t
{
	INTEL_IMG_MOVE_LEFT,
	INTEL_IMG_MOVE_RIGHT,
	INTEL_IMG_MOVE_UP,
	INTEL_IMG_MOVE_DOWN,
	INTEL_IMG_BAD_CODEID,
	INTEL_IMG_ONE_SIDED_PDF,
	INTEL_IMG_OUT_OF_RANGE,
	INTEL_IMG_IS_NULL,
	INTEL_IMG_EVERYTHING_OK
}

/// <summary>
/// LeftToRight is 0 through BottomToTop at 3. It is exchanged by value with TDSetupOCR and by
/// reference with TDGetSetupOCR.
/// </summary>
public enum OCRDirection_t
{
	LeftToRight,
	TopToBottom,
	RightToLeft,
	BottomToTop
}

/// <summary>
/// EXP_MODE_FIXED is 0, EXP_MODE_ONCHIP is 1 and EXP_MODE_CASIO is 2.
/// </summary>
public enum ExposureMode_t
{
	EXP_MODE_FIXED,
	EXP_MODE_ONCHIP,
	EXP_MODE_CASIO
}

/// <summary>
/// The fields run left, top, right, bottom, whereas ImageDesc_t declares left, right, top, bottom,
/// so values cannot be copied between the two by position.
/// </summary>
public struct RECT
{
	public int left;
	public int top;
	public int right;
	public int bottom;
}

/// <summary>
/// Six sequential ints, 24 bytes, passed by reference to TDGetSetupImager and TDAcquireImage.
/// </summary>
public struct ImagerSetup_t
{
	public int NumUpdates;
	public int Exposure;
	public int Gain;
	public int TargetWhite;
	public int TargetWhiteWindow;
	public int Reserved;
}

/// <summary>
/// Fifteen sequential ints, 60 bytes in total. Field order must stay as declared because the struct
/// goes by reference to both exposure calls.
/// </summary>
public struct ExposureSettings_t
{
	public int Exposure;
	public int MaxExposure;
	public int Gain;
	public int MaxGain;
	public int TargetWhite;
	public int TargetWhiteWindow;
	public int ImageMustConform;
	public int NumUpdates;
	public int FrameRate;
	public int SpecExclusion;
	public int SpecSaturation;
	public int SpecLimit;
	public int FixedExposure;
	public int FixedGain;
	public int FixedFrameRate;
}

/// <summary>
/// pchMessage is an array reference, and nLength is a separate count that the code does not tie to
/// the array's own Length.
/// </summary>
public struct DecodeMsg_t
{
	public char[] pchMessage;
	public char chCodeID;
	public char chSymLetter;
	public char chSymModifier;
	public ushort nLength;
}

/// <summary>
/// The bool Invert field follows the default struct marshalling for bool, a 4-byte value, and
/// format is stored as its underlying int.
/// </summary>
public struct ImageDesc_t
{
	public int left;
	public int right;
	public int top;
	public int bottom;
	public int PixelSkip;
	public bool Invert;
	public FileFormat_t format;
}

/// <summary>
/// width and height are uint while the neighbouring fields are int; all of them are 4 bytes, so the
/// struct is eight 4-byte fields in declaration order.
/// </summary>
public struct IntellImgDesc_t
{
	public int AspectRatio;
	public int OffsetX;
	public int OffsetY;
	public uint width;
	public uint height;
	public int resolution;
	public FileFormat_t format;
	public int reserved;
}
}
