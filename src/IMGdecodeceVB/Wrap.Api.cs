/*
 * Exposes the native IMGdecodece library to managed code through two layers: a private nested
 * class of P/Invoke declarations, and public static methods that forward each call and return the
 * native int status unchanged. Most wrappers are pure pass-throughs. The symbology getters instead
 * copy each bool argument into a local int, pass that int's address to the native function, and
 * convert the result back to bool, so managed bools and native integer flags never share storage.
 * Api keeps no fields, and nothing here tracks whether IMGInit or IMGConnect has run. Ordering
 * problems therefore surface as native status codes such as Def.IMG_ERR_NOTINITIALIZED.
 */
using System;
using System.Runtime.InteropServices;

namespace IMGdecodeceVB
{
    /// <summary>
    /// Wrapper class containing all the API's to get imager data
    /// </summary>
    public partial class Wrap
    {
        /// <summary>
        /// Wrapper functions for the imager API calls
        /// </summary>

        public class Api
        {
            #region Dll API definition
            /// <summary>
            /// Because this class is private, its externs can be called only from inside Api, and
            /// outside code must go through the public wrappers below. Each entry names the library
            /// "IMGdecodece" without an extension, and the runtime loader resolves the platform
            /// file name. CharSet.Ansi makes char and char[] arguments cross as single ANSI bytes.
            /// SetLastError = true lets Marshal.GetLastWin32Error read the platform error right
            /// after a call, before another P/Invoke overwrites it.
            /// </summary>
            private class dllApi
            {
                #region general

                /// <summary>
                /// Takes nothing and returns only the status int. A missing library is not reported
                /// through this int: it raises DllNotFoundException at the first call into any of
                /// these externs.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGInit();
                /// <summary>
                /// Counterpart of IMGInit with the same argument-free shape, so nothing is
                /// marshaled except the returned status.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGDeinit();
                /// <summary>
                /// Status-only call. Any connection state it sets up lives in the native library,
                /// because neither dllApi nor Api holds fields to remember it.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGConnect();
                /// <summary>
                /// Same argument-free shape as IMGConnect. Calling it without a prior connect is
                /// judged by the native side, which Def describes with codes such as
                /// IMG_ERR_NOTCONNECTED (14).
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGDisconnect();
                #endregion
                #region imager settings
                /// <summary>
                /// A by-value bool under default P/Invoke rules crosses as a four-byte integer,
                /// true as 1 and false as 0, and nothing is written back to the caller.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGAimerOn(bool bEnable);
                /// <summary>
                /// Same single-flag shape as IMGAimerOn. The flag goes by value, so the caller's
                /// variable cannot change.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGIlluminationOn(bool bEnable);
                /// <summary>
                /// The byte array is pinned and passed as a pointer, so the native code writes
                /// image bytes straight into the caller's array. pSize goes by address, letting the
                /// native side read a size from it and write one back. Nothing fills pSize from the
                /// array length, so the caller sets it. The region arguments arrive here as top,
                /// left, right, bottom, unlike IMGStartStream.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetImage(byte[] pImageBuffer, ref int pSize, int nTop, int nLeft, int nRight, int nBottom, int dwSkip, int dwFormat, int dwWhiteValue); /*IN Image Format, IN White Value*/

                #endregion
                #region streaming

                /// <summary>
                /// The region order here is left, top, right, bottom, not the top-first order of
                /// IMGGetImage, so a call site moved between the two must reorder its arguments.
                /// dwFormat is a plain int, and any Def.IMG_FORMAT_* value or other integer passes
                /// through unchecked.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGStartStream(int nLeft, int nTop, int nRight, int nBottom, int dwSkip, int dwFormat);
                /// <summary>
                /// Uses the same pinned-buffer and by-address size pattern as IMGGetImage. No
                /// managed lock guards the buffer, so one array shared between threads can be
                /// written by this call while another thread reads it.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetStreamData(byte[] pImageBuffer, ref int pSize);
                /// <summary>
                /// Status-only call that ends what IMGStartStream began. Whether it may be called
                /// with no stream running is decided by the native library.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGStopStream();

                #endregion
                #region others

                /// <summary>
                /// Receives the fields of Wrap.IntellImgDesc_t as separate ints rather than the
                /// struct itself. A caller holding that struct passes AspectRatio, OffsetX,
                /// OffsetY, width, height, resolution and format one by one, casting format from
                /// Def.FileFormat_t to int. The struct's reserved field has no parameter here.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGCaptureSign(Byte[] pImg_data, int dwAspectRatio, int nOffsetX, int nOffsetY, int dwWidth, int dwHeight, int nResolution, int dwFormat);
                /// <summary>
                /// The single output int goes by address and is overwritten in place in the
                /// caller's variable.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetPrintWeight(ref int pPrintWeight);
                /// <summary>
                /// Takes the print weight by value as an int, with no range check on the managed
                /// side.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetPrintWeight(int dwPrintWeight);

                #endregion
                #region Decode Algo, LED, Buzz, Vib, ISBT
                #region Decode Algorithm

                /// <summary>
                /// ptcMessage is an [Out] char[] under CharSet.Ansi, so it is not pinned. The
                /// marshaler gives the native side a byte buffer the size of the array and converts
                /// those bytes back to chars on return. The three ref chars each cross as one ANSI
                /// byte by address. fpCallBack is a raw pointer; if it was made from a delegate,
                /// that delegate must stay reachable while the native side may call it.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGWaitForDecode(int dwTime, [Out] char[] ptcMessage, ref char ptcCodeID, ref char ptcAimID, ref char ptcSymModifier, ref int pLength, IntPtr fpCallBack); /*OUT PAyload, OUT Symbology Identifier*/
                /// <summary>
                /// pbyMessage is a blittable byte array, so it is pinned and written in place with
                /// no ANSI conversion. Binary payload bytes therefore come back exactly as the
                /// native side produced them, which the char[] form cannot promise because its
                /// bytes are mapped through the ANSI code page.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGWaitForDecodeRaw(int dwTime, byte[] pbyMessage, ref char ptcCodeID, ref char ptcAimID, ref char ptcSymModifier, ref int pLength, IntPtr fpCallBack); /*OUT PAyload, OUT Symbology Identifier*/
                /// <summary>
                /// All three outputs go by address. pMode can be compared with Def.IMG_DECODEMODE_*
                /// (0, 1, 2), and ptcSeparator comes back as one ANSI byte widened to a char.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetDecodeMode(ref int pMode, ref int pNum, ref char ptcSeparator);
                /// <summary>
                /// The inputs match the getter's order: mode, count, then separator, with the
                /// separator sent by value as a single ANSI byte.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetDecodeMode(int dwMode, int dwNum, char tcSeparator);

                #endregion
                #region LED, Buzz, Vib

                /// <summary>
                /// LED state is a plain int. Def lists IMG_LEDOFF 0, IMG_LEDEROF 1 and IMG_LEDON 2,
                /// but nothing here limits the value to that range.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetLED(ref int pLED);
                /// <summary>
                /// Forwards the LED int by value; a value outside Def's three constants reaches the
                /// native side as is.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetLED(int dwLED);
                /// <summary>
                /// The buzzer uses Def's on/off pair, IMG_BUZOFF 0 and IMG_BUZON 1, read back
                /// through the address of an int.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetBuzzer(ref int pBuzzer);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetBuzzer(int dwBuzzer);
                /// <summary>
                /// The vibrator follows the buzzer's pattern, with Def's IMG_VIBOFF 0 and IMG_VIBON
                /// 1.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetVibrator(ref int pVibrator);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetVibrator(int dwVibrator);

                #endregion
                #region ISBT

                /// <summary>
                /// The getter reports the flag as an int while the setter below takes a bool. That
                /// mismatch is why the public IMGGetISBT converts through a local int.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetISBT(ref int pEnabled);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetISBT(bool bEnabled);

                #endregion
                #endregion
                #region Symbologies
                #region Codabar

                /// <summary>
                /// Every output is an int passed by address, including the yes/no flags. The public
                /// wrapper turns those flags back into bools, so its callers work with bool while
                /// the native side reads and writes four-byte ints.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetCodabar(ref int pEnabled, ref int pMinLength, ref int pMaxLength, ref int pSSXmit, ref int pCheckCharOn, ref int pXmitCheckChar);
                /// <summary>
                /// The setter takes the same settings in the same order as the getter, with bools
                /// for the flags. Values read through the public getter can be passed straight back
                /// here.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetCodabar(bool bEnabled, int dwMinLength, int dwMaxLength, bool bSSXmit, bool bCheckCharOn, bool bXmitCheckChar);

                #endregion
                #region Code11

                /// <summary>
                /// Four outputs: the enable flag, two length limits, and a two-check-digits flag
                /// that the public wrapper converts to bool.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetCode11(ref int pEnabled, ref int pMinLength, ref int pMaxLength, ref int pTwoCheckDigits);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetCode11(bool bEnabled, int dwMinLength, int dwMaxLength, bool bTwoCheckDigits);

                #endregion
                #region Code128

                /// <summary>
                /// This getter, like several below, has just one flag plus min and max lengths, so
                /// its public wrapper converts only the first argument.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetCode128(ref int pEnabled, ref int pMinLength, ref int pMaxLength);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetCode128(bool bEnabled, int dwMinLength, int dwMaxLength);

                #endregion
                #region Code39

                /// <summary>
                /// With eight by-address ints, this is one of the two widest declarations. The
                /// marshaler matches arguments by position, so the order here must match the native
                /// function's parameter list exactly.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetCode39(ref int pEnabled, ref int pMinLength, ref int pMaxLength, ref int pSSXmit, ref int pCheckCharOn, ref int pXmitCheckChar, ref int pFullAscii, ref int pAppend);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetCode39(bool bEnabled, int dwMinLength, int dwMaxLength, bool bSSXmit, bool bCheckCharOn, bool bXmitCheckChar, bool bFullAscii, bool bAppend);

                #endregion
                #region Code49

                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetCode49(ref int pEnabled, ref int pMinLength, ref int pMaxLength);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetCode49(bool bEnabled, int dwMinLength, int dwMaxLength);
                /// <summary>
                /// A single-flag getter placed under the Code49 region, with its own native entry
                /// point separate from IMGGetCode49.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetTLC39(ref int pEnabled);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetTLC39(bool bEnabled);

                #endregion
                #region Code93

                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetCode93(ref int pEnabled, ref int pMinLength, ref int pMaxLength);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetCode93(bool bEnabled, int dwMinLength, int dwMaxLength);

                #endregion
                #region Composite

                /// <summary>
                /// Length limits plus one extra flag that the public wrapper converts alongside the
                /// enable flag.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetComposite(ref int pEnabled, ref int pMinLength, ref int pMaxLength, ref int pCompositeOnUpcEan);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetComposite(bool bEnabled, int dwMinLength, int dwMaxLength, bool bCompositeOnUpcEan);

                #endregion
                #region EAN13

                /// <summary>
                /// No length limits here; all six outputs are flags, so each one round-trips
                /// through a local int in the public wrapper.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetEAN13(ref int pEnabled, ref int pXmitCheckChar, ref int pAddendaReq, ref int pAddendaSeparator, ref int pAddenda2Digit, ref int pAddenda5Digit);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetEAN13(bool bEnabled, bool bXmitCheckChar, bool bAddendaReq, bool bAddendaSeparator, bool bAddenda2Digit, bool bAddenda5Digit);

                #endregion
                #region EAN8

                /// <summary>
                /// Same six-flag shape as IMGGetEAN13 but a separate native entry point, so
                /// settings read here say nothing about EAN13.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetEAN8(ref int pEnabled, ref int pXmitCheckChar, ref int pAddendaReq, ref int pAddendaSeparator, ref int pAddenda2Digit, ref int pAddenda5Digit);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetEAN8(bool bEnabled, bool bXmitCheckChar, bool bAddendaReq, bool bAddendaSeparator, bool bAddenda2Digit, bool bAddenda5Digit);

                #endregion
                #region IATA

                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetIATA(ref int pEnabled, ref int pMinLength, ref int pMaxLength);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetIATA(bool bEnabled, int dwMinLength, int dwMaxLength);

                #endregion
                #region ITF

                /// <summary>
                /// Two length ints and three flags, in the order enable, min, max, check digit on,
                /// transmit check digit.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetITF(ref int pEnabled, ref int pMinLength, ref int pMaxLength, ref int pCheckDigitOn, ref int pXmitCheckDigit);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetITF(bool bEnabled, int dwMinLength, int dwMaxLength, bool bCheckDigitOn, bool bXmitCheckDigit);

                #endregion
                #region MicroPDF

                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetMicroPDF(ref int pEnabled, ref int pMinLength, ref int pMaxLength);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetMicroPDF(bool bEnabled, int dwMinLength, int dwMaxLength);

                #endregion
                #region MSI

                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetMSI(ref int pEnabled, ref int pMinLength, ref int pMaxLength, ref int pXmitCheckChar);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetMSI(bool bEnabled, int dwMinLength, int dwMaxLength, bool bXmitCheckChar);

                #endregion
                #region PDF417

                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetPDF417(ref int pEnabled, ref int pMinLength, ref int pMaxLength);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetPDF417(bool bEnabled, int dwMinLength, int dwMaxLength);

                #endregion
                #region RSS

                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetRSS(ref int pEnabled, ref int pMinLength, ref int pMaxLength);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetRSS(bool bEnabled, int dwMinLength, int dwMaxLength);

                #endregion
                #region UPCA

                /// <summary>
                /// Seven flags; the last, pXmitNumSys, has no counterpart in the EAN getters.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetUPCA(ref int pEnabled, ref int pXmitCheckDigit, ref int pAddendaReq, ref int pAddendaSeparator, ref int pAddenda2Digit, ref int pAddenda5Digit, ref int pXmitNumSys);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetUPCA(bool bEnabled, bool bXmitCheckDigit, bool bAddendaReq, bool bAddendaSeparator, bool bAddenda2Digit, bool bAddenda5Digit, bool bXmitNumSys);

                #endregion
                #region UPCE

                /// <summary>
                /// UPCA's seven flags plus pExpandVersionE, making eight by-address ints like
                /// IMGGetCode39.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetUPCE(ref int pEnabled, ref int pXmitCheckDigit, ref int pAddendaReq, ref int pAddendaSeparator, ref int pAddenda2Digit, ref int pAddenda5Digit, ref int pXmitNumSys, ref int pExpandVersionE);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetUPCE(bool bEnabled, bool bXmitCheckDigit, bool bAddendaReq, bool bAddendaSeparator, bool bAddenda2Digit, bool bAddenda5Digit, bool bXmitNumSys, bool bExpandVersionE);

                #endregion
                #region Codablock

                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetCodablock(ref int pEnabled, ref int pMinLength, ref int pMaxLength);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetCodablock(bool bEnabled, int dwMinLength, int dwMaxLength);

                #endregion
                #endregion
                #region Advanced Configuration

                /// <summary>
                /// The aimer setting as a plain int, separate from the bool switch in IMGAimerOn;
                /// this pair passes the int through with no conversion.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetAimer(ref int pAim);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetAimer(int dwAim);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetIllumination(ref int pIll);
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetIllumination(int dwIll);
                /// <summary>
                /// VBByRefStr marshals the string by reference as ANSI and copies native changes
                /// back into the managed string variable passed with ref.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSaveConfigFile([MarshalAsAttribute(UnmanagedType.VBByRefStr)] ref string pFileName);
                /// <summary>
                /// Same by-reference ANSI string marshaling as IMGSaveConfigFile, with the same
                /// copy-back into the ref variable.
                /// </summary>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGLoadConfigFile([MarshalAsAttribute(UnmanagedType.VBByRefStr)] ref string pFileName);

                #endregion

                #region advanced functionality

                #region scan mode APO

                /// <summary>
                /// IMGGetScanMode 
                ///  	Retrieves the current scan mode
                /// </summary>
                /// <param name="pScanMode">OUT - pointer to a integer variable assigned to store the current scan mode (see enum ScanMode for options)  </param>
                /// <returns></returns>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetScanMode(ref int pScanMode);

                /// <summary>
                /// IMGSetScanMode 
                /// 	Sets the scan mode
                /// </summary>
                /// <param name="dwScanMode">IN - Scan mode to be set (see enum ScanMode for options)  </param>
                /// <returns></returns>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetScanMode(int dwScanMode);

                #endregion

                #region non blocking decode

                /// <summary>
                /// IMGStopDecode 
                /// 	Stops imager from decoding
                /// </summary>
                /// <returns></returns>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGStopDecode();

                #endregion

                #region imager APO

                /// <summary>
                /// IMGGetImagerAPO
                /// 	Retrieves imager APO parameter in ms
                /// </summary>
                /// <param name="pTimeOut">pointer to a integer variable assigned to store the current imager auto power off window  </param>
                /// <returns></returns>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetImagerAPO(ref int pTimeOut);

                /// <summary>
                /// IMGSetImagerAPO 
                /// 	Sets imager APO parameter in ms
                /// </summary>
                /// <param name="dwTimeOut">integer variable assigned to set the imager auto power off window </param>
                /// <returns></returns>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetImagerAPO(int dwTimeOut);

                #endregion

                #region Deliberation

                /// <summary>
                /// IMGGetDeliberation 
                /// 	Retrieves the amount of time to wait, in ms, before reporting the decoded barcode
                /// </summary>
                /// <param name="pDeliberateTime">OUT - The amount of time to sleep, in ms (limited to a multiple of 50ms) </param>
                /// <returns></returns>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGGetDeliberation(ref int pDeliberateTime);

                /// <summary>
                /// IMGSetDeliberation 
                /// 	Sets the amount of time to wait, in ms, before reporting the decoded barcode
                /// </summary>
                /// <param name="dwDeliberateTime">IN - The amount of time to sleep, in ms (limited to a multiple of 50ms) </param>
                /// <returns></returns>
                [DllImport("IMGdecodece", CharSet = System.Runtime.InteropServices.CharSet.Ansi, SetLastError = true)]
                public static extern int IMGSetDeliberation(int dwDeliberateTime);

                #endregion
                #endregion
            }
            #endregion

            #region Wrapper APIS's

            #region General
            /// <summary>
            /// The wrapper adds no checks, retries or exceptions of its own. A native failure is
            /// reported through the returned int, where Def.IMG_SUCCESS is 0, negative codes run
            /// down to -4 and positive ones up to 23.
            /// </summary>
            public static int IMGInit()
            {
                return dllApi.IMGInit();
            }
            /// <summary>
            /// Pure pass-through; the caller decides what to do with a non-zero status.
            /// </summary>
            public static int IMGDeinit()
            {
                return dllApi.IMGDeinit();
            }
            /// <summary>
            /// Forwards straight to the native connect. No managed flag records the outcome, so
            /// callers that need to know must keep the returned status.
            /// </summary>
            public static int IMGConnect()
            {
                return dllApi.IMGConnect();
            }
            /// <summary>
            /// Pure pass-through of the native disconnect status.
            /// </summary>
            public static int IMGDisconnect()
            {
                return dllApi.IMGDisconnect();
            }

            #endregion

            #region Imaging functions

            /// <summary>
            /// The caller's bool is forwarded by value, so nothing the native side does can change
            /// the caller's variable.
            /// </summary>
            public static int IMGAimerOn(bool bEnable)
            {
                return dllApi.IMGAimerOn(bEnable);
            }
            public static int IMGIlluminationOn(bool bEnable)
            {
                return dllApi.IMGIlluminationOn(bEnable);
            }
            /// <summary>
            /// pSize is the caller's own variable passed on by reference, so whatever the native
            /// side writes into it is visible after return, even when the status is a failure.
            /// </summary>
            public static int IMGGetImage(byte[] pImageBuffer, ref int pSize, int nTop, int nLeft, int nRight, int nBottom, int dwSkip, int dwFormat, int dwWhiteValue)
            {
                return dllApi.IMGGetImage(pImageBuffer, ref pSize, nTop, nLeft, nRight, nBottom, dwSkip, dwFormat, dwWhiteValue);
            }

            /// <summary>
            /// Arguments are forwarded in the same left, top, right, bottom order the native
            /// declaration uses, without reordering to match IMGGetImage.
            /// </summary>
            public static int IMGStartStream(int nLeft, int nTop, int nRight, int nBottom, int dwSkip, int dwFormat)
            {
                return dllApi.IMGStartStream(nLeft, nTop, nRight, nBottom, dwSkip, dwFormat);
            }

            /// <summary>
            /// Both the array and the size variable belong to the caller. Reusing one buffer across
            /// repeated calls means each call overwrites the previous frame's bytes.
            /// </summary>
            public static int IMGGetStreamData(byte[] pImageBuffer, ref int pSize)
            {
                return dllApi.IMGGetStreamData(pImageBuffer, ref pSize);
            }

            public static int IMGStopStream()
            {
                return dllApi.IMGStopStream();
            }

            /// <summary>
            /// The caller's array is pinned for the duration of the call and receives the native
            /// output directly. The size parameters are not checked against its length here.
            /// </summary>
            public static int IMGCaptureSign(Byte[] pImg_data, int dwAspectRatio, int nOffsetX, int nOffsetY, int dwWidth, int dwHeight, int nResolution, int dwFormat)
            {
                return dllApi.IMGCaptureSign(pImg_data, dwAspectRatio, nOffsetX, nOffsetY, dwWidth, dwHeight, nResolution, dwFormat);
            }
            /// <summary>
            /// The caller's int is updated in place through the ref.
            /// </summary>
            public static int IMGGetPrintWeight(ref int pPrintWeight)
            {
                return dllApi.IMGGetPrintWeight(ref pPrintWeight);
            }
            /// <summary>
            /// Forwards the int unchanged; any range rule is left to the native side.
            /// </summary>
            public static int IMGSetPrintWeight(int dwPrintWeight)
            {
                return dllApi.IMGSetPrintWeight(dwPrintWeight);
            }

            #endregion

            #region Decoding

            /// <summary>
            /// IMGWaitForDecode
            ///  Start decoding with specified time-out, *ptcMessage, *ptcCodeID, *ptcAimID, *ptcSymModifier, and decode length should remain unchanged as it is
            /// </summary>
            /// <param name="dwTime">Application-defined. Zero is infinite wait.</param>
            /// <param name="ptcMessage">Output, array must be at least MAX_MESSAGE_LENGTH</param>
            /// <param name="ptcCodeID">Same as tcAimID, *ptcCodeID should remain unchanged as it is</param>
            /// <param name="ptcAimID">Output, AIM Code identifier</param>
            /// <param name="ptcSymModifier">Output, symbol-specific modifier</param>
            /// <param name="pLength">Output, decoded message length</param>
            /// <param name="fpCallBack">Pointer to callback function</param>
            /// <returns></returns>
            public static int IMGWaitForDecode(int dwTime, char[] ptcMessage, ref char ptcCodeID, ref char ptcAimID, ref char ptcSymModifier, ref int pLength, IntPtr fpCallBack)
            {
                // The caller's own array and variables are handed over. After the [Out] copy-back
                // the array holds what the native call wrote, and pLength tells how many leading
                // entries belong to the message.
                return dllApi.IMGWaitForDecode(dwTime, ptcMessage, ref ptcCodeID, ref ptcAimID, ref ptcSymModifier, ref pLength, fpCallBack); /*OUT PAyload, OUT Symbology Identifier*/
            }
            /// <summary>
            /// The byte counterpart of IMGWaitForDecode, with identical argument order, so
            /// switching between them only changes the message buffer's type.
            /// </summary>
            public static int IMGWaitForDecodeRaw(int dwTime, byte[] pbyMessage, ref  char ptcCodeID, ref char ptcAimID, ref char ptcSymModifier, ref int pLength, IntPtr fpCallBack)
            {
                // The byte buffer is written in place, so the caller can slice it by pLength
                // without any character conversion.
                return dllApi.IMGWaitForDecodeRaw(dwTime, pbyMessage, ref ptcCodeID, ref ptcAimID, ref ptcSymModifier, ref pLength, fpCallBack);            // OUT PAyload, OUT Symbology Identifier
            }
            /// <summary>
            /// All three outputs land directly in the caller's variables through the refs.
            /// </summary>
            public static int IMGGetDecodeMode(ref int pMode, ref int pNum, ref char ptcSeparator)
            {
                return dllApi.IMGGetDecodeMode(ref pMode, ref pNum, ref ptcSeparator);
            }
            /// <summary>
            /// tcSeparator goes through the ANSI code page, so a character the code page lacks does
            /// not arrive unchanged.
            /// </summary>
            public static int IMGSetDecodeMode(int dwMode, int dwNum, char tcSeparator)
            {
                return dllApi.IMGSetDecodeMode(dwMode, dwNum, tcSeparator);
            }
            #endregion

            #region LED, Buzzer, Vibrator
            /// <summary>
            /// Pure pass-through; the LED state lands in the caller's int.
            /// </summary>
            public static int IMGGetLED(ref int pLED)
            {
                return dllApi.IMGGetLED(ref pLED);
            }
            public static int IMGSetLED(int dwLED)
            {
                return dllApi.IMGSetLED(dwLED);
            }
            /// <summary>
            /// Same pass-through pattern as IMGGetLED, for the buzzer int.
            /// </summary>
            public static int IMGGetBuzzer(ref int pBuzzer)
            {
                return dllApi.IMGGetBuzzer(ref pBuzzer);
            }
            public static int IMGSetBuzzer(int dwBuzzer)
            {
                return dllApi.IMGSetBuzzer(dwBuzzer);
            }

            /// <summary>
            /// Same pass-through pattern, for the vibrator int.
            /// </summary>
            public static int IMGGetVibrator(ref int pVibrator)
            {
                return dllApi.IMGGetVibrator(ref pVibrator);
            }
            public static int IMGSetVibrator(int dwVibrator)
            {
                return dllApi.IMGSetVibrator(dwVibrator);
            }

            #endregion

            #region ISBT

            /// <summary>
            /// Exposes the native int flag as a bool. The caller's current value seeds a local int,
            /// the native call may overwrite it, and the int is then turned back into a bool.
            /// </summary>
            public static int IMGGetISBT(ref bool pEnabled)
            {
                int lResult;
                int tempVar;
                // Seeding from the caller means that if the native function leaves the int
                // untouched, the caller gets back what it passed in: true becomes -1 and reads
                // back as true.
                tempVar = (pEnabled == true ? -1 : 0);
                // Passing a local int keeps the native parameter an int pointer, matching its
                // declaration; the bool conversion then happens in plain C# on the next lines.
                lResult = dllApi.IMGGetISBT(ref tempVar);
                // if API fails, doing nothing now
                // Any value other than zero counts as true, so both 1 and -1 come back as
                // true.
                pEnabled = (tempVar != 0);
                // The native status is returned unchanged, so callers should check it against
                // Def.IMG_SUCCESS before relying on pEnabled.
                return lResult;
            }

            /// <summary>
            /// pEnabled is declared ref but only read. The caller's variable keeps its value after
            /// the call, and call sites must still pass it with ref.
            /// </summary>
            public static int IMGSetISBT(ref bool pEnabled)
            {
                return dllApi.IMGSetISBT(pEnabled);
            }
            #endregion

            #region decode options
            #region Codabar
            /// <summary>
            /// Every argument is in-out: current values seed locals, the native call overwrites
            /// them, and all six are copied back. The lengths travel as ints unchanged, while the
            /// three flags go through the -1/0 and nonzero conversions.
            /// </summary>
            public static int IMGGetCodabar(ref bool pEnabled, ref int pMinLength, ref int pMaxLength, ref bool pSSXmit, ref bool pCheckCharOn, ref bool pXmitCheckChar)
            {
                int lResult;
                int tempVarpEnabled, tempVarpMinLength, tempVarpMaxLength, tempVarpSSXmit, tempVarpCheckCharOn, tempVarpXmitCheckChar;
                // Example: pEnabled true seeds -1. If the native call writes 0 the caller ends
                // with false; if it writes 1 the caller ends with true.
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                // Copying the lengths through locals gives the same result as passing them by ref
                // directly, which IMGGetCodablock does.
                tempVarpMinLength = pMinLength;
                tempVarpMaxLength = pMaxLength;
                tempVarpSSXmit = (pSSXmit == true ? -1 : 0);
                tempVarpCheckCharOn = (pCheckCharOn == true ? -1 : 0);
                tempVarpXmitCheckChar = (pXmitCheckChar == true ? -1 : 0);
                // The order of the temps here must match dllApi.IMGGetCodabar, because swapping
                // two flags would silently swap their meanings.
                lResult = dllApi.IMGGetCodabar(ref tempVarpEnabled, ref tempVarpMinLength, ref tempVarpMaxLength, ref tempVarpSSXmit, ref tempVarpCheckCharOn, ref tempVarpXmitCheckChar);
                // if API fails, doing nothing now
                // The copy-back happens even when lResult is a failure code, so callers must
                // check the return before trusting the outputs.
                pEnabled = (tempVarpEnabled != 0);
                // Lengths come back exactly as the native side wrote them, with no clamping or
                // ordering check between min and max.
                pMinLength = tempVarpMinLength;
                pMaxLength = tempVarpMaxLength;
                pSSXmit = (tempVarpSSXmit != 0);
                pCheckCharOn = (tempVarpCheckCharOn != 0);
                pXmitCheckChar = (tempVarpXmitCheckChar != 0);
                return lResult;
            }
            /// <summary>
            /// All six settings are forwarded in one native call, so changing a single option still
            /// means supplying current values for the others.
            /// </summary>
            public static int IMGSetCodabar(bool bEnabled, int dwMinLength, int dwMaxLength, bool bSSXmit, bool bCheckCharOn, bool bXmitCheckChar)
            {
                return dllApi.IMGSetCodabar(bEnabled, dwMinLength, dwMaxLength, bSSXmit, bCheckCharOn, bXmitCheckChar);
            }
            #endregion

            #region Codablock
            /// <summary>
            /// Only the flag needs a local. The two lengths are ints on both sides, so the caller's
            /// variables go to the native function directly and are updated in place.
            /// </summary>
            public static int IMGGetCodablock(ref bool pEnabled, ref int pMinLength, ref int pMaxLength)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);

                // pMinLength and pMaxLength are the caller's own variables here, so they change
                // even if the status is a failure, just like the copied-back values elsewhere.
                lResult = dllApi.IMGGetCodablock(ref tempVarpEnabled, ref pMinLength, ref pMaxLength);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }
            public static int IMGSetCodablock(bool bEnabled, int dwMinLength, int dwMaxLength)
            {
                return dllApi.IMGSetCodablock(bEnabled, dwMinLength, dwMaxLength);
            }
            #endregion

            #region Code11
            /// <summary>
            /// Same in-out round trip as IMGGetCodabar, with two flags converted and two lengths
            /// copied.
            /// </summary>
            public static int IMGGetCode11(ref bool pEnabled, ref int pMinLength, ref int pMaxLength, ref bool pTwoCheckDigits)
            {
                int lResult;
                int tempVarpEnabled, tempVarpMinLength, tempVarpMaxLength, tempVarpTwoCheckDigits;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpMinLength = pMinLength;
                tempVarpMaxLength = pMaxLength;
                // An incoming false seeds 0, so a native call that writes nothing leaves
                // pTwoCheckDigits false.
                tempVarpTwoCheckDigits = (pTwoCheckDigits == true ? -1 : 0);
                lResult = dllApi.IMGGetCode11(ref tempVarpEnabled, ref tempVarpMinLength, ref tempVarpMaxLength, ref tempVarpTwoCheckDigits);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pMinLength = tempVarpMinLength;
                pMaxLength = tempVarpMaxLength;
                pTwoCheckDigits = (tempVarpTwoCheckDigits != 0);
                return lResult;
            }
            /// <summary>
            /// Forwards the four settings by value in native order.
            /// </summary>
            public static int IMGSetCode11(bool bEnabled, int dwMinLength, int dwMaxLength, bool bTwoCheckDigits)
            {
                return dllApi.IMGSetCode11(bEnabled, dwMinLength, dwMaxLength, bTwoCheckDigits);
            }
            #endregion

            #region Code128
            /// <summary>
            /// One converted flag and two lengths passed straight through, the same as
            /// IMGGetCodablock.
            /// </summary>
            public static int IMGGetCode128(ref bool pEnabled, ref int pMinLength, ref int pMaxLength)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);
                lResult = dllApi.IMGGetCode128(ref tempVarpEnabled, ref pMinLength, ref pMaxLength);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }
            public static int IMGSetCode128(bool bEnabled, int dwMinLength, int dwMaxLength)
            {
                return dllApi.IMGSetCode128(bEnabled, dwMinLength, dwMaxLength);
            }
            #endregion

            #region Code39
            /// <summary>
            /// Eight outputs, six of them flags converted through locals. Because the marshaler
            /// matches by position, the order of the locals in the native call is what ties each
            /// value to its meaning.
            /// </summary>
            public static int IMGGetCode39(ref bool pEnabled, ref int pMinLength, ref int pMaxLength, ref bool pSSXmit, ref bool pCheckCharOn, ref bool pXmitCheckChar, ref bool pFullAscii, ref bool pAppend)
            {
                int lResult;
                int tempVarpEnabled, tempVarpMinLength, tempVarpMaxLength, tempVarpSSXmit, tempVarpCheckCharOn, tempVarpXmitCheckChar, tempVarpFullAscii, tempVarpAppend;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpMinLength = pMinLength;
                tempVarpMaxLength = pMaxLength;
                tempVarpSSXmit = (pSSXmit == true ? -1 : 0);
                tempVarpCheckCharOn = (pCheckCharOn == true ? -1 : 0);
                tempVarpXmitCheckChar = (pXmitCheckChar == true ? -1 : 0);
                tempVarpFullAscii = (pFullAscii == true ? -1 : 0);
                tempVarpAppend = (pAppend == true ? -1 : 0);
                // A single native call fills all eight locals, so the snapshot returned to the
                // caller comes from one read rather than several.
                lResult = dllApi.IMGGetCode39(ref tempVarpEnabled, ref tempVarpMinLength, ref tempVarpMaxLength, ref tempVarpSSXmit, ref tempVarpCheckCharOn, ref tempVarpXmitCheckChar, ref tempVarpFullAscii, ref tempVarpAppend);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pMinLength = tempVarpMinLength;
                pMaxLength = tempVarpMaxLength;
                pSSXmit = (tempVarpSSXmit != 0);
                pCheckCharOn = (tempVarpCheckCharOn != 0);
                pXmitCheckChar = (tempVarpXmitCheckChar != 0);
                pFullAscii = (tempVarpFullAscii != 0);
                pAppend = (tempVarpAppend != 0);
                return lResult;
            }
            /// <summary>
            /// Takes the same eight settings by value in the getter's order.
            /// </summary>
            public static int IMGSetCode39(bool bEnabled, int dwMinLength, int dwMaxLength, bool bSSXmit, bool bCheckCharOn, bool bXmitCheckChar, bool bFullAscii, bool bAppend)
            {
                return dllApi.IMGSetCode39(bEnabled, dwMinLength, dwMaxLength, bSSXmit, bCheckCharOn, bXmitCheckChar, bFullAscii, bAppend);
            }
            #endregion

            #region Code49
            /// <summary>
            /// One converted flag; the lengths go to the native function by ref without locals.
            /// </summary>
            public static int IMGGetCode49(ref bool pEnabled, ref int pMinLength, ref int pMaxLength)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);
                lResult = dllApi.IMGGetCode49(ref tempVarpEnabled, ref pMinLength, ref pMaxLength);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }
            public static int IMGSetCode49(bool bEnabled, int dwMinLength, int dwMaxLength)
            {
                return dllApi.IMGSetCode49(bEnabled, dwMinLength, dwMaxLength);
            }

            /// <summary>
            /// Same single-int round trip as IMGGetISBT, here for the TLC39 flag.
            /// </summary>
            public static int IMGGetTLC39(ref bool pEnabled)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);
                lResult = dllApi.IMGGetTLC39(ref tempVarpEnabled);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }

            /// <summary>
            /// Forwards one bool by value to a native entry point separate from IMGSetCode49.
            /// </summary>
            public static int IMGSetTLC39(bool bEnabled)
            {
                return dllApi.IMGSetTLC39(bEnabled);
            }
            #endregion

            #region Code93
            /// <summary>
            /// One converted flag plus two lengths passed by ref directly.
            /// </summary>
            public static int IMGGetCode93(ref bool pEnabled, ref int pMinLength, ref int pMaxLength)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);
                lResult = dllApi.IMGGetCode93(ref tempVarpEnabled, ref pMinLength, ref pMaxLength);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }
            public static int IMGSetCode93(bool bEnabled, int dwMinLength, int dwMaxLength)
            {
                return dllApi.IMGSetCode93(bEnabled, dwMinLength, dwMaxLength);
            }
            #endregion

            #region Composite
            /// <summary>
            /// Same pattern as IMGGetCode11: two flags converted, two lengths copied through locals
            /// and back.
            /// </summary>
            public static int IMGGetComposite(ref bool pEnabled, ref int pMinLength, ref int pMaxLength, ref bool pCompositeOnUpcEan)
            {
                int lResult;
                int tempVarpEnabled, tempVarpMinLength, tempVarpMaxLength, tempVarpCompositeOnUpcEan;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpMinLength = pMinLength;
                tempVarpMaxLength = pMaxLength;
                tempVarpCompositeOnUpcEan = (pCompositeOnUpcEan == true ? -1 : 0);
                lResult = dllApi.IMGGetComposite(ref tempVarpEnabled, ref tempVarpMinLength, ref tempVarpMaxLength, ref tempVarpCompositeOnUpcEan);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pMinLength = tempVarpMinLength;
                pMaxLength = tempVarpMaxLength;
                pCompositeOnUpcEan = (tempVarpCompositeOnUpcEan != 0);
                return lResult;
            }
            /// <summary>
            /// The extra flag is forwarded by value with the other three settings.
            /// </summary>
            public static int IMGSetComposite(bool bEnabled, int dwMinLength, int dwMaxLength, bool bCompositeOnUpcEan)
            {
                return dllApi.IMGSetComposite(bEnabled, dwMinLength, dwMaxLength, bCompositeOnUpcEan);
            }
            #endregion

            #region EAN13
            /// <summary>
            /// No length limits here. Each of the six flags is seeded as -1 or 0, read back, and
            /// turned into a bool by testing for nonzero.
            /// </summary>
            public static int IMGGetEAN13(ref bool pEnabled, ref bool pXmitCheckChar, ref bool pAddendaReq, ref bool pAddendaSeparator, ref bool pAddenda2Digit, ref bool pAddenda5Digit)
            {
                int lResult;
                int tempVarpEnabled, tempVarpXmitCheckChar, tempVarpAddendaReq, tempVarpAddendaSeparator, tempVarpAddenda2Digit, tempVarpAddenda5Digit;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpXmitCheckChar = (pXmitCheckChar == true ? -1 : 0);
                tempVarpAddendaReq = (pAddendaReq == true ? -1 : 0);
                tempVarpAddendaSeparator = (pAddendaSeparator == true ? -1 : 0);
                tempVarpAddenda2Digit = (pAddenda2Digit == true ? -1 : 0);
                tempVarpAddenda5Digit = (pAddenda5Digit == true ? -1 : 0);
                lResult = dllApi.IMGGetEAN13(ref tempVarpEnabled, ref tempVarpXmitCheckChar, ref tempVarpAddendaReq, ref tempVarpAddendaSeparator, ref tempVarpAddenda2Digit, ref tempVarpAddenda5Digit);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pXmitCheckChar = (tempVarpXmitCheckChar != 0);
                pAddendaReq = (tempVarpAddendaReq != 0);
                pAddendaSeparator = (tempVarpAddendaSeparator != 0);
                pAddenda2Digit = (tempVarpAddenda2Digit != 0);
                pAddenda5Digit = (tempVarpAddenda5Digit != 0);
                return lResult;
            }
            public static int IMGSetEAN13(bool bEnabled, bool bXmitCheckChar, bool bAddendaReq, bool bAddendaSeparator, bool bAddenda2Digit, bool bAddenda5Digit)
            {
                return dllApi.IMGSetEAN13(bEnabled, bXmitCheckChar, bAddendaReq, bAddendaSeparator, bAddenda2Digit, bAddenda5Digit);
            }
            #endregion

            #region EAN8
            /// <summary>
            /// Mirrors IMGGetEAN13 line for line, but calls its own native entry point, so EAN8 and
            /// EAN13 settings are read separately.
            /// </summary>
            public static int IMGGetEAN8(ref bool pEnabled, ref bool pXmitCheckChar, ref bool pAddendaReq, ref bool pAddendaSeparator, ref bool pAddenda2Digit, ref bool pAddenda5Digit)
            {
                int lResult;
                int tempVarpEnabled, tempVarpXmitCheckChar, tempVarpAddendaReq, tempVarpAddendaSeparator, tempVarpAddenda2Digit, tempVarpAddenda5Digit;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpXmitCheckChar = (pXmitCheckChar == true ? -1 : 0);
                tempVarpAddendaReq = (pAddendaReq == true ? -1 : 0);
                tempVarpAddendaSeparator = (pAddendaSeparator == true ? -1 : 0);
                tempVarpAddenda2Digit = (pAddenda2Digit == true ? -1 : 0);
                tempVarpAddenda5Digit = (pAddenda5Digit == true ? -1 : 0);
                lResult = dllApi.IMGGetEAN8(ref tempVarpEnabled, ref tempVarpXmitCheckChar, ref tempVarpAddendaReq, ref tempVarpAddendaSeparator, ref tempVarpAddenda2Digit, ref tempVarpAddenda5Digit);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pXmitCheckChar = (tempVarpXmitCheckChar != 0);
                pAddendaReq = (tempVarpAddendaReq != 0);
                pAddendaSeparator = (tempVarpAddendaSeparator != 0);
                pAddenda2Digit = (tempVarpAddenda2Digit != 0);
                pAddenda5Digit = (tempVarpAddenda5Digit != 0);
                return lResult;
            }
            public static int IMGSetEAN8(bool bEnabled, bool bXmitCheckChar, bool bAddendaReq, bool bAddendaSeparator, bool bAddenda2Digit, bool bAddenda5Digit)
            {
                return dllApi.IMGSetEAN8(bEnabled, bXmitCheckChar, bAddendaReq, bAddendaSeparator, bAddenda2Digit, bAddenda5Digit);
            }
            #endregion

            #region IATA
            /// <summary>
            /// One converted flag and two lengths passed by ref directly.
            /// </summary>
            public static int IMGGetIATA(ref bool pEnabled, ref int pMinLength, ref int pMaxLength)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);

                lResult = dllApi.IMGGetIATA(ref tempVarpEnabled, ref pMinLength, ref pMaxLength);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }
            public static int IMGSetIATA(bool bEnabled, int dwMinLength, int dwMaxLength)
            {
                return dllApi.IMGSetIATA(bEnabled, dwMinLength, dwMaxLength);
            }
            #endregion

            #region ITF
            /// <summary>
            /// Two lengths copied through locals and three flags converted, in the order enable,
            /// min, max, check digit on, transmit check digit.
            /// </summary>
            public static int IMGGetITF(ref bool pEnabled, ref int pMinLength, ref int pMaxLength, ref bool pCheckDigitOn, ref bool pXmitCheckDigit)
            {
                int lResult;
                int tempVarpEnabled, tempVarpMinLength, tempVarpMaxLength, tempVarpCheckDigitOn, tempVarpXmitCheckDigit;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpMinLength = pMinLength;
                tempVarpMaxLength = pMaxLength;
                tempVarpCheckDigitOn = (pCheckDigitOn == true ? -1 : 0);
                tempVarpXmitCheckDigit = (pXmitCheckDigit == true ? -1 : 0);
                lResult = dllApi.IMGGetITF(ref tempVarpEnabled, ref tempVarpMinLength, ref tempVarpMaxLength, ref tempVarpCheckDigitOn, ref tempVarpXmitCheckDigit);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pMinLength = tempVarpMinLength;
                pMaxLength = tempVarpMaxLength;
                pCheckDigitOn = (tempVarpCheckDigitOn != 0);
                pXmitCheckDigit = (tempVarpXmitCheckDigit != 0);
                return lResult;
            }
            public static int IMGSetITF(bool bEnabled, int dwMinLength, int dwMaxLength, bool bCheckDigitOn, bool bXmitCheckDigit)
            {
                return dllApi.IMGSetITF(bEnabled, dwMinLength, dwMaxLength, bCheckDigitOn, bXmitCheckDigit);
            }
            #endregion

            #region MicroPDF
            /// <summary>
            /// One converted flag; the lengths update the caller's variables directly.
            /// </summary>
            public static int IMGGetMicroPDF(ref bool pEnabled, ref int pMinLength, ref int pMaxLength)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);
                lResult = dllApi.IMGGetMicroPDF(ref tempVarpEnabled, ref pMinLength, ref pMaxLength);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }
            public static int IMGSetMicroPDF(bool bEnabled, int dwMinLength, int dwMaxLength)
            {
                return dllApi.IMGSetMicroPDF(bEnabled, dwMinLength, dwMaxLength);
            }
            #endregion

            #region MSI
            /// <summary>
            /// Two lengths copied and two flags converted, with the check-character flag last.
            /// </summary>
            public static int IMGGetMSI(ref bool pEnabled, ref int pMinLength, ref int pMaxLength, ref bool pXmitCheckChar)
            {
                int lResult;
                int tempVarpEnabled, tempVarpMinLength, tempVarpMaxLength, tempVarpXmitCheckChar;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpMinLength = pMinLength;
                tempVarpMaxLength = pMaxLength;
                tempVarpXmitCheckChar = (pXmitCheckChar == true ? -1 : 0);
                lResult = dllApi.IMGGetMSI(ref tempVarpEnabled, ref tempVarpMinLength, ref tempVarpMaxLength, ref tempVarpXmitCheckChar);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pMinLength = tempVarpMinLength;
                pMaxLength = tempVarpMaxLength;
                pXmitCheckChar = (tempVarpXmitCheckChar != 0);
                return lResult;
            }
            public static int IMGSetMSI(bool bEnabled, int dwMinLength, int dwMaxLength, bool bXmitCheckChar)
            {
                return dllApi.IMGSetMSI(bEnabled, dwMinLength, dwMaxLength, bXmitCheckChar);
            }
            #endregion

            #region PDF417
            /// <summary>
            /// One converted flag; the lengths go straight through by ref.
            /// </summary>
            public static int IMGGetPDF417(ref bool pEnabled, ref int pMinLength, ref int pMaxLength)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);
                lResult = dllApi.IMGGetPDF417(ref tempVarpEnabled, ref pMinLength, ref pMaxLength);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }
            public static int IMGSetPDF417(bool bEnabled, int dwMinLength, int dwMaxLength)
            {
                return dllApi.IMGSetPDF417(bEnabled, dwMinLength, dwMaxLength);
            }
            #endregion

            #region RSS
            /// <summary>
            /// One converted flag; the lengths go straight through by ref.
            /// </summary>
            public static int IMGGetRSS(ref bool pEnabled, ref int pMinLength, ref int pMaxLength)
            {
                int lResult;
                int tempVarpEnabled = (pEnabled == true ? -1 : 0);
                lResult = dllApi.IMGGetRSS(ref tempVarpEnabled, ref pMinLength, ref pMaxLength);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                return lResult;
            }
            public static int IMGSetRSS(bool bEnabled, int dwMinLength, int dwMaxLength)
            {
                return dllApi.IMGSetRSS(bEnabled, dwMinLength, dwMaxLength);
            }
            #endregion

            #region UPCA
            /// <summary>
            /// Seven flags, each seeded from the caller and copied back after the one native call.
            /// </summary>
            public static int IMGGetUPCA(ref bool pEnabled, ref bool pXmitCheckDigit, ref bool pAddendaReq, ref bool pAddendaSeparator, ref bool pAddenda2Digit, ref bool pAddenda5Digit, ref bool pXmitNumSys)
            {
                int lResult;
                int tempVarpEnabled, tempVarpXmitCheckDigit, tempVarpAddendaReq, tempVarpAddendaSeparator, tempVarpAddenda2Digit, tempVarpAddenda5Digit, tempVarpXmitNumSys;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpXmitCheckDigit = (pXmitCheckDigit == true ? -1 : 0);
                tempVarpAddendaReq = (pAddendaReq == true ? -1 : 0);
                tempVarpAddendaSeparator = (pAddendaSeparator == true ? -1 : 0);
                tempVarpAddenda2Digit = (pAddenda2Digit == true ? -1 : 0);
                tempVarpAddenda5Digit = (pAddenda5Digit == true ? -1 : 0);
                tempVarpXmitNumSys = (pXmitNumSys == true ? -1 : 0);
                lResult = dllApi.IMGGetUPCA(ref tempVarpEnabled, ref tempVarpXmitCheckDigit, ref tempVarpAddendaReq, ref tempVarpAddendaSeparator, ref tempVarpAddenda2Digit, ref tempVarpAddenda5Digit, ref tempVarpXmitNumSys);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pXmitCheckDigit = (tempVarpXmitCheckDigit != 0);
                pAddendaReq = (tempVarpAddendaReq != 0);
                pAddendaSeparator = (tempVarpAddendaSeparator != 0);
                pAddenda2Digit = (tempVarpAddenda2Digit != 0);
                pAddenda5Digit = (tempVarpAddenda5Digit != 0);
                pXmitNumSys = (tempVarpXmitNumSys != 0);
                return lResult;
            }
            public static int IMGSetUPCA(bool bEnabled, bool bXmitCheckDigit, bool bAddendaReq, bool bAddendaSeparator, bool bAddenda2Digit, bool bAddenda5Digit, bool bXmitNumSys)
            {
                return dllApi.IMGSetUPCA(bEnabled, bXmitCheckDigit, bAddendaReq, bAddendaSeparator, bAddenda2Digit, bAddenda5Digit, bXmitNumSys);
            }
            #endregion

            #region UPCE
            /// <summary>
            /// UPCA's seven flags plus pExpandVersionE, all converted the same way.
            /// </summary>
            public static int IMGGetUPCE(ref bool pEnabled, ref bool pXmitCheckDigit, ref bool pAddendaReq, ref bool pAddendaSeparator, ref bool pAddenda2Digit, ref bool pAddenda5Digit, ref bool pXmitNumSys, ref bool pExpandVersionE)
            {
                int lResult;
                int tempVarpEnabled, tempVarpXmitCheckDigit, tempVarpAddendaReq, tempVarpAddendaSeparator, tempVarpAddenda2Digit, tempVarpAddenda5Digit, tempVarpXmitNumSys, tempVarpExpandVersionE;
                tempVarpEnabled = (pEnabled == true ? -1 : 0);
                tempVarpXmitCheckDigit = (pXmitCheckDigit == true ? -1 : 0);
                tempVarpAddendaReq = (pAddendaReq == true ? -1 : 0);
                tempVarpAddendaSeparator = (pAddendaSeparator == true ? -1 : 0);
                tempVarpAddenda2Digit = (pAddenda2Digit == true ? -1 : 0);
                tempVarpAddenda5Digit = (pAddenda5Digit == true ? -1 : 0);
                tempVarpXmitNumSys = (pXmitNumSys == true ? -1 : 0);
                tempVarpExpandVersionE = (pExpandVersionE == true ? -1 : 0);
                lResult = dllApi.IMGGetUPCE(ref tempVarpEnabled, ref tempVarpXmitCheckDigit, ref tempVarpAddendaReq, ref tempVarpAddendaSeparator, ref tempVarpAddenda2Digit, ref tempVarpAddenda5Digit, ref tempVarpXmitNumSys, ref tempVarpExpandVersionE);
                // if API fails, doing nothing now
                pEnabled = (tempVarpEnabled != 0);
                pXmitCheckDigit = (tempVarpXmitCheckDigit != 0);
                pAddendaReq = (tempVarpAddendaReq != 0);
                pAddendaSeparator = (tempVarpAddendaSeparator != 0);
                pAddenda2Digit = (tempVarpAddenda2Digit != 0);
                pAddenda5Digit = (tempVarpAddenda5Digit != 0);
                pXmitNumSys = (tempVarpXmitNumSys != 0);
                pExpandVersionE = (tempVarpExpandVersionE != 0);
                return lResult;
            }
            /// <summary>
            /// Eight bools forwarded by value in the getter's order.
            /// </summary>
            public static int IMGSetUPCE(bool bEnabled, bool bXmitCheckDigit, bool bAddendaReq, bool bAddendaSeparator, bool bAddenda2Digit, bool bAddenda5Digit, bool bXmitNumSys, bool bExpandVersionE)
            {
                return dllApi.IMGSetUPCE(bEnabled, bXmitCheckDigit, bAddendaReq, bAddendaSeparator, bAddenda2Digit, bAddenda5Digit, bXmitNumSys, bExpandVersionE);
            }
            #endregion
            #endregion
            #region Advanced configuration
            /// <summary>
            /// Unlike IMGAimerOn, which takes a bool, this pair reads and writes the aimer setting
            /// as an int passed through unchanged.
            /// </summary>
            public static int IMGGetAimer(ref int pAim)
            {
                return dllApi.IMGGetAimer(ref pAim);
            }
            public static int IMGSetAimer(int dwAim)
            {
                return dllApi.IMGSetAimer(dwAim);
            }
            /// <summary>
            /// The illumination setting as a plain int, separate from the bool switch in
            /// IMGIlluminationOn.
            /// </summary>
            public static int IMGGetIllumination(ref int pIll)
            {
                return dllApi.IMGGetIllumination(ref pIll);
            }
            public static int IMGSetIllumination(int dwIll)
            {
                return dllApi.IMGSetIllumination(dwIll);
            }

            /// <summary>
            /// pFileName is a local copy passed by ref only because the VBByRefStr declaration
            /// needs a ref string. Any text the native side writes back lands in the local and is
            /// dropped on return, and the name is converted to ANSI on the way in.
            /// </summary>
            public static int IMGSaveConfigFile(string pFileName)
            {
                return dllApi.IMGSaveConfigFile(ref pFileName);
            }

            /// <summary>
            /// Same local-copy string handling as IMGSaveConfigFile, so the caller's string is
            /// never changed.
            /// </summary>
            public static int IMGLoadConfigFile(string pFileName)
            {
                return dllApi.IMGLoadConfigFile(ref pFileName);
            }

            #endregion

            #region Advanced functionality
            /// <summary>
            /// Wrapper class to call the Imager API's 
            /// </summary>
            /// <param name="pScanMode">pointer to a integer variable assigned to store the current scan mode  </param>
            /// <returns></returns>
            public static int IMGGetScanMode(ref int pScanMode)
            {
                // The mode lands in the caller's int. Def.ScanMode names values 0 to 3, and
                // IMG_SCAN_MODE_NUM, equal to 4, counts the modes rather than naming one.
                return dllApi.IMGGetScanMode(ref pScanMode);
            }
            /// <summary>
            /// Wrapper class to call the Imager API's 
            /// </summary>
            /// <param name="dwScanMode">IN - Scan mode to be set (see enum ScanMode for options) </param>
            /// <returns></returns>
            public static int IMGSetScanMode(int dwScanMode)
            {
                // dwScanMode is forwarded unchecked, so a value such as 4 (IMG_SCAN_MODE_NUM)
                // reaches the native side as is.
                return dllApi.IMGSetScanMode(dwScanMode);
            }

            #endregion

            #region non blocking

            /// <summary>
            /// Wrapper class to call the Imager API's 
            /// </summary>
            /// <returns></returns>
            public static int IMGStopDecode()
            {
                // The wrapper holds no lock or flag. How this call interacts with a blocking
                // IMGWaitForDecode on another thread is decided by the native library.
                return dllApi.IMGStopDecode();
            }
            #endregion

            #region imager apo

            /// <summary>
            /// Wrapper class to call the Imager API's 
            /// </summary>
            /// <param name="pTimeOut">pointer to a integer variable assigned to store the current imager auto power off window   </param>
            /// <returns></returns>
            public static int IMGGetImagerAPO(ref int pTimeOut)
            {
                // The timeout lands in the caller's int through the ref.
                return dllApi.IMGGetImagerAPO(ref pTimeOut);
            }
            /// <summary>
            /// Wrapper class to call the Imager API's 
            /// </summary>
            /// <param name="dwTimeOut">integer variable assigned to set the imager auto power off window  </param>
            /// <returns></returns>
            public static int IMGSetImagerAPO(int dwTimeOut)
            {
                // The timeout is forwarded without range checks; zero or negative values reach the
                // native side unchanged.
                return dllApi.IMGSetImagerAPO(dwTimeOut);
            }
            #endregion

            #region decode deliberation

            /// <summary>
            /// Wrapper class to call the Imager API's 
            /// </summary>
            /// <param name="pDeliberateTime">OUT - The amount of time to sleep, in ms (limited to a multiple of 50ms)  </param>
            /// <returns></returns>
            public static int IMGGetDeliberation(ref int pDeliberateTime)
            {
                // The current time lands directly in the caller's int.
                return dllApi.IMGGetDeliberation(ref pDeliberateTime);
            }
            /// <summary>
            /// Wrapper class to call the Imager API's 
            /// </summary>
            /// <param name="dwDeliberateTime">IN - The amount of time to sleep, in ms (limited to a multiple of 50ms)  </param>
            /// <returns></returns>
            public static int IMGSetDeliberation(int dwDeliberateTime)
            {
                // The wrapper does not round: a value such as 120, which is not a multiple of 50,
                // reaches the native side as is.
                return dllApi.IMGSetDeliberation(dwDeliberateTime);
            }
            #endregion
            #endregion
        }
    }
}
