//
// TDdecodece.cs Version 07/24/2001
//

using System;
using System.Runtime.InteropServices;
 
namespace TDdecodeceVB 
{
/// <summary>
/// Wrap only groups things: the constants sit in the nested Def class, the shared enums and structs
/// sit directly in Wrap, the native entry points sit in the private dllApi class, and callers reach
/// the library only through Api's static methods, for example Wrap.Api.TDConnect().
/// </summary>
public class Wrap
{
	/// <summary>
	/// Every member here is a const or an enum. Their values are compiled into each calling
	/// assembly, so after changing one, every caller must be rebuilt or it keeps the old value.
	/// </summary>
	public class Def
	{
	/// <summary>
	/// Several AIM characters are shared: 'z' by AZTEC and MESA, 'L' by MICROPDF, PDF417 and TLC39,
	/// 'E' by EAN and UPC, 'e' by COMPOSITE and RSS, 'C' by CODE128 and ISBT, and 'X' by seven
	/// postal entries. A received character therefore cannot be mapped back to a single symbology,
	/// and these constants cannot all be case labels in one switch, because duplicate case values
	/// do not compile.
	/// </summary>
	public const char AIMID_AZTEC     = 'z';
	public const char AIMID_MESA      = 'z';
	public const char AIMID_CODABAR   = 'F';
	public const char AIMID_CODE11    = 'H';
	public const char AIMID_CODE128   = 'C';
	public const char AIMID_CODE39    = 'A';
	public const char AIMID_CODE49    = 'T';
	public const char AIMID_CODE93    = 'G';
	public const char AIMID_COMPOSITE = 'e';
	public const char AIMID_DATAMATRIX= 'd';
	public const char AIMID_EAN       = 'E';
	public const char AIMID_INT25     = 'I';
	public const char AIMID_MAXICODE  = 'U';
	public const char AIMID_MICROPDF  = 'L';
	public const char AIMID_PDF417    = 'L';
	public const char AIMID_OCR       = 'Z';
	public const char AIMID_QR        = 'Q';
	public const char AIMID_RSS       = 'e';
	public const char AIMID_UPC       = 'E';
	public const char AIMID_POSTNET   = 'X';
	public const char AIMID_ISBT      = 'C';
	public const char AIMID_BPO       = 'X';
	public const char AIMID_CANPOST   = 'X';
	public const char AIMID_AUSPOST   = 'X';
	public const char AIMID_IATA25    = 'R';
	public const char AIMID_CODABLOCK = 'O';
	public const char AIMID_JAPOST    = 'X';
	public const char AIMID_PLANET    = 'X';
	public const char AIMID_DUTCHPOST = 'X';
	public const char AIMID_MSI       = 'M';
	public const char AIMID_TLC39     = 'L';

	// Symbology identifiers for TDGetSymTotals and TDEnableSymbology
	//  Symbology Identifiers - Use these values in TDGetDecode message.
	public const char SYMID_AZTEC     = 'z';
	/// <summary>
	/// The SYMID set also repeats characters ('z' for AZTEC and MESA, 'y' for COMPOSITE and RSS,
	/// 'j' for CODE128 and ISBT). Its values differ only by case in several places ('R' MICROPDF
	/// against 'r' PDF417, 'C' CANPOST against 'c' UPC, 'A' AUSPOST against 'a' CODABAR), so
	/// comparisons must stay case-sensitive. Its characters also overlap the AIM set, for example
	/// 'C', so a caller must know which field a character came from.
	/// </summary>
	public const char SYMID_MESA      = 'z';
	public const char SYMID_CODABAR   = 'a';
	public const char SYMID_CODE11    = 'h';
	public const char SYMID_CODE128   = 'j';
	public const char SYMID_CODE39    = 'b';
	public const char SYMID_CODE49    = 'l';
	public const char SYMID_CODE93    = 'i';
	public const char SYMID_COMPOSITE = 'y';
	public const char SYMID_DATAMATRIX= 'w';
	public const char SYMID_EAN       = 'd';
	public const char SYMID_INT25     = 'e';
	public const char SYMID_MAXICODE  = 'x';
	public const char SYMID_MICROPDF  = 'R';
	public const char SYMID_PDF417    = 'r';
	public const char SYMID_POSTNET   = 'P';
	public const char SYMID_OCR       = 'o';
	public const char SYMID_QR        = 's';
	public const char SYMID_RSS       = 'y';
	public const char SYMID_UPC       = 'c';
	public const char SYMID_ISBT      = 'j';
	public const char SYMID_BPO       = 'B';
	public const char SYMID_CANPOST   = 'C';
	public const char SYMID_AUSPOST   = 'A';
	public const char SYMID_IATA25    = 'f';
	public const char SYMID_CODABLOCK = 'q';
	public const char SYMID_JAPOST    = 'J';
	public const char SYMID_PLANET    = 'L';
	public const char SYMID_DUTCHPOST = 'K';
	public const char SYMID_MSI       = 'g';
	public const char SYMID_TLC39     = 'T';
	
	// PUBLIC TYPES

	// Symbology names used with TDEnableSymbology(). These identifiers
	// represent the starting indexes within the bit-mapped symbology array.

	public enum Symbol
	{
		/// <summary>
		/// The values are explicit and run without gaps from 0 to 33, so each one can index a bool
		/// array sized to NUM_SYMBOLOGIES. EAN and UPC are split here (EAN8/EAN13 and
		/// UPCA/UPCE0/UPCE1), but the SYMID and AIMID constants have a single EAN and a single UPC
		/// entry, so Symbol indexes and identifier characters do not map one to one.
		/// </summary>
		SYM_AZTEC = 0,
		SYM_MESA = 1,
		SYM_CODABAR = 2,
		SYM_CODE11 = 3,
		SYM_CODE128 = 4,
		SYM_CODE39 = 5,
		SYM_CODE49 = 6,
		SYM_CODE93 = 7,
		SYM_COMPOSITE = 8,
		SYM_DATAMATRIX = 9,
		SYM_EAN8 = 10,
		SYM_EAN13 = 11,
		SYM_INT25 = 12,
		SYM_MAXICODE = 13,
		SYM_MICROPDF = 14,
		SYM_OCR = 15,
		SYM_PDF417 = 16,
		SYM_POSTNET = 17,
		SYM_QR = 18,
		SYM_RSS = 19,
		SYM_UPCA = 20,
		SYM_UPCE0 = 21,
		SYM_UPCE1 = 22,
		SYM_ISBT = 23,
		SYM_BPO = 24,
		SYM_CANPOST = 25,
		SYM_AUSPOST = 26,
		SYM_IATA25 = 27,
		SYM_CODABLOCK = 28,
		SYM_JAPOST = 29,
		SYM_PLANET = 30,
		SYM_DUTCHPOST = 31,
		SYM_MSI = 32,
		SYM_TLCODE = 33,
		/// <summary>
		/// NUM_SYMBOLOGIES is one past the last index, which makes it the member count: 33 + 1 =
		/// 34. Because every value is written out, a new symbology needs its own number, and this
		/// count must be raised by hand, for example to 35.
		/// </summary>
		NUM_SYMBOLOGIES = 34
	}

	public const int ENGINE_API_RESPONSE_LEN = 1000;
	public const int MAX_SEND_BYTES	= 256;
	public const int MAX_VOLUME = 5;
	public const int MIN_VOLUME = 0;
	public const int MAX_SYMBOLOGIES = 100;
	public const int MAX_IMAGE_SIZE = 500000;
	/// <summary>
	/// RGBQUAD is the 4-byte colour-table entry of the Windows BMP format (blue, green, red,
	/// reserved). A 256-entry palette therefore takes 256 * 4 = 1024 bytes.
	/// </summary>
	public const int SIZEOF_RGBQUAD = 4;

	/// <summary>
	/// The upper-left corner is limited to x 0–319 and y 0–239, and the lower-right corner to x
	/// 320–639 and y 240–479. Each upper maximum sits below the matching lower minimum, so any
	/// window inside these bounds has positive width and height and always spans the line between x
	/// 319 and 320 and between y 239 and 240. The wrapper does not check these bounds:
	/// TDSetDecodeCenteringWindow passes its RECT through unchanged.
	/// </summary>
	public const int DECODE_WINDOW_ULX_MIN = 0;
	public const int DECODE_WINDOW_ULX_MAX = 319;
	public const int DECODE_WINDOW_ULY_MIN = 0;
	public const int DECODE_WINDOW_ULY_MAX = 239;

	public const int DECODE_WINDOW_LRX_MIN = 320;
	public const int DECODE_WINDOW_LRX_MAX = 639;
	public const int DECODE_WINDOW_LRY_MIN = 240;
	public const int DECODE_WINDOW_LRY_MAX = 479;

	/// <summary>
	/// The default window is 350 - 290 = 60 pixels wide and 270 - 210 = 60 high. Its centre is
	/// ((290 + 350) / 2, (210 + 270) / 2) = (320, 240), and each corner lies inside its allowed
	/// range above.
	/// </summary>
	public const int DEFAULT_DECODE_WINDOW_ULX = 290;
	public const int DEFAULT_DECODE_WINDOW_ULY = 210;
	public const int DEFAULT_DECODE_WINDOW_LRX = 350;
	public const int DEFAULT_DECODE_WINDOW_LRY = 270;

	// Decode Enabled Indicator (LED) control
	public const int TD_BUZZER_OFF                 =0;
	/// <summary>
	/// These are ints, but TDSetIndicator and TDGetIndicator use shorts, so a caller casts, for
	/// example (short)Def.TD_LED_ON. The "off" values for the LED and the buzzer are both 0, while
	/// TD_LED_ERR_OFF is a third LED value, 2.
	/// </summary>
	public const int TD_BUZZER_ON                  =1;
	public const int TD_LED_OFF                    =0;
	public const int TD_LED_ON                     =1;
	public const int TD_LED_ERR_OFF                =2;

	public const int HHP_DEC_ONLY                  =0;
	public const int EXT_DEC_ONLY                  =1;
	public const int EXT_AND_HHP                   =2;
	
	/// <summary>
	/// The base values 0 to 3 use only the low two bits, while 0x100 and 0x200 are bits 8 and 9.
	/// OR-ing one of each, such as IMG_FORMAT_JPEG_HI | IMG_FORMAT_PROG_STRETCH = 0x103, therefore
	/// keeps both parts recoverable. These are plain ints, matching TDMakeImageFile's int dwFormat
	/// rather than the FileFormat_t that TDGetImage takes.
	/// </summary>
	public const int IMG_FORMAT_BMP                =0;
	public const int IMG_FORMAT_JPEG_LOW           =1;
	public const int IMG_FORMAT_JPEG_MID           =2;
	public const int IMG_FORMAT_JPEG_HI            =3;
	public const int IMG_FORMAT_PROG_STRETCH       =0x100;
	public const int IMG_FORMAT_PROG_BINARY        =0x200;

	// Decode Mode - For use on 1D8400 Decoder Only
	public const int DECODEMODE_NORMAL             =0;
	/// <summary>
	/// These values must fit the short wMode of TDSetDecodeMode, which they do, but as int
	/// constants they still need a (short) cast at the call.
	/// </summary>
	public const int DECODEMODE_MULTISTEP          =1;
	public const int DECODEMODE_PACKAGE            =2;

	// Image Intelligence //////////////////////////////////////////
	public enum Intel
	{
		INTEL_IMG_MOVE_LEFT =		0,
		INTEL_IMG_MOVE_RIGHT =		1,
		INTEL_IMG_MOVE_UP =			2,
		INTEL_IMG_MOVE_DOWN =		3,
		INTEL_IMG_BAD_CODEID =		4,
		INTEL_IMG_ONE_SIDED_PDF =	5,
		INTEL_IMG_OUT_OF_RANGE =	6,
		INTEL_IMG_IS_NULL =			7,
		INTEL_IMG_EVERYTHING_OK =	8
	}
	} // class Def

	public enum Result_t
	{
		/// <summary>
		/// Only the first member has an explicit value, so RESULT_SUCCESS is 0 and each later
		/// member counts up by one, ending with RESULT_ERR_BUFFER_TOO_SMALL = 23 and
		/// RESULT_ERR_NONEWDECODE = 24. Inserting a member mid-list shifts every value after it.
		/// Api methods return a plain int, so comparing a result with this enum needs a cast such
		/// as (int)Result_t.RESULT_SUCCESS.
		/// </summary>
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
		
	// Scan Illumination/Aimer control
	public enum ScanIlluminat_t
	{
		/// <summary>
		/// The values act as two bits: 1 is illumination only, 2 is aimer only, 3 = 1 | 2 is both,
		/// and 0 is neither.
		/// </summary>
		SCAN_ILLUM_AIMER_OFF           = 0,
		SCAN_ILLUM_ONLY_ON             = 1,
		SCAN_AIMER_ONLY_ON             = 2,
		SCAN_ILLUM_AIMER_ON            = 3
	}

	// Setup Type definition
	public enum SetupType_t
	{
		/// <summary>
		/// Every getter in Api that takes a SetupType_t passes it through as the native first
		/// argument without change.
		/// </summary>
		SETUP_TYPE_DEFAULT   =0,
		SETUP_TYPE_CURRENT   =1
	}

	public enum ScanMode : int
	{
		/// <summary>
		/// The enum is backed by int, but TDGetScanMode and TDSetScanMode take plain ints, so
		/// callers cast both ways, for example (int)ScanMode.SCAN_MODE_INDOOR = 3. Casting back
		/// with (ScanMode)value succeeds even for a number outside 0–5; it just matches no named
		/// member.
		/// </summary>
		SCAN_MODE_DEFAULT   =0,  
		SCAN_MODE_OUTDOOR   =1,  
		SCAN_MODE_WINDOWSIDE=2,  
		SCAN_MODE_INDOOR    =3,  
		SCAN_MODE_WAREHOUSE =4,  
		SCAN_MODE_MANUAL    =5,      
	}

	public struct DecodeMsg_t
	{
		/// <summary>
		/// TDWaitForDecode returns these five pieces through separate arguments (message buffer,
		/// code ID, AIM ID, modifier, length). A caller that wants them together copies them into
		/// this struct; nothing in Api fills it.
		/// </summary>
		public string	pchMessage;
		public char	chCodeID;
		public char	chSymLetter;
		public char	chSymModifier;
		public short	nLength;
	}

	public struct RECT
	{
		/// <summary>
		/// The four ints use the default sequential layout: left, top, right, bottom, 16 bytes in
		/// all. TDGetDecodeCenteringWindow, TDSetDecodeCenteringWindow and TDImageStreamInit pass
		/// the struct by reference, so the native side works on this exact field order, and
		/// reordering the fields would swap the coordinates it reads.
		/// </summary>
		public int left;
		public int top;
		public int right;
		public int bottom;
	}

	public enum FileFormat_t
	{
		/// <summary>
		/// This enum crosses to native code as its underlying int, directly as TDGetImage's nFormat
		/// and as slot 6 of the array built in TDStartIntellImgXfer: FF_RAW_BINARY as 0,
		/// FF_RAW_GRAY as 1.
		/// </summary>
		FF_RAW_BINARY =	0,
		FF_RAW_GRAY =	1
	}

	public struct ImageDesc_t
	{
		/// <summary>
		/// Unlike RECT, this struct orders the edges left, right, top, bottom, so the two cannot be
		/// copied into each other field by field in declaration order.
		/// </summary>
		public int			left;          // left edge of rectangle to fetch
		public int			right;         // right edge of rectangle to fetch
		public int			top;           // top edge of rectangle to fetch
		public int			bottom;        // bottom edge of rectangle to fetch
		public int			PixelSkip;     // speed up the fetch by skipping pixels
		public bool			Invert;        // flip the image
		public FileFormat_t	format;        // specify the image format to return
	}

	public struct IntellImgDesc_t
	{
		/// <summary>
		/// This struct is never passed to native code itself. TDStartIntellImgXfer copies its eight
		/// fields into an int array by fixed indexes, so a field added here reaches the library
		/// only if that method also copies it and enlarges the array.
		/// </summary>
		public int			AspectRatio;
		public int			OffsetX;
		public int			OffsetY;
		public int			width;
		public int			height;
		public int			resolution;
		public FileFormat_t	format;
		public int			reserved;
	}
	// end Image Intelligence //////////////////////////////////////

	// Image settings (returned to client for display only)
	public struct ImagerSetup_t
	{
		/// <summary>
		/// Passed by reference to TDGetSetupImager and TDAcquireImage, so its six sequential ints
		/// (24 bytes) form the layout the native side reads and writes; adding or reordering fields
		/// changes that layout.
		/// </summary>
		public int NumUpdates;
		public int Exposure;
		public int Gain;
		public int TargetWhite;
		public int TargetWhiteWindow;
		public int Reserved;
	}

	// OCR-specific enumerated type declarations
	public enum OCRMode_t
	{
		/// <summary>
		/// TDGetSetupOCR takes this enum by reference, so the native side writes a raw int into it;
		/// a value with no named member is stored as is and does not match any case here.
		/// </summary>
		OCR_DISABLED = 0,
		OCR_A = 1,
		OCR_B = 2,
		OCR_MONEY = 3,
		OCR_MICR_UNSUPPORTED = 4
	}
	public enum OCRDirection_t
	{
		/// <summary>
		/// Also passed by reference from TDGetSetupOCR and by value to TDSetupOCR; as with
		/// OCRMode_t, the native side reads and writes the underlying int.
		/// </summary>
		LeftToRight = 0,
		TopToBottom = 1,
		RightToLeft = 2,
		BottomToTop = 3
	}

	// ********************************************************
	// Exposure settings                                                                                      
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
	public enum ExposureMode_t
	{
		 EXP_MODE_FIXED = 0,
		 EXP_MODE_ONCHIP = 1,
		 EXP_MODE_CASIO = 2
	}
	// ********************************************************
	// API ROUTINES

	private class dllApi
	{

		/// <summary>
		/// Every declaration in dllApi uses the same attributes. ExactSpelling stops the runtime
		/// from also searching for A or W suffixed entry names. CharSet.Ansi makes char and char[]
		/// arguments cross as single-byte ANSI characters. SetLastError has the runtime save the
		/// native last-error code, which a caller can read through Marshal.GetLastWin32Error after
		/// an Api call. Each function returns its int status as is. dllApi is private, so outside
		/// code reaches these entry points only through Api.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDConnect();

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDDisconnect();

		/// <summary>
		/// The int flag receives -1 or 0 from Api.TDAimerOn; the native signature takes no bool.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDAimerOn( int bEnable);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDLightsOn( int bEnable);

		/// <summary>
		/// Both intensities come back through short references; Api passes the caller's variables
		/// straight through, so they are read and written in place.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetLEDIntensity( ref short wAimLED, ref short wIllumLED);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetLEDIntensity( short wAimLED, short wIllumLED);

		/// <summary>
		/// [Out] means the array is only copied back from native memory, not in. The caller
		/// allocates it, and no length is passed, so it must be at least as long as the revision
		/// text the library writes.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetAPIRevision( [Out] char[] pszRev);

		/// <summary>
		/// The buffer comes first and the error number second; as with pszRev, the caller allocates
		/// the buffer with room for the whole text.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetErrorMessage([Out] char[] pszErrorMsg, int nError);

		/// <summary>
		/// The enabled flag crosses as an int by reference; Api converts it to and from bool around
		/// this call.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetDecodeCenteringWindow(SetupType_t SetupType, 
                                       ref int pbEnabled, ref RECT pIntersectRect);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetDecodeCenteringWindow(int bEnabled, ref RECT pIntersectRect);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetPrintWeight(SetupType_t SetupType, ref short pnPrintWeight);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetPrintWeight(short nPrintWeight);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetMaxMessageChars(ref short pnChars);

		/// <summary>
		/// With CharSet.Ansi, tcSeparator crosses as one byte each way, so a separator outside the
		/// ANSI code page does not survive the round trip.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetDecodeMode(ref short wMode, ref short num, ref char tcSeparator);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetDecodeMode(short wMode, short num, char tcSeparator);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetIndicator(ref short wLED, ref short wBuzzer);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetIndicator(short wLED, short wBuzzer);

		/// <summary>
		/// The message buffer is output only and sized by the caller. The code ID, AIM ID and
		/// modifier each come back as one ANSI character, and the length as a short. fpCallBack is
		/// a raw function pointer; if it comes from Marshal.GetFunctionPointerForDelegate, the
		/// delegate must be kept alive for as long as the library may call it.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDWaitForDecode(int dwTime,
		       [Out] char[] ptcMessage, ref char ptcCodeID, ref char ptcAimID,
		       ref char ptcSymModifier, ref short pnLength, IntPtr fpCallBack);

		/// <summary>
		/// An int array is blittable, so the marshaler pins it and native writes land directly in
		/// the managed array. No length is passed, so the array's size is all that bounds what the
		/// library may touch.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupAll(SetupType_t SetupType, int[] pEnabled);

		/// <summary>
		/// The same pinned int-array rule applies to TDEnableSymbology, TDDisableSymbology and
		/// TDDefaultSymbology: Api builds the array from a caller's bool array of the same length.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDEnableSymbology(int[] pSymbology);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDEnableSymbologyAll();

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDDisableSymbology(int[] pSymbology);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDDisableSymbologyAll();

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDDefaultSymbology(int[] pSymbology);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupAusPost(SetupType_t SetupType,
		                            ref int pEnabled);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupBPO(SetupType_t SetupType,
		                            ref int pEnabled);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCanPost(SetupType_t SetupType,
		                            ref int pEnabled);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupDutchPost(SetupType_t SetupType,
		                              ref int pEnabled);


		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupJapost(SetupType_t SetupType,
		                           ref int pEnabled);

		/// <summary>
		/// In the getters, lengths are shorts passed by reference straight from the caller, while
		/// every flag is an int that Api converts to and from bool.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupAztec(SetupType_t SetupType, 
		           ref int pEnabled, ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCodabar(SetupType_t SetupType,
		     ref int pEnabled, ref short pMinLength, ref short pMaxLength,
		     ref int pbSSXmit, ref int pbCheckCharOn, ref int pbXmitCheckChar);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCodablock(SetupType_t SetupType,
		             ref int pEnabled, ref short pMinLength, ref short pMaxLength);
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCode11(SetupType_t SetupType, 
		       ref int pEnabled, ref short pMinLength, ref short pMaxLength,
		       ref int pbTwoCheckDigits);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCode128(SetupType_t SetupType, 
		           ref int pEnabled, ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCode39(SetupType_t SetupType, 
		           ref int pEnabled, ref short pMinLength, ref short pMaxLength,
		           ref int pbSSXmit, ref int pbFullAscii, ref int pbAppend,
		           ref int pbCheckCharOn, ref int pbXmitCheckChar);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCode49(SetupType_t SetupType, 
		           ref int pEnabled, ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCode93(SetupType_t SetupType, 
		        ref int pEnabled, ref short pMinLength, ref short pMaxLength);


		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupComposite(SetupType_t SetupType, 
		          ref int pEnabled, ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupCompositeEx(SetupType_t SetupType, 
		          ref int pEnabled, ref short pMinLength, ref short pMaxLength,
		          ref int pbCompositeOnUpcEan);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupDataMatrix(SetupType_t SetupType, 
		          ref int pEnabled, ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupEAN8(SetupType_t SetupType,   
		   ref int pEnabled, ref int bXmitCheckChar, ref int pAddendaReq,
                   ref int bAddendaSeparator, ref int bAddenda2Digit, ref int bAddenda5Digit);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupEAN13(SetupType_t SetupType,  
		   ref int pEnabled, ref int bXmitCheckChar, ref int pAddendaReq,
		   ref int bAddendaSeparator, ref int bAddenda2Digit, ref int bAddenda5Digit);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupIATA25(SetupType_t SetupType, 
		          ref int pEnabled, ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupInt25(SetupType_t SetupType, ref int pEnabled,
		        ref short pMinLength, ref short pMaxLength, ref int pbCheckDigitOn, ref int pbXmitCheckDigit);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupISBT(SetupType_t SetupType, ref int pEnabled);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupMaxicode(SetupType_t SetupType, ref int pEnabled,
		       ref short pMinLength, ref short pMaxLength, ref int pCarrierMsgOnly);

		/// <summary>
		/// The six Mesa flags are in the same order here and in TDSetupMesa: UMS, EMS, 3MS, 1MS,
		/// IMS, 9MS.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupMesa(SetupType_t SetupType, 
		     ref int pUMSEnabled, ref int pEMSEnabled, ref int p3MSEnabled,
		     ref int p1MSEnabled, ref int pIMSEnabled, ref int p9MSEnabled);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupMicroPDF(SetupType_t SetupType, ref int pEnabled,
		            ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupMSI(SetupType_t SetupType, ref int pEnabled, 
		            ref short pMinLength, ref short pMaxLength, ref int pbXmitCheckChar);

		/// <summary>
		/// The four text buffers are output only, caller allocated and passed without lengths,
		/// while the font and direction enums are written back by reference as ints.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupOCR(SetupType_t SetupType, ref OCRMode_t nFont,
		        [Out] char[] pszTemplate, [Out] char[] pszGroupG, [Out] char[] pszGroupH, [Out] char[] pszCheckChar,
		        ref OCRDirection_t nDirection);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupPDF417(SetupType_t SetupType, ref int pEnabled, 
		            ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupPlanet(SetupType_t SetupType, ref int pEnabled,
		                           ref int pbXmitCheckChar);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupPostnet(SetupType_t SetupType, ref int pEnabled, 
		                         ref int pbXmitCheckChar);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupQR(SetupType_t SetupType, ref int pEnabled, 
		               ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupRSS(SetupType_t SetupType, ref int pEnabled, 
		               ref short pMinLength, ref short pMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupUPCA(SetupType_t SetupType, 
		     ref int pEnabled, ref int pbXmitCheckChar, ref int pbAddendaReq,
		     ref int pbAddendaSeparator, ref int pbAddenda2Digit, ref int pbAddenda5Digit,
		     ref int pbXmitNumSys);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupUPCE(SetupType_t SetupType, 
		      ref int pE0Enabled, ref int pE1Enabled, ref int pbXmitCheckDigit,
		      ref int pbAddendaReq, ref int pbExpandVersionE, ref int pbAddendaSeparator,
		      ref int pbAddenda2Digit, ref int pbAddenda5Digit, ref int pbXmitNumSys);

		/// <summary>
		/// The TDSetup* functions take no enable flag, even where the matching getter reports one.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupAztec(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupCodabar(int bSSXmit, int bCheckCharOn, 
		         int bXmitCheckChar, short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupCodablock(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupCode11(int bTwoCheckDigits,
		                          short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupCode128(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupCode39(int bSSXmit, int bCheckCharOn,
		                         int bXmitCheckChar, int bFullAscii, int bAppend,
		                         short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupCode49(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupCode93(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupComposite(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupCompositeEx(short nMinLength, short nMaxLength, 
		                         int bCompositeOnUpcEan);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupDataMatrix(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupEAN8(int bXmitCheckChar,
		                         int bAddenda2Digit, int bAddenda5Digit,
		                         int bAddendaReq, int bAddendaSeparator);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupEAN13(int bXmitCheckChar,
		                         int bAddenda2Digit, int bAddenda5Digit,
		                         int bAddendaReq, int bAddendaSeparator);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupIATA25(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupInt25(int bCheckDigitOn,
		                         int bXmitCheckDigit,
		                         short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupMaxicode(int bCarrierMsgOnly,
		                         short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupMesa(int pUMSEnabled, int pEMSEnabled, int p3MSEnabled,
		            int p1MSEnabled, int pIMSEnabled, int p9MSEnabled);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupMicroPDF(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupMSI(short nMinLength, short nMaxLength,
		                         int bXmitCheckChar);

		/// <summary>
		/// These char arrays have no [Out], and under CharSet.Ansi char is not blittable, so each
		/// array is converted and copied in only; anything the library writes into them never
		/// reaches the managed arrays.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupOCR(OCRMode_t nFont, char[] pszTemplate, 
		               char[] pszGroupG, char[] pszGroupH,
		               char[] pszCheckChar, OCRDirection_t nDirection);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupPDF417(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupPlanet(int bXmitCheckDigit);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupPostnet(int bXmitCheckChar);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupQR(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupRSS(short nMinLength, short nMaxLength);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupUPCA(int bXmitCheckDigit, 
		                        int bAddenda2Digit, int bAddenda5Digit,
		                        int bAddendaReq, int bAddendaSeparator);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetupUPCE(int bXmitCheckDigit, int bXmitNumSys, int bExpandVersionE, 
		              int bAddenda2Digit, int bAddenda5Digit,
		              int bAddendaReq, int bAddendaSeparator);

		/// <summary>
		/// The image buffer is a pinned byte array, so native writes appear directly in it, and
		/// pdwSize travels both ways. The edges come in the order top, left, right, bottom, not
		/// RECT's order, and Invert arrives as -1 or 0.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetImage(byte[] pImageBuffer, ref int pdwSize,
		       short nTop, short nLeft, short nRight, short nBottom, short nSkip, 
		       short nBits, FileFormat_t nFormat, short nWhiteValue, short nExposeAttempts, 
		       short nGap, int Invert, IntPtr fpProgress);

		/// <summary>
		/// The caller's buffer is pinned and filled in place; the count actually read comes back
		/// through pNumBytesRead and may differ from dwNumberToRead.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetImageData(int dwNumberToRead, 
		             byte[] pBuffer, ref int pNumBytesRead);

		/// <summary>
		/// The file name array has no [Out], so it is copied in only. The pixel buffer is passed
		/// pinned with a separate dwSize.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDMakeImageFile(char[] pFileName, byte[] pBuffer, 
		               int dwSize, short nWidth, short nHeight, int dwFormat);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDImageStreamInit(short nSkip, ref RECT imgRect, int bFlip);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDImageStreamStart();

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDImageStreamStop();

		/// <summary>
		/// Same pattern as TDGetImage: the buffer is pinned and filled in place, and pdwSize is
		/// read on entry and written on return.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDImageStreamRead(byte[] pImageBuffer, ref int pdwSize);

		/// <summary>
		/// Receives the eight ints that Api.TDStartIntellImgXfer packs, so array position is the
		/// only thing tying each value to its meaning.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDStartIntellImgXfer(int[] pImageDesc);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetImagerInfo(ref short pnCols, ref short pnRows, ref short pnBits);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetSetupImager(SetupType_t SetupType, 
		                          ref ImagerSetup_t pImagerSet);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDAcquireImage(ref ImagerSetup_t pImagerSet);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetLastImageSize(ref short pwCols, ref short pwRows,
		                               ref int pdwSize);

		/// <summary>
		/// VBByRefStr passes the string as a modifiable ANSI buffer and copies any native change
		/// back into the referenced string variable.
		/// </summary>
		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSaveConfigFile(
		                [MarshalAs(UnmanagedType.VBByRefStr)] ref string pFileName);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDLoadConfigFile(
		                [MarshalAs(UnmanagedType.VBByRefStr)] ref string pFileName);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDGetScanMode(ref int dwScanMode);

		[DllImport("IMGdecodece",
		CharSet=CharSet.Ansi, ExactSpelling=true,
		SetLastError=true)]
		public static extern int TDSetScanMode(int dwScanMode);

	} // dllApi

	// API - //
	public class Api
	{

		/// <summary>
		/// Every Api method calls one dllApi function and returns its int status unchanged. No
		/// status is turned into an exception, so callers must check each return value. Each bool
		/// becomes -1 for true and 0 for false on the way in, and any nonzero int becomes true on
		/// the way out.
		/// </summary>
		public static int TDConnect()
		{
			int TD_RESULT = dllApi.TDConnect();
			return( TD_RESULT );
		}

		public static int TDDisconnect()
		{
			int TD_RESULT = dllApi.TDDisconnect();
			return( TD_RESULT );
		}

		public static int TDAimerOn( bool bEnable)
		{
			// True crosses as -1, which has all 32 bits set, so the native side sees it as set
			// whether it tests for nonzero or checks individual bits.
			int TD_RESULT = dllApi.TDAimerOn( bEnable ? -1:0);
			return( TD_RESULT );
		}

		public static int TDLightsOn( bool bEnable)
		{
			int TD_RESULT = dllApi.TDLightsOn( bEnable ? -1:0);
			return( TD_RESULT );
		}

		public static int TDGetLEDIntensity(ref short wAimLED, ref short wIllumLED)
		{
			int TD_RESULT = dllApi.TDGetLEDIntensity( ref wAimLED,  ref wIllumLED);
			return( TD_RESULT );
		}

		public static int TDSetLEDIntensity( short wAimLED, short wIllumLED)
		{
			int TD_RESULT = dllApi.TDSetLEDIntensity( wAimLED,  wIllumLED);
			return( TD_RESULT );
		}

		public static int TDGetAPIRevision( char[] pszRev)
		{
			int TD_RESULT = dllApi.TDGetAPIRevision( pszRev);
			return( TD_RESULT );
		}
	
		public static int TDGetErrorMessage(char[] pszErrorMsg, int nError)
		{
			int TD_RESULT = dllApi.TDGetErrorMessage(pszErrorMsg, nError);
			return( TD_RESULT );
		}
	
		public static int TDGetDecodeCenteringWindow(SetupType_t SetupType, 
		                  ref bool pbEnabled, ref RECT pIntersectRect)
		{
			// The flag is converted before the call so that, if the library leaves it untouched,
			// the caller gets back its own value. Afterwards any nonzero result, such as 1 or -1,
			// becomes true.
			int pfEnabled = pbEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetDecodeCenteringWindow(SetupType, ref pfEnabled, ref pIntersectRect);

			pbEnabled = pfEnabled != 0 ? true:false;

			return( TD_RESULT );
		}
	
		public static int TDSetDecodeCenteringWindow(bool bEnabled, ref RECT pIntersectRect)
		{
			// The rectangle is passed by reference with no range check; the decode-window bounds
			// in Def are not applied here.
			int TD_RESULT = dllApi.TDSetDecodeCenteringWindow( bEnabled ? -1:0, ref pIntersectRect);
			return( TD_RESULT );
		}
	
		public static int TDGetPrintWeight(SetupType_t SetupType, ref short pnPrintWeight)
		{
			int TD_RESULT = dllApi.TDGetPrintWeight( SetupType, ref pnPrintWeight);
			return( TD_RESULT );
		}
	
		public static int TDSetPrintWeight( short nPrintWeight)
		{
			int TD_RESULT = dllApi.TDSetPrintWeight( nPrintWeight);
			return( TD_RESULT );
		}
	
		public static int TDGetMaxMessageChars(ref short pnChars)
		{
			int TD_RESULT = dllApi.TDGetMaxMessageChars( ref pnChars);
			return( TD_RESULT );
		}
	
		public static int TDGetDecodeMode( ref short wMode, ref short num, ref char tcSeparator)
		{
			int TD_RESULT = dllApi.TDGetDecodeMode(  ref wMode, ref num, ref tcSeparator);
			return( TD_RESULT );
		}
	
		public static int TDSetDecodeMode( short wMode, short num, char tcSeparator)
		{
			int TD_RESULT = dllApi.TDSetDecodeMode( wMode, num, tcSeparator);
			return( TD_RESULT );
		}
	
		public static int TDGetIndicator( ref short wLED, ref short wBuzzer)
		{
			int TD_RESULT = dllApi.TDGetIndicator(  ref wLED,  ref wBuzzer);
			return( TD_RESULT );
		}
	
		public static int TDSetIndicator( short wLED, short wBuzzer)
		{
			int TD_RESULT = dllApi.TDSetIndicator( wLED,  wBuzzer);
			return( TD_RESULT );
		}
	
		public static int TDWaitForDecode( int dwTime,
		       char[] ptcMessage, ref char ptcCodeID, ref char ptcAimID,
		       ref char ptcSymModifier, ref short pnLength, IntPtr fpCallBack)
		{
		     	// The caller's message array is passed as given, and the four scalar outputs are
		     	// written straight into the caller's variables, because the ref parameters forward
		     	// directly with no conversion.
		     	int TD_RESULT = dllApi.TDWaitForDecode(dwTime, ptcMessage, ref ptcCodeID,
		                            ref ptcAimID, ref ptcSymModifier,
		                            ref pnLength, fpCallBack);
			return( TD_RESULT );
		}

		public static int TDGetSetupAll( SetupType_t SetupType, bool[] pEnabled)
		{
			// A null pEnabled throws a NullReferenceException here, before any native call. An
			// empty array yields a zero-length int array, which is passed just the same.
			int[] pfEnabled = new int [pEnabled.Length];
			int TD_RESULT;

			// Copying in first means a slot the library leaves alone keeps the caller's value. For
			// example, {true, false} becomes {-1, 0}; if the library writes {0, 1}, the loop below
			// returns {false, true}.
			for (int i=0; i < pEnabled.Length; i++)
				pfEnabled[i] = pEnabled[i] ? -1:0;

			TD_RESULT = dllApi.TDGetSetupAll( SetupType, pfEnabled);

			// The copy-back runs whatever TD_RESULT holds, so after a failed call the array
			// reflects the int buffer, which is the caller's original values unless the library
			// wrote to it.
			for (int i=0; i < pEnabled.Length; i++)
				pEnabled[i] = pfEnabled[i] != 0 ? true:false;

			return( TD_RESULT );
		}
	
		public static int TDEnableSymbology( bool[] pSymbology)
		{
			// Callers index pSymbology by Def.Symbol, so pSymbology[(int)Def.Symbol.SYM_QR] = true
			// becomes pfSymbology[18] = -1 before the call.
			int[] pfSymbology = new int [pSymbology.Length];
			int TD_RESULT;

			for (int i=0; i < pSymbology.Length; i++)
				pfSymbology[i] = pSymbology[i] ? -1:0;

			TD_RESULT = dllApi.TDEnableSymbology( pfSymbology);

			// The array is also written back after enabling, so any change the library makes to
			// the int buffer is reflected in the caller's bool array.
			for (int i=0; i < pSymbology.Length; i++)
				pSymbology[i] = pfSymbology[i] != 0 ? true:false;

			return( TD_RESULT );
		}
	
		public static int TDEnableSymbologyAll()
		{
			int TD_RESULT = dllApi.TDEnableSymbologyAll();
			return( TD_RESULT );
		}

		public static int TDDisableSymbology( bool[] pSymbology)
		{
			// Same round trip as TDEnableSymbology: true entries cross as -1, and the int buffer
			// is copied back into the bool array after the call, whatever its result.
			int[] pfSymbology = new int [pSymbology.Length];
			int TD_RESULT;

			for (int i=0; i < pSymbology.Length; i++)
				pfSymbology[i] = pSymbology[i] ? -1:0;

			TD_RESULT = dllApi.TDDisableSymbology( pfSymbology);

			for (int i=0; i < pSymbology.Length; i++)
				pSymbology[i] = pfSymbology[i] != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDDisableSymbologyAll()
		{
			int TD_RESULT = dllApi.TDDisableSymbologyAll();
			return( TD_RESULT );
		}

		public static int TDDefaultSymbology( bool[] pSymbology)
		{
			// Same round trip again; after the call, the caller's bool array mirrors the int
			// buffer exactly, one slot per element.
			int[] pfSymbology = new int [pSymbology.Length];
			int TD_RESULT;

			for (int i=0; i < pSymbology.Length; i++)
				pfSymbology[i] = pSymbology[i] ? -1:0;

			TD_RESULT = dllApi.TDDefaultSymbology( pfSymbology);

			for (int i=0; i < pSymbology.Length; i++)
				pSymbology[i] = pfSymbology[i] != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDGetSetupCode39( SetupType_t SetupType, 
		           ref bool pEnabled, ref short pMinLength, ref short pMaxLength,
		           ref bool pbSSXmit, ref bool pbFullAscii, ref bool pbAppend,
		           ref bool pbCheckCharOn, ref bool pbXmitCheckChar)
		{
			// All six flags are preset from the caller's values, so each one the library leaves
			// alone returns unchanged; the two lengths are shorts and go straight through by
			// reference.
			int pfEnabled	         = pEnabled         ? -1:0;
			int pfSSXmit	         = pbSSXmit         ? -1:0;
			int pfFullAscii	         = pbFullAscii      ? -1:0;
			int pfAppend	         = pbAppend         ? -1:0;
			int pfCheckCharOn	 = pbCheckCharOn    ? -1:0;
			int pfXmitCheckChar	 = pbXmitCheckChar  ? -1:0;

			// The order of the native arguments differs from TDSetupCode39's: the flags
			// follow pMaxLength in the order SSXmit, FullAscii, Append, CheckCharOn,
			// XmitCheckChar, and the extern declaration must keep this order.
			int TD_RESULT = dllApi.TDGetSetupCode39(SetupType, 
		                      ref pfEnabled, ref pMinLength,  ref pMaxLength, ref pfSSXmit,
		                      ref pfFullAscii, ref pfAppend, ref pfCheckCharOn, ref pfXmitCheckChar);

			// These assignments run even when TD_RESULT reports an error, so the outputs then hold
			// the caller's original values unless the library wrote them.
			pbXmitCheckChar   = pfXmitCheckChar  != 0 ? true:false;
			pbCheckCharOn     = pfCheckCharOn    != 0 ? true:false;
			pbAppend	  = pfAppend	     != 0 ? true:false;
			pbFullAscii	  = pfFullAscii	     != 0 ? true:false;
			pbSSXmit	  = pfSSXmit         != 0 ? true:false;
			pEnabled	  = pfEnabled        != 0 ? true:false;
                            
			return( TD_RESULT );
		}

		public static int TDGetSetupCodabar( SetupType_t SetupType,
		     ref bool pEnabled, ref short pMinLength, ref short pMaxLength, 
		     ref bool pbSSXmit, ref bool pbCheckCharOn, ref bool pbXmitCheckChar)
		{
			// The getter returns the lengths before the three flags, while TDSetupCodabar takes
			// the flags first and the lengths last, so values cannot be copied positionally from
			// one call to the other.
			int pfEnabled		 = pEnabled        ? -1:0;
			int pfSSXmit		 = pbSSXmit        ? -1:0; 
			int pfCheckCharOn	 = pbCheckCharOn   ? -1:0;
			int pfXmitCheckChar	 = pbXmitCheckChar ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupCodabar(SetupType, ref pfEnabled, 
		                       ref pMinLength, ref pMaxLength, 
		                       ref pfSSXmit, ref pfCheckCharOn, ref pfXmitCheckChar);

			pbXmitCheckChar   = pfXmitCheckChar  != 0 ? true:false;
			pbCheckCharOn     = pfCheckCharOn    != 0 ? true:false;
			pbSSXmit	  = pfSSXmit         != 0 ? true:false;
			pEnabled	  = pfEnabled        != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDGetSetupEAN8(SetupType_t SetupType, 
		   ref bool pEnabled, ref bool bXmitCheckChar, ref bool pAddendaReq,
                   ref bool bAddendaSeparator, ref bool bAddenda2Digit, ref bool bAddenda5Digit)
		{
			// The getter's order is enable, XmitCheckChar, AddendaReq, AddendaSeparator,
			// Addenda2Digit, Addenda5Digit. TDSetupEAN8 has no enable flag and takes
			// XmitCheckChar, Addenda2Digit, Addenda5Digit, AddendaReq, AddendaSeparator.
			int pfEnabled		 = pEnabled ? -1:0;
			int pfXmitCheckChar      = bXmitCheckChar ? -1:0; 
			int pfAddendaReq         = pAddendaReq ? -1:0; 
			int pfAddendaSeparator   = bAddendaSeparator ? -1:0; 
			int pfAddenda2Digit      = bAddenda2Digit ? -1:0; 
			int pfAddenda5Digit      = bAddenda5Digit ? -1:0; 

			int TD_RESULT = dllApi.TDGetSetupEAN8(SetupType, 
		                       ref pfEnabled, ref pfXmitCheckChar, ref pfAddendaReq,
		                       ref pfAddendaSeparator, ref pfAddenda2Digit, ref pfAddenda5Digit);

			bAddenda5Digit    = pfAddenda5Digit   != 0 ? true:false;
			bAddenda2Digit    = pfAddenda2Digit   != 0 ? true:false;
			bAddendaSeparator = pfAddendaSeparator!= 0 ? true:false;
			pAddendaReq       = pfAddendaReq      != 0 ? true:false;
			bXmitCheckChar    = pfXmitCheckChar   != 0 ? true:false;
			pEnabled	  = pfEnabled	      != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDGetSetupEAN13(SetupType_t SetupType, 
		   ref bool pEnabled, ref bool bXmitCheckChar, ref bool pAddendaReq,
		   ref bool bAddendaSeparator, ref bool bAddenda2Digit, ref bool bAddenda5Digit)
		{
			// EAN13 uses exactly the same getter and setter orders as EAN8.
			int pfEnabled		 = pEnabled ? -1:0;
			int pfXmitCheckChar      = bXmitCheckChar ? -1:0; 
			int pfAddendaReq         = pAddendaReq ? -1:0; 
			int pfAddendaSeparator   = bAddendaSeparator ? -1:0; 
			int pfAddenda2Digit      = bAddenda2Digit ? -1:0; 
			int pfAddenda5Digit      = bAddenda5Digit ? -1:0; 

			int TD_RESULT = dllApi.TDGetSetupEAN13(SetupType, 
		                       ref pfEnabled, ref pfXmitCheckChar, ref pfAddendaReq,
		                       ref pfAddendaSeparator, ref pfAddenda2Digit, ref pfAddenda5Digit);

			bAddenda5Digit    = pfAddenda5Digit   != 0 ? true:false;
			bAddenda2Digit    = pfAddenda2Digit   != 0 ? true:false;
			bAddendaSeparator = pfAddendaSeparator!= 0 ? true:false;
			pAddendaReq       = pfAddendaReq      != 0 ? true:false;
			bXmitCheckChar    = pfXmitCheckChar   != 0 ? true:false;
			pEnabled	  = pfEnabled	      != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDGetSetupUPCA(SetupType_t SetupType, 
		     ref bool pEnabled, ref bool pbXmitCheckChar, ref bool pbAddendaReq,
		     ref bool pbAddendaSeparator, ref bool pbAddenda2Digit, 
		     ref bool pbAddenda5Digit, ref bool pbXmitNumSys)
		{
			// The getter also reports XmitNumSys, which TDSetupUPCA does not take. The setter's
			// order is XmitCheckDigit, Addenda2Digit, Addenda5Digit, AddendaReq, AddendaSeparator.
			int pfEnabled		 = pEnabled ? -1:0;
			int pfXmitCheckChar	 = pbXmitCheckChar ? -1:0;
			int pfAddendaReq	 = pbAddendaReq ? -1:0;
			int pfAddendaSeparator	 = pbAddendaSeparator ? -1:0;
			int pfAddenda2Digit	 = pbAddenda2Digit ? -1:0;
			int pfAddenda5Digit	 = pbAddenda5Digit ? -1:0;
			int pfXmitNumSys	 = pbXmitNumSys ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupUPCA( SetupType, 
		                       ref pfEnabled, ref pfXmitCheckChar, ref pfAddendaReq,
		                       ref pfAddendaSeparator, ref pfAddenda2Digit, 
		                       ref pfAddenda5Digit, ref pfXmitNumSys);

			pbXmitNumSys	  = pfXmitNumSys       != 0 ? true:false;
			pbAddenda5Digit	  = pfAddenda5Digit    != 0 ? true:false;
			pbAddenda2Digit	  = pfAddenda2Digit    != 0 ? true:false;
			pbAddendaSeparator= pfAddendaSeparator != 0 ? true:false;
			pbAddendaReq	  = pfAddendaReq       != 0 ? true:false;
			pbXmitCheckChar   = pfXmitCheckChar    != 0 ? true:false;
			pEnabled	  = pfEnabled          != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDGetSetupUPCE( SetupType_t SetupType, 
		      ref bool pE0Enabled, ref bool pE1Enabled, ref bool pbXmitCheckDigit,
		      ref bool pbAddendaReq, ref bool pbExpandVersionE, 
		      ref bool pbAddendaSeparator, ref bool pbAddenda2Digit, 
		      ref bool pbAddenda5Digit, ref bool pbXmitNumSys)
		{
			// UPC-E has two enable flags, E0 and E1, matching SYM_UPCE0 and SYM_UPCE1. Here
			// AddendaReq comes before ExpandVersionE, while TDSetupUPCE takes XmitCheckDigit,
			// XmitNumSys, ExpandVersionE, then the addenda flags with AddendaReq near the end.
			int pfE0Enabled		 = pE0Enabled ? -1:0;
			int pfE1Enabled		 = pE1Enabled ? -1:0;
			int pfXmitCheckDigit	 = pbXmitCheckDigit ? -1:0;
			int pfAddendaReq	 = pbAddendaReq ? -1:0;
			int pfExpandVersionE	 = pbExpandVersionE ? -1:0;
			int pfAddendaSeparator	 = pbAddendaSeparator ? -1:0;
			int pfAddenda2Digit	 = pbAddenda2Digit ? -1:0;
			int pfAddenda5Digit	 = pbAddenda5Digit ? -1:0;
			int pfXmitNumSys	 = pbXmitNumSys ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupUPCE( SetupType, 
		                      ref pfE0Enabled, ref pfE1Enabled, ref pfXmitCheckDigit,
		                      ref pfAddendaReq, ref pfExpandVersionE, ref pfAddendaSeparator,
		                      ref pfAddenda2Digit, ref pfAddenda5Digit, ref pfXmitNumSys);

			pbXmitNumSys	    = pfXmitNumSys       != 0 ? true:false;
			pbAddenda5Digit	    = pfAddenda5Digit    != 0 ? true:false;
			pbAddenda2Digit	    = pfAddenda2Digit    != 0 ? true:false;
			pbAddendaSeparator  = pfAddendaSeparator != 0 ? true:false;
			pbExpandVersionE    = pfExpandVersionE   != 0 ? true:false;
			pbAddendaReq	    = pfAddendaReq       != 0 ? true:false;
			pbXmitCheckDigit    = pfXmitCheckDigit   != 0 ? true:false;
			pE1Enabled	    = pfE1Enabled        != 0 ? true:false;
			pE0Enabled	    = pfE0Enabled        != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDGetSetupInt25(SetupType_t SetupType, ref bool pEnabled,
		        ref short pMinLength, ref short pMaxLength, ref bool pbCheckDigitOn, ref bool pbXmitCheckDigit)
		{
			// The lengths come before the two check-digit flags here, while TDSetupInt25 takes the
			// flags first and the lengths last.
			int pfEnabled		 = pEnabled ? -1:0;
			int pfCheckDigitOn       = pbCheckDigitOn ? -1:0;
			int pfXmitCheckDigit     = pbXmitCheckDigit ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupInt25(SetupType, ref pfEnabled,
		                      ref pMinLength, ref pMaxLength, ref pfCheckDigitOn, ref pfXmitCheckDigit);

			pbXmitCheckDigit	= pfXmitCheckDigit != 0 ? true:false;
			pbCheckDigitOn		= pfCheckDigitOn   != 0 ? true:false;
			pEnabled		= pfEnabled        != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDGetSetupCode93(SetupType_t SetupType, 
		        ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			// Only the enable flag needs conversion; the minimum and maximum lengths are the
			// caller's shorts, written in place.
			int pfEnabled	= pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupCode93( SetupType, 
		              ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupCode128(SetupType_t SetupType, 
		           ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	= pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupCode128( SetupType,
		              ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupMSI(SetupType_t SetupType, 
		                     ref bool pEnabled, ref short pMinLength, 
		                     ref short pMaxLength, ref bool pbXmitCheckChar)
		{
			// The MSI getter and setter share one order: lengths first, then the transmit flag.
			int pfEnabled		= pEnabled ? -1:0;
			int pfXmitCheckChar	= pbXmitCheckChar ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupMSI(SetupType, 
		                    ref pfEnabled, ref pMinLength,  
		                    ref pMaxLength, ref pfXmitCheckChar);

			pbXmitCheckChar	= pfXmitCheckChar != 0 ? true:false;
			pEnabled	= pfEnabled       != 0 ? true:false;

			return( TD_RESULT );
		}

		public static int TDGetSetupIATA25(SetupType_t SetupType, 
		          ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	         = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupIATA25( SetupType,
		        ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupCode11(SetupType_t SetupType, 
		       ref bool pEnabled, ref short pMinLength, 
		       ref short pMaxLength, ref bool pbTwoCheckDigits)
		{
			// The getter returns pbTwoCheckDigits after the lengths, while TDSetupCode11 takes it
			// before them.
			int pfEnabled	     = pEnabled ? -1:0;
			int pfTwoCheckDigits = pbTwoCheckDigits ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupCode11(SetupType, 
		              ref pfEnabled, ref pMinLength, ref pMaxLength,
		              ref pfTwoCheckDigits);

			pbTwoCheckDigits= pfTwoCheckDigits != 0 ? true:false;
			pEnabled	= pfEnabled       != 0 ? true:false;

			return( TD_RESULT );
		}


		public static int TDGetSetupISBT( SetupType_t SetupType, 
		           ref bool pEnabled)
		{
			// ISBT reports only an enable flag, so the whole conversion is one int round trip.
			int pfEnabled	= pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupISBT( SetupType, ref pfEnabled);
			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupRSS(SetupType_t SetupType, 
		                ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			// The length getters for RSS, Code49, PDF417, MicroPDF, Codablock, Composite,
			// DataMatrix, QR and Aztec share this shape: one converted enable flag plus two shorts
			// passed through.
			int pfEnabled	         = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupRSS( SetupType,
		              ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupCode49(SetupType_t SetupType, 
		           ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	         = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupCode49( SetupType,
		              ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupPDF417(SetupType_t SetupType, 
		            ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	         = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupPDF417( SetupType,
		              ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupMicroPDF(SetupType_t SetupType, 
		                  ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	         = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupMicroPDF( SetupType,
		              ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupCodablock(SetupType_t SetupType, 
		              ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	    = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupCodablock( SetupType,
		              ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupComposite( SetupType_t SetupType, 
		                   ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	    = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupComposite( SetupType,
		              ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupCompositeEx( SetupType_t SetupType, 
		                  ref bool pEnabled, ref short pMinLength, ref short pMaxLength,
		                  ref bool pbCompositeOnUpcEan)
		{
			// This is TDGetSetupComposite plus one trailing flag; TDSetupCompositeEx likewise
			// takes the two lengths first and the flag last.
			int pfEnabled		 = pEnabled ? -1:0;
			int pfCompositeOnUpcEan  = pbCompositeOnUpcEan ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupCompositeEx( SetupType,   ref pfEnabled,
		                       ref pMinLength, ref pMaxLength, ref pfCompositeOnUpcEan);

			pbCompositeOnUpcEan = pfCompositeOnUpcEan != 0 ? true:false;
			pEnabled	    = pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupMaxicode( SetupType_t SetupType, ref bool pEnabled,
		       ref short pMinLength, ref short pMaxLength, ref bool pCarrierMsgOnly)
		{
			// The getter places the carrier flag last, while TDSetupMaxicode takes it first and
			// the lengths after.
			int pfEnabled	         = pEnabled ? -1:0;
			int pfCarrierMsgOnly	 = pCarrierMsgOnly ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupMaxicode(SetupType, ref pfEnabled,
		                      ref pMinLength, ref pMaxLength, ref pfCarrierMsgOnly);

			pCarrierMsgOnly= pfCarrierMsgOnly != 0 ? true:false;
			pEnabled       = pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupDataMatrix( SetupType_t SetupType, 
		           ref bool pEnabled, ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	    = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupDataMatrix( SetupType,
		                      ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupQR( SetupType_t SetupType, ref bool pEnabled, 
		               ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	    = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupQR( SetupType,
		                      ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupAztec( SetupType_t SetupType, ref bool pEnabled, 
		               ref short pMinLength, ref short pMaxLength)
		{
			int pfEnabled	    = pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupAztec( SetupType,
		                      ref pfEnabled, ref pMinLength, ref pMaxLength);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupMesa( SetupType_t SetupType, 
		          ref bool pUMSEnabled, ref bool pEMSEnabled, ref bool p3MSEnabled, 
		          ref bool p1MSEnabled, ref bool pIMSEnabled, ref bool p9MSEnabled)	
		{			          
			// The six Mesa flags are converted independently; each one the library leaves alone
			// returns the caller's value.
			int pfUMSEnabled	 = pUMSEnabled ? -1:0;
			int pfEMSEnabled	 = pEMSEnabled ? -1:0;
			int pf3MSEnabled	 = p3MSEnabled ? -1:0;
			int pf1MSEnabled	 = p1MSEnabled ? -1:0;
			int pfIMSEnabled	 = pIMSEnabled ? -1:0;
			int pf9MSEnabled	 = p9MSEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupMesa( SetupType, 
		             ref pfUMSEnabled, ref pfEMSEnabled, ref pf3MSEnabled, 
		             ref pf1MSEnabled, ref pfIMSEnabled, ref pf9MSEnabled);

			p9MSEnabled	    = pf9MSEnabled != 0 ? true:false;
			pIMSEnabled	    = pfIMSEnabled != 0 ? true:false;
			p1MSEnabled	    = pf1MSEnabled != 0 ? true:false;
			p3MSEnabled	    = pf3MSEnabled != 0 ? true:false;
			pEMSEnabled	    = pfEMSEnabled != 0 ? true:false;
			pUMSEnabled	    = pfUMSEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupPostnet(SetupType_t SetupType, ref bool pEnabled, 
		                         ref bool pbXmitCheckChar)
		{
			// Postnet and Planet each report an enable flag and one transmit flag; their setters
			// take the transmit flag alone.
			int pfEnabled	 = pEnabled ? -1:0;
			int pfXmitCheckChar	 = pbXmitCheckChar ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupPostnet( SetupType, ref pfEnabled, ref pfXmitCheckChar);

			pbXmitCheckChar	= pfXmitCheckChar != 0 ? true:false;
			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupPlanet(SetupType_t SetupType, 
		                        ref bool pEnabled, ref bool pbXmitCheckChar)
		{
			int pfEnabled		 = pEnabled ? -1:0;
			int pfXmitCheckChar     = pbXmitCheckChar ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupPlanet( SetupType,
		                       ref pfEnabled, ref pfXmitCheckChar);

			pbXmitCheckChar	= pfXmitCheckChar != 0 ? true:false;
			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupAusPost(SetupType_t SetupType, ref bool pEnabled)
		{
			// AusPost, BPO, CanPost, DutchPost and Japost each report only an enable flag, through
			// the same single-int round trip.
			int pfEnabled	= pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupAusPost( SetupType, ref pfEnabled);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupBPO(SetupType_t SetupType, ref bool pEnabled)
		{
			int pfEnabled	= pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupBPO( SetupType, ref pfEnabled);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupCanPost(SetupType_t SetupType, ref bool pEnabled)
		{
			int pfEnabled	= pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupCanPost( SetupType, ref pfEnabled);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupDutchPost(SetupType_t SetupType, ref bool pEnabled)
		{
			int pfEnabled	= pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupDutchPost( SetupType, ref pfEnabled);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupJapost(SetupType_t SetupType, ref bool pEnabled)
		{
			int pfEnabled	= pEnabled ? -1:0;

			int TD_RESULT = dllApi.TDGetSetupJapost( SetupType, ref pfEnabled);

			pEnabled	= pfEnabled != 0 ? true:false;
			return( TD_RESULT );
		}

		public static int TDGetSetupOCR( SetupType_t SetupType, ref OCRMode_t nFont,
		        char[] pszTemplate, char[] pszGroupG, char[] pszGroupH, char[] pszCheckChar,
		        ref OCRDirection_t nDirection)
		{
			// There is no bool conversion: the enums are written back by reference, and the four
			// arrays must be allocated by the caller with room for what the library writes.
			int TD_RESULT = dllApi.TDGetSetupOCR( SetupType, ref nFont,
		             pszTemplate, pszGroupG, pszGroupH,
		             pszCheckChar, ref nDirection);
			return( TD_RESULT );
		}

		public static int TDSetupCode39(bool bSSXmit, bool bCheckCharOn,
		                         bool bXmitCheckChar, bool bFullAscii, 
		                         bool bAppend, short nMinLength, short nMaxLength)
		{
			// The argument order is SSXmit, CheckCharOn, XmitCheckChar, FullAscii, Append, then
			// the lengths; a true value becomes -1 in each flag slot.
			int TD_RESULT = dllApi.TDSetupCode39( bSSXmit ? -1:0, bCheckCharOn ? -1:0,
		                      bXmitCheckChar ? -1:0, bFullAscii ? -1:0,
		                      bAppend ? -1:0, nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupCodabar(bool bSSXmit, bool bCheckCharOn, 
		         bool bXmitCheckChar, short nMinLength, short nMaxLength)
		{
			// The three flags are converted to -1 or 0 and the lengths passed as is; this wrapper
			// checks nothing about the values, including whether the minimum exceeds the maximum.
			int TD_RESULT = dllApi.TDSetupCodabar( bSSXmit ? -1:0, bCheckCharOn ? -1:0,
		                                     bXmitCheckChar ? -1:0, nMinLength, 
		                                     nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupEAN8(bool bXmitCheckChar,
		                         bool bAddenda2Digit, bool bAddenda5Digit,
		                         bool bAddendaReq, bool bAddendaSeparator)
		{
			// Each flag becomes -1 or 0 in the setter order XmitCheckChar, Addenda2Digit,
			// Addenda5Digit, AddendaReq, AddendaSeparator.
			int TD_RESULT = dllApi.TDSetupEAN8( bXmitCheckChar ? -1:0,
		 bAddenda2Digit ? -1:0, bAddenda5Digit ? -1:0, bAddendaReq ? -1:0, bAddendaSeparator ? -1:0);

			return( TD_RESULT );
		}

		public static int TDSetupEAN13(bool bXmitCheckChar,
		                         bool bAddenda2Digit, bool bAddenda5Digit,
		                         bool bAddendaReq, bool bAddendaSeparator)
		{
			// Same flag order and conversion as TDSetupEAN8.
			int TD_RESULT = dllApi.TDSetupEAN13(bXmitCheckChar ? -1:0, bAddenda2Digit ? -1:0,
		                       bAddenda5Digit ? -1:0, bAddendaReq ? -1:0, bAddendaSeparator ? -1:0);
			return( TD_RESULT );
		}

		public static int TDSetupUPCA(bool bXmitCheckDigit, 
		                        bool bAddenda2Digit, bool bAddenda5Digit,
		                        bool bAddendaReq, bool bAddendaSeparator)
		{
			// There is no XmitNumSys parameter here, although TDGetSetupUPCA reports one.
			int TD_RESULT = dllApi.TDSetupUPCA( bXmitCheckDigit ? -1:0, bAddenda2Digit ? -1:0,
		                        bAddenda5Digit ? -1:0, bAddendaReq ? -1:0, bAddendaSeparator ? -1:0);
			return( TD_RESULT );
		}

		public static int TDSetupUPCE(bool bXmitCheckDigit, bool bXmitNumSys, 
		                          bool bExpandVersionE, bool bAddenda2Digit, bool bAddenda5Digit,
		                          bool bAddendaReq, bool bAddendaSeparator)
		{
			// Seven flags, each converted to -1 or 0. XmitNumSys and ExpandVersionE come second
			// and third, ahead of the addenda flags.
			int TD_RESULT = dllApi.TDSetupUPCE( bXmitCheckDigit ? -1:0, bXmitNumSys ? -1:0, bExpandVersionE ? -1:0,
		                      bAddenda2Digit ? -1:0, bAddenda5Digit ? -1:0,
		                      bAddendaReq ? -1:0, bAddendaSeparator ? -1:0);
			return( TD_RESULT );
		}

		public static int TDSetupInt25(bool bCheckDigitOn, bool bXmitCheckDigit,
		                    short nMinLength, short nMaxLength)
		{
			// The flags come first and the lengths last, the reverse of the getter's order.
			int TD_RESULT = dllApi.TDSetupInt25( bCheckDigitOn ? -1:0, bXmitCheckDigit ? -1:0, nMinLength, nMaxLength);

			return( TD_RESULT );
		}

		public static int TDSetupCode93(short nMinLength, short nMaxLength)
		{
			// This is a direct pass-through: shorts limit each length to -32768..32767, and
			// nothing here orders or bounds them.
			int TD_RESULT = dllApi.TDSetupCode93( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupCode128(short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupCode128( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupMSI(short nMinLength, short nMaxLength,
		                bool bXmitCheckChar)
		{
			// The lengths come first and the transmit flag, converted to -1 or 0, comes last.
			int TD_RESULT = dllApi.TDSetupMSI( nMinLength, nMaxLength, bXmitCheckChar ? -1:0);
			return( TD_RESULT );
		}

		public static int TDSetupIATA25(short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupIATA25( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupCode11(bool bTwoCheckDigits, short nMinLength, 
		                          short nMaxLength)
		{
			// The single flag comes before the lengths.
			int TD_RESULT = dllApi.TDSetupCode11( bTwoCheckDigits ? -1:0, nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupRSS( short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupRSS( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupCode49( short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupCode49( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupPDF417(short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupPDF417( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupMicroPDF( short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupMicroPDF( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupCodablock( short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupCodablock( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupComposite( short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupComposite( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupCompositeEx( short nMinLength, short nMaxLength, 
		                         bool bCompositeOnUpcEan)
		{
			// The flag comes last and is converted to -1 or 0.
			int TD_RESULT = dllApi.TDSetupCompositeEx( nMinLength, nMaxLength, bCompositeOnUpcEan ? -1:0);
			return( TD_RESULT );
		}

		public static int TDSetupMaxicode(bool bCarrierMsgOnly,
		                         short nMinLength, short nMaxLength)
		{
			// The carrier flag comes first, then the lengths.
			int TD_RESULT = dllApi.TDSetupMaxicode( bCarrierMsgOnly ? -1:0, nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupDataMatrix( short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupDataMatrix( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupQR( short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupQR( nMinLength, nMaxLength);
			return( TD_RESULT );
		}
			
		public static int TDSetupAztec( short nMinLength, short nMaxLength)
		{
			int TD_RESULT = dllApi.TDSetupAztec( nMinLength, nMaxLength);
			return( TD_RESULT );
		}

		public static int TDSetupMesa(bool pUMSEnabled, 
		            bool pEMSEnabled, bool p3MSEnabled,
		            bool p1MSEnabled, bool pIMSEnabled, bool p9MSEnabled)
		{
			// The six flags go out in the same order TDGetSetupMesa returns them.
			int TD_RESULT = dllApi.TDSetupMesa( pUMSEnabled ? -1:0, pEMSEnabled ? -1:0, p3MSEnabled ? -1:0,
		                    p1MSEnabled ? -1:0, pIMSEnabled ? -1:0, p9MSEnabled ? -1:0);
			return( TD_RESULT );
		}

		public static int TDSetupPostnet(bool bXmitCheckChar)
		{
			// This takes only the transmit flag; there is no length or enable argument.
			int TD_RESULT = dllApi.TDSetupPostnet( bXmitCheckChar ? -1:0);
			return( TD_RESULT );
		}

		public static int TDSetupPlanet(bool bXmitCheckDigit)
		{
			int TD_RESULT = dllApi.TDSetupPlanet( bXmitCheckDigit ? -1:0);
			return( TD_RESULT );
		}

		public static int TDSetupOCR( OCRMode_t nFont, char[] pszTemplate, 
		               char[] pszGroupG, char[] pszGroupH,
		               char[] pszCheckChar, OCRDirection_t nDirection)
		{
			// All four arrays are copied in only, so the caller's arrays are not changed by this
			// call.
			int TD_RESULT = dllApi.TDSetupOCR( nFont, pszTemplate, pszGroupG, pszGroupH, pszCheckChar, nDirection);
			return( TD_RESULT );
		}

		public static int TDGetImage(byte[] pImageBuffer, ref int pdwSize,
		       short nTop, short nLeft, short nRight, short nBottom, short nSkip, 
		       short nBits, FileFormat_t nFormat, short nWhiteValue, short nExposeAttempts, 
		       short nGap, bool Invert, IntPtr fpProgress)
		{
			// Only Invert is converted; every other argument, including the pinned buffer and
			// pdwSize, passes straight through in the native order.
			int TD_RESULT = dllApi.TDGetImage(pImageBuffer, ref pdwSize, nTop, nLeft, nRight, nBottom, nSkip, 
		                          nBits, nFormat, nWhiteValue, nExposeAttempts, nGap, Invert ? -1:0, fpProgress);
			return( TD_RESULT );
		}

		public static int TDGetImageData(int dwNumberToRead, 
		             byte[] pBuffer, ref int pNumBytesRead)
		{
			// Both the buffer and the count are the caller's own, so the bytes read and their
			// number land directly in them.
			int TD_RESULT = dllApi.TDGetImageData(dwNumberToRead, pBuffer, ref pNumBytesRead);
			return( TD_RESULT );
		}

		public static int TDMakeImageFile(char[] pFileName, byte[] pBuffer, 
		               int dwSize, short nWidth, short nHeight, int dwFormat)
		{
			// Only pBuffer is pinned, and dwSize is passed separately, so the caller must keep
			// dwSize within pBuffer.Length; nothing here compares the two.
			int TD_RESULT = dllApi.TDMakeImageFile(pFileName, pBuffer, dwSize, nWidth, nHeight, dwFormat);
			return( TD_RESULT );
		}

		public static int TDImageStreamInit(short nSkip, 
		               ref RECT imgRect,
		               bool bFlip)
		{
			// bFlip becomes -1 or 0, and the rectangle travels by reference in RECT's left, top,
			// right, bottom layout.
			int TD_RESULT = dllApi.TDImageStreamInit(nSkip, ref imgRect, bFlip ? -1:0);
			return( TD_RESULT );
		}

		public static int TDImageStreamStart()
		{
			int TD_RESULT = dllApi.TDImageStreamStart();
			return( TD_RESULT );
		}

		public static int TDImageStreamRead(byte[] pImageBuffer, ref int pdwSize)
		{
			// pdwSize is read and written in place, so after the call it holds whatever size the
			// library reports.
			int TD_RESULT = dllApi.TDImageStreamRead(pImageBuffer, ref pdwSize);
			return( TD_RESULT );
		}

		public static int TDImageStreamStop()
		{
			int TD_RESULT = dllApi.TDImageStreamStop();
			return( TD_RESULT );
		}

		public static int TDStartIntellImgXfer(IntellImgDesc_t pImageDesc)
		{
			// The array has exactly eight slots, one for each IntellImgDesc_t field, filled by
			// explicit index so the order below is the order the library receives.
			int[] ImageDesc = new int [8];
			int TD_RESULT; 

			ImageDesc[ 0] = pImageDesc.AspectRatio;
			ImageDesc[ 1] = pImageDesc.OffsetX;
			ImageDesc[ 2] = pImageDesc.OffsetY;
			ImageDesc[ 3] = pImageDesc.width;
			ImageDesc[ 4] = pImageDesc.height;
			ImageDesc[ 5] = pImageDesc.resolution;
			// The enum is cast to its int value: FF_RAW_BINARY gives 0 and FF_RAW_GRAY gives 1.
			ImageDesc[ 6] = (int) pImageDesc.format;
			ImageDesc[ 7] = pImageDesc.reserved;

			TD_RESULT = dllApi.TDStartIntellImgXfer(ImageDesc);
			return( TD_RESULT );
		}

		public static int TDGetImagerInfo(ref short pnCols, ref short pnRows, ref short pnBits)
		{
			// All three values come back as shorts written directly into the caller's variables.
			int TD_RESULT = dllApi.TDGetImagerInfo(ref pnCols, ref pnRows, ref pnBits);
			return( TD_RESULT );
		}

		public static int TDGetSetupImager(SetupType_t SetupType, ref ImagerSetup_t pImagerSet)
		{
			// The struct is passed by reference, so the library fills the caller's ImagerSetup_t
			// directly.
			int TD_RESULT = dllApi.TDGetSetupImager(SetupType, ref pImagerSet);
			return( TD_RESULT );
		}

		public static int TDAcquireImage(ref ImagerSetup_t pImagerSet)
		{
			// This uses the same struct type as TDGetSetupImager; any native change to it is
			// visible to the caller afterwards.
			int TD_RESULT = dllApi.TDAcquireImage(ref pImagerSet);
			return( TD_RESULT );
		}

		public static int TDGetLastImageSize(ref short pwCols, ref short pwRows, ref int pdwSize)
		{
			// Columns and rows come back as shorts and the size as an int.
			int TD_RESULT = dllApi.TDGetLastImageSize(ref pwCols, ref pwRows, ref pdwSize);
			return( TD_RESULT );
		}

		public static int TDSaveConfigFile(string pFileName)
		{
			// The ref refers to this method's own parameter, so any change the library makes to
			// the string is copied back into that local copy only; the caller's string stays as it
			// was.
			int TD_RESULT = dllApi.TDSaveConfigFile(ref pFileName);
			return( TD_RESULT );
		}

		public static int TDLoadConfigFile(string pFileName)
		{
			// As with TDSaveConfigFile, only the local copy of pFileName is passed by reference.
			int TD_RESULT = dllApi.TDLoadConfigFile(ref pFileName);
			return( TD_RESULT );
		}

		public static int TDGetScanMode(ref int dwScanMode)
		{
			// The mode comes back as a plain int; casting it to ScanMode gives the named value.
			int TD_RESULT = dllApi.TDGetScanMode(ref dwScanMode);
			return( TD_RESULT );
		}

		public static int TDSetScanMode(int dwScanMode)
		{
			// Any int is forwarded, including values with no ScanMode member.
			int TD_RESULT = dllApi.TDSetScanMode(dwScanMode);
			return( TD_RESULT );
		}

	} // class Api ////////////////////////////////////
	}  // class Wrap: public
}	// namespace TDdecodeceVB
