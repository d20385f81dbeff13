namespace IMGdecodeceVB
{
    partial class Wrap
    {
        /// <summary>
        /// Definitions used for the wrapper classes
        /// </summary>
        public class Def
        {
            /// <summary>
            /// AIM identifiers are not unique per symbology: several constants share a letter, for
            /// example Aztec and Mesa both use 'z', PDF417, MicroPDF and TLC39 all use 'L', and the
            /// postal codes all use 'X'. A switch over these constants cannot list two with the
            /// same value as separate cases.
            /// </summary>
            public const char AIMID_AZTEC = 'z';
            public const char AIMID_MESA = 'z';
            public const char AIMID_CODABAR = 'F';
            public const char AIMID_CODE11 = 'H';
            public const char AIMID_CODE128 = 'C';
            public const char AIMID_CODE39 = 'A';
            public const char AIMID_CODE49 = 'T';
            public const char AIMID_CODE93 = 'G';
            public const char AIMID_COMPOSITE = 'e';
            public const char AIMID_DATAMATRIX = 'd';
            public const char AIMID_EAN = 'E';
            public const char AIMID_INT25 = 'I';
            public const char AIMID_MAXICODE = 'U';
            public const char AIMID_MICROPDF = 'L';
            public const char AIMID_PDF417 = 'L';
            public const char AIMID_OCR = 'Z';
            public const char AIMID_QR = 'Q';
            public const char AIMID_RSS = 'e';
            public const char AIMID_UPC = 'E';
            public const char AIMID_POSTNET = 'X';
            public const char AIMID_ISBT = 'C';
            public const char AIMID_BPO = 'X';
            public const char AIMID_CANPOST = 'X';
            public const char AIMID_AUSPOST = 'X';
            public const char AIMID_IATA25 = 'R';
            public const char AIMID_CODABLOCK = 'O';
            public const char AIMID_JAPOST = 'X';
            public const char AIMID_PLANET = 'X';
            public const char AIMID_DUTCHPOST = 'X';
            public const char AIMID_MSI = 'M';
            public const char AIMID_TLC39 = 'L';

            /// <summary>
            /// Symbology identifiers also repeat in places, for example Aztec and Mesa share 'z',
            /// Code128 and ISBT share 'j', and Composite and RSS share 'y'. So a received code ID
            /// alone does not always name a single symbology.
            /// </summary>
            public const char SYMID_AZTEC = 'z';
            public const char SYMID_MESA = 'z';
            public const char SYMID_CODABAR = 'a';
            public const char SYMID_CODE11 = 'h';
            public const char SYMID_CODE128 = 'j';
            /// <summary>
            /// Code IDs are case-sensitive: 'I' here differs from 'i' for Code93, and 'D' for EAN8
            /// differs from 'd' for EAN13. Any comparison must keep the exact case.
            /// </summary>
            public const char SYMID_EAN128 = 'I';
            public const char SYMID_CODE39 = 'b';
            public const char SYMID_CODE49 = 'l';
            public const char SYMID_CODE93 = 'i';
            public const char SYMID_COMPOSITE = 'y';
            public const char SYMID_DATAMATRIX = 'w';
            public const char SYMID_EAN8 = 'D';
            public const char SYMID_EAN13 = 'd';
            public const char SYMID_INT25 = 'e';
            public const char SYMID_MAXICODE = 'x';
            public const char SYMID_MICROPDF = 'R';
            public const char SYMID_PDF417 = 'r';
            public const char SYMID_POSTNET = 'P';
            public const char SYMID_OCR = 'o';
            public const char SYMID_QR = 's';
            public const char SYMID_RSS = 'y';
            public const char SYMID_UPCA = 'c';
            public const char SYMID_UPCE = 'E';
            public const char SYMID_ISBT = 'j';
            public const char SYMID_BPO = 'B';
            public const char SYMID_CANPOST = 'C';
            public const char SYMID_AUSPOST = 'A';
            public const char SYMID_IATA25 = 'f';
            public const char SYMID_CODABLOCK = 'q';
            public const char SYMID_JAPOST = 'J';
            public const char SYMID_PLANET = 'L';
            public const char SYMID_DUTCHPOST = 'K';
            public const char SYMID_MSI = 'g';
            public const char SYMID_TLC39 = 'T';
            /// <summary>
            /// This integer constant is 21, the same number the Symbol enum gives to SYM_UPCE0, so
            /// it does not match SYM_UPCE1 (22).
            /// </summary>
            public const int SYM_UPCE = (int)Symbol.SYM_UPCE0;
            /// <summary>
            /// ITF shares its AIM letter with Interleaved 2 of 5 and its code ID with SYMID_INT25;
            /// SYM_ITF is 12, the same index as Symbol.SYM_INT25.
            /// </summary>
            public const char AIMID_ITF = AIMID_INT25;
            public const char SYMID_ITF = SYMID_INT25;
            public const int SYM_ITF = (int)Symbol.SYM_INT25;
            /// <summary>
            /// IATA shares both letters with the IATA25 constants; SYM_IATA is 27, the same index
            /// as Symbol.SYM_IATA25.
            /// </summary>
            public const char AIMID_IATA = AIMID_IATA25;
            public const char SYMID_IATA = SYMID_IATA25;
            public const int SYM_IATA = (int)Symbol.SYM_IATA25;

            public const int ENGINE_API_RESPONSE_LEN = 1000;
            public const int MAX_SYMBOLOGIES = 100;
            /// <summary>
            /// MAX_MESSAGE_LENGTH is the smallest size the IMGWaitForDecode documentation allows
            /// for the message array the caller passes in.
            /// </summary>
            public const int MAX_MESSAGE_LENGTH = 4096;

            /// <summary>
            /// Values are implicit and in sequence from 0, so inserting or reordering a member
            /// shifts every later index. NUM_SYMBOLOGIES is the count of members above it, which is
            /// 34.
            /// </summary>
            public enum Symbol
            {
                SYM_AZTEC = 0, SYM_MESA, SYM_CODABAR, SYM_CODE11, SYM_CODE128, SYM_CODE39, SYM_CODE49, SYM_CODE93, SYM_COMPOSITE, SYM_DATAMATRIX, SYM_EAN8, SYM_EAN13, SYM_INT25,
        SYM_MAXICODE,  SYM_MICROPDF, SYM_OCR, SYM_PDF417,    SYM_POSTNET, SYM_QR, SYM_RSS, SYM_UPCA, SYM_UPCE0,   SYM_UPCE1,     SYM_ISBT, SYM_BPO,
        SYM_CANPOST, SYM_AUSPOST, SYM_IATA25, SYM_CODABLOCK, SYM_JAPOST,   SYM_PLANET,   SYM_DUTCHPOST,   SYM_MSI,    SYM_TLCODE, NUM_SYMBOLOGIES
            }
            public const int IMG_FORMAT_BMP = 0x00;
            public const int IMG_FORMAT_JPEG_LOW = 0x01;
            public const int IMG_FORMAT_JPEG_MID = 0x02;
            public const int IMG_FORMAT_JPEG_HI = 0x03;
            /// <summary>
            /// The PROG flags sit above the low format bits, so they can be ORed onto a format
            /// value, for example 0x100 | 0x01.
            /// </summary>
            public const int IMG_FORMAT_PROG_STRETCH = 0x100;
            public const int IMG_FORMAT_PROG_BINARY = 0x200;

            public const int IMG_DECODEMODE_NORMAL = 0x00;
            public const int IMG_DECODEMODE_MULTISTEP = 0x01;
            public const int IMG_DECODEMODE_PACKAGE = 0x02;

            /// <summary>
            /// LED status enums
            /// </summary>
            public const int IMG_LEDOFF = 0x00;
            /// <summary>
            /// Values 0 to 2 are the states IMGSetLED takes and IMGGetLED reports.
            /// </summary>
            public const int IMG_LEDEROF = 0x01;
            public const int IMG_LEDON = 0x02;
            public const int IMG_BUZOFF = 0x00;
            public const int IMG_BUZON = 0x01;
            public const int IMG_VIBOFF = 0x00;
            public const int IMG_VIBON = 0x01;

            public const int IMG_DECODE_VERYQUICK = 100;
            public const int IMG_DECODE_QUICK = 200;
            public const int IMG_DECODE_NORMAL = 400;
            public const int IMG_DECODE_DELIBERATE = 800;
            /// <summary>
            /// This is the one decode level that is 0, not a rising millisecond-like value, even
            /// though it comes after 800 in the list.
            /// </summary>
            public const int IMG_DECODE_VERYDELIBERATE = 0;

            #region Error Codes

            /// <summary>
            /// Values below IMG_SUCCESS are negative and values above it run from 1 upward. Callers
            /// should compare against IMG_SUCCESS for equality, not test for a sign.
            /// </summary>
            public const int IMG_ERR_LOWBATTERY = -4;
            public const int IMG_ERR_NOTINITIALIZED = -3;
            public const int IMG_ERR_INVALID_ACCESS = -2;
            /// <summary>
            /// -1 falls within the negative range but its name does not carry the ERR prefix.
            /// </summary>
            public const int IMG_INITIALIZE = -1;
            public const int IMG_SUCCESS = 0;
            public const int IMG_ERR_BADFILENAME = 1;
            public const int IMG_ERR_BADPORT = 2;
            public const int IMG_ERR_BADREGION = 3;
            public const int IMG_ERR_DRIVER = 4;
            public const int IMG_ERR_ENGINEBUSY = 5;
            public const int IMG_ERR_FILE = 6;
            public const int IMG_ERR_FILEINCOMPATIBLE = 7;
            public const int IMG_ERR_FILEINVALID = 8;
            public const int IMG_ERR_MEMORY = 9;
            public const int IMG_ERR_NODECODE = 10;
            public const int IMG_ERR_NODRIVER = 11;
            public const int IMG_ERR_NOIMAGE = 12;
            public const int IMG_ERR_NORESPONSE = 13;
            public const int IMG_ERR_NOTCONNECTED = 14;
            public const int IMG_ERR_PARAMETER = 15;
            public const int IMG_ERR_UNSUPPORTED = 16;
            public const int IMG_ERR_UPGRADE = 17;
            public const int IMG_ERR_MENUDECODE = 18;
            public const int IMG_ERR_REFLASH = 19;
            public const int IMG_ERR_NOTRIGGER = 20;
            public const int IMG_ERR_BADSMARTIMAGE = 21;
            public const int IMG_ERR_SMARTIMAGETOOLARGE = 22;
            public const int IMG_ERR_BUFFER_TOO_SMALL = 23;

            #endregion

            #region OCR options
            /// <summary>
            /// Values start at 0 and run in list order.
            /// </summary>
            public enum OCRDirection_t
            {
                LeftToRight = 0,
                TopToBottom,
                RightToLeft,
                BottomToTop
            }
            /// <summary>
            /// OCR_DISABLED is 0, so a zero or default value means OCR is off.
            /// </summary>
            public enum OCRMode_t
            {
                OCR_DISABLED = 0,
                OCR_A,
                OCR_B,
                OCR_MONEY,
                OCR_MICR_UNSUPPORTED
            }
            #endregion

            #region New Settings Format

            /// <summary>
            /// DEFAULT is 0, so an uninitialised field selects the default setup.
            /// </summary>
            public enum SetupType_t
            {
                SETUP_TYPE_DEFAULT = 0,
                SETUP_TYPE_CURRENT
            }
            #endregion

            /// <summary>
            /// Members are numbered 0, 1 and 2 in list order.
            /// </summary>
            public enum ImageFormat
            {
                /// <summary>
                /// 1-bit image
                /// </summary>
                IMAGE_2MONO = 0,
                /// <summary>
                /// 2-bit image
                /// </summary>
                IMAGE_4MONO_DITHER,
                /// <summary>
                /// 8-bit image
                /// </summary>
                IMAGE_256MONO
            }
            /// <summary>
            /// Specifies the format of the file that will hold captured image and decode response data
            /// </summary>
            public enum FileFormat_t
            {
                /// <summary>
                /// data is saved in binary format (bits representing monochrome decode shapshot is preceded by HEX representation of the # of bits)
                /// </summary>
                FF_RAW_BINARY,
                /// <summary>
                /// Every pixel is saved in 0-255 scale (uncompressed 8-bit image). All alignment information is lost in this format.
                /// </summary>
                FF_RAW_GRAY
            }

            /// <summary>
            /// Members are numbered 0 to 3. IMG_SCAN_MODE_NUM (4) is the count of modes, not a mode
            /// itself.
            /// </summary>
            public enum ScanMode
            {
                /// <summary>
                /// High speed codes - 1D and large 2D codes only
                /// </summary>
                IMG_SCAN_MODE_WINDOWSIDE,
                /// <summary>
                /// Performance at close to medium distances - 1D and large 2D codes only
                /// </summary>
                IMG_SCAN_MODE_INDOOR,
                /// <summary>
                /// Performance at medium to far distances - 1D and large 2D codes only
                /// </summary>
                IMG_SCAN_MODE_WAREHOUSE,
                /// <summary>
                /// Sunlight - 1D and large 2D codes only
                /// </summary>
                IMG_SCAN_MODE_OUTDOOR,
                /// <summary>
                /// This member is only a count and should not be passed to IMGSetScanMode.
                /// </summary>
                IMG_SCAN_MODE_NUM
            }
            /// <summary>
            /// Members are numbered 0, 1 and 2 in list order, which is the integer each stands for.
            /// </summary>
            public enum ExposureMode_t
            {
                /// <summary>
                /// Exposure at maximum level and gain does not change. Host software has full control over exposure control.
                /// </summary>
                EXP_MODE_FIXED,
                /// <summary>
                /// Host makes the decision to adjust exposure based on image quality.
                /// </summary>
                EXP_MODE_ONCHIP,
                /// <summary>
                /// Image Sensor makes all the decisions. Host is not allowed to adjust. This mode is applied to initial bringup 
                /// phase where Host does not make any adjustment. Use EXP_MODE_ONCHIP since this mode does not perform well in 
                /// all situations as host software has very limited control of exposure during scan.
                /// </summary>
                EXP_MODE_CASIO
            }
        }
    }
}
