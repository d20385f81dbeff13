/*
 * Exposes the native library ObrLib.dll to managed callers as static methods on Api. Each method
 * forwards to a matching P/Invoke declaration in the private dllApi class and returns the native
 * int result unchanged. Most methods are one-line pass-throughs whose ref parameters are filled by
 * the native side. Two groups do more work. OBRGetAllOptions and OBRSetAllOptions move an M_TBL
 * through a flat byte buffer that the private inCall class packs and unpacks field by field, and
 * the OBRGet...Option methods turn the native int enable flag into a bool. No state is kept in
 * managed code between calls.
 */
using System;
using System.Runtime.InteropServices;

namespace ObrLibVB
{
    /// <summary>
    /// Static facade with no fields. The native status code is never turned into an exception, so
    /// each caller has to check the returned int itself.
    /// </summary>
    public class Api
    {
        //Common API
        public static int OBROpen(IntPtr hWnd, int dwMode)
        {
            // hWnd is an IntPtr, so the handle stays pointer-sized in both 32-bit and 64-bit
            // processes. Both arguments reach the native side unchanged.
            return dllApi.OBROpen(hWnd, dwMode);
        }

        /// <summary>
        /// Takes no arguments and only relays the native result. Whatever the native side needs
        /// torn down is handled there, not in this class.
        /// </summary>
        public static int OBRClose()
        {
            return dllApi.OBRClose();
        }

        /// <summary>
        /// pMode is passed by reference as a pointer to the caller's byte. Whatever the native side
        /// stores replaces the caller's value, so read it only after checking the returned code.
        /// </summary>
        public static int OBRGetLED(ref byte pMode)
        {
            return dllApi.OBRGetLED(ref pMode);
        }

        public static int OBRSetLED(byte byMode)
        {
            // byMode is a byte, so the managed signature limits the value to 0–255 before it
            // reaches the native side.
            return dllApi.OBRSetLED(byMode);
        }

        public static int OBRGetBuzzer(ref byte pMode)
        {
            return dllApi.OBRGetBuzzer(ref pMode);
        }

        public static int OBRSetBuzzer(byte byMode)
        {
            return dllApi.OBRSetBuzzer(byMode);
        }

        /// <summary>
        /// The vibrator, swing and focus accessors use 32-bit int modes, unlike the byte-wide LED
        /// and buzzer modes. A caller moving a value between them must respect the narrower byte
        /// range.
        /// </summary>
        public static int OBRGetVibrator(ref int pMode)
        {
            return dllApi.OBRGetVibrator(ref pMode);
        }

        public static int OBRSetVibrator(int dwMode)
        {
            return dllApi.OBRSetVibrator(dwMode);
        }

        public static int OBRGetSwing(ref int pMode)
        {
            return dllApi.OBRGetSwing(ref pMode);
        }

        public static int OBRSetSwing(int dwMode)
        {
            return dllApi.OBRSetSwing(dwMode);
        }

        public static int OBRGetFocus(ref int pMode)
        {
            return dllApi.OBRGetFocus(ref pMode);
        }

        public static int OBRSetFocus(int dwMode)
        {
            return dllApi.OBRSetFocus(dwMode);
        }

        /// <summary>
        /// Both outputs are written through pointers. hWnd comes back as whatever handle the native
        /// side holds, and it is IntPtr.Zero only if the native side stores zero.
        /// </summary>
        public static int OBRGetScanningNotification(ref int pMode, ref IntPtr hWnd)
        {
            return dllApi.OBRGetScanningNotification(ref pMode, ref hWnd);
        }

        public static int OBRSetScanningNotification(int dwMode, IntPtr hWnd)
        {
            // The window handle is passed by value. This wrapper does not check or keep it.
            return dllApi.OBRSetScanningNotification(dwMode, hWnd);
        }

        public static int OBRGetLastEventStatus(ref int pStatus)
        {
            // pStatus is written only by the native side. The int the method returns is the call's
            // own result, which is separate from the status it reports.
            return dllApi.OBRGetLastEventStatus(ref pStatus);
        }

        public static int OBRGetScanningKey(ref int pKey)
        {
            return dllApi.OBRGetScanningKey(ref pKey);
        }

        public static int OBRSetScanningKey(int dwKey)
        {
            // dwKey goes through unchanged as a 32-bit int. Its meaning is defined by the native
            // library.
            return dllApi.OBRSetScanningKey(dwKey);
        }

        /// <summary>
        /// Reads the whole option table in one native call. The native side fills a byte image, and
        /// inCall.ByteBufToMTbl then copies that image into MTbl's fields in a fixed order.
        /// </summary>
        public static int OBRGetAllOptions(M_TBL MTbl)
        {
            int iRtnVal;
            // The buffer size comes from MTbl.length, not from the layout that inCall walks, so
            // length must cover every packed field. A newly created array starts as all zeros.
            byte[] ByteBuf = new byte[MTbl.length];

            // The native side gets a pointer to the first byte of the array and no length. It is
            // assumed to write at most the table it knows about.
            iRtnVal = dllApi.OBRGetAllOptions(ByteBuf);

            // Unpacking runs whatever iRtnVal reports. After a failed call, MTbl receives the
            // buffer exactly as the native side left it, which is all zeros if nothing was
            // written.
            inCall.ByteBufToMTbl(ByteBuf, MTbl);

            return iRtnVal;
        }

        /// <summary>
        /// Writes the whole option table in one native call. MTbl is packed into a byte image
        /// first, so every field in MTbl is sent, not only the ones the caller changed.
        /// </summary>
        public static int OBRSetAllOptions(M_TBL MTbl)
        {
            // Any bytes past the packed fields stay zero, because the packer only writes up to the
            // end of the table layout.
            byte[] ByteBuf = new byte[MTbl.length];

            // Packing has to finish before the native call, because the DLL reads the buffer
            // during the call and never sees MTbl itself.
            inCall.MTblToByteBuf(MTbl, ByteBuf);

            return dllApi.OBRSetAllOptions(ByteBuf);
        }

        public static int OBRSetDefaultSymbology()
        {
            // Takes no arguments. Any change it makes to the symbology settings shows up in later
            // OBRGetAllOptions or per-symbology getter calls.
            return dllApi.OBRSetDefaultSymbology();
        }

        public static int OBRIntLogRequest()
        {
            return dllApi.OBRIntLogRequest();
        }

        /// <summary>
        /// pData must be allocated by the caller and large enough for whatever the native side
        /// writes, because no capacity is passed. pLength is a byte, so the reported length is at
        /// most 255. pCode is written by the native side next to the data.
        /// </summary>
        public static int OBRGets(byte[] pData, ref int pCode, ref byte pLength)
        {
            return dllApi.OBRGets(pData, ref pCode, ref pLength);
        }

        /// <summary>
        /// pSize is a 32-bit int and pNum a single byte, so the count the native side reports
        /// cannot go above 255.
        /// </summary>
        public static int OBRGetStat(ref int pSize, ref byte pNum)
        {
            return dllApi.OBRGetStat(ref pSize, ref pNum);
        }

        public static int OBRClearBuff()
        {
            return dllApi.OBRClearBuff();
        }

        public static int OBRGetBuffType(ref byte pType)
        {
            return dllApi.OBRGetBuffType(ref pType);
        }

        /// <summary>
        /// byType is sent as one byte. Values are not checked here.
        /// </summary>
        public static int OBRSetBuffType(byte byType)
        {
            return dllApi.OBRSetBuffType(byType);
        }

        public static int OBRGetCheckCounter(ref int pCounter)
        {
            return dllApi.OBRGetCheckCounter(ref pCounter);
        }

        /// <summary>
        /// nCounter goes through as a signed 32-bit int, so negative values reach the native side
        /// unchanged.
        /// </summary>
        public static int OBRSetCheckCounter(int nCounter)
        {
            return dllApi.OBRSetCheckCounter(nCounter);
        }

        public static int OBRGetScanningTimeout(ref int pTime)
        {
            return dllApi.OBRGetScanningTimeout(ref pTime);
        }

        /// <summary>
        /// nTime is passed as is. Its unit is defined by the native library.
        /// </summary>
        public static int OBRSetScanningTimeout(int nTime)
        {
            return dllApi.OBRSetScanningTimeout(nTime);
        }

        public static int OBRGetSuffixChar(ref byte pSuffix)
        {
            return dllApi.OBRGetSuffixChar(ref pSuffix);
        }

        /// <summary>
        /// bySuffix is one byte, so at most one suffix byte can be set through this call.
        /// </summary>
        public static int OBRSetSuffixChar(byte bySuffix)
        {
            return dllApi.OBRSetSuffixChar(bySuffix);
        }

        public static int OBRGetScanningType(ref Byte pType)
        {
            return dllApi.OBRGetScanningType(ref pType);
        }

        /// <summary>
        /// Byte and byte are the same type, so these match the dllApi declarations even though the
        /// spelling differs.
        /// </summary>
        public static int OBRSetScanningType(Byte byType)
        {
            return dllApi.OBRSetScanningType(byType);
        }

        public static int OBRGetScanningCounter(ref int pCounter)
        {
            return dllApi.OBRGetScanningCounter(ref pCounter);
        }

        public static int OBRSetScanningCounter(int nCounter)
        {
            return dllApi.OBRSetScanningCounter(nCounter);
        }

        public static int OBRGetMultiStepReading(ref byte pMode)
        {
            return dllApi.OBRGetMultiStepReading(ref pMode);
        }

        public static int OBRSetMultiStepReading(byte byMode)
        {
            return dllApi.OBRSetMultiStepReading(byMode);
        }

        /// <summary>
        /// dwTimeout is passed per call and is separate from the value set through
        /// OBRSetScanningTimeout. This wrapper does not combine the two.
        /// </summary>
        public static int OBRStartScanning(int dwTimeout)
        {
            return dllApi.OBRStartScanning(dwTimeout);
        }

        public static int OBRStopScanning()
        {
            // Takes no arguments. Any scanning state it ends is held on the native side.
            return dllApi.OBRStopScanning();
        }

        public static int OBRGetScanningCode(ref int pCode)
        {
            return dllApi.OBRGetScanningCode(ref pCode);
        }

        public static int OBRSetScanningCode(int dwCode)
        {
            // dwCode goes through as a 32-bit int. The wrapper does not check it against the codes
            // OBRGetScanningCode can return.
            return dllApi.OBRSetScanningCode(dwCode);
        }


        //Individual Symbology API
        public static int OBRGetCode39Option(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            // iEnable starts at 0 here, while the other option getters seed it from pEnable. If
            // the native side leaves it unwritten, the result is false rather than the caller's
            // earlier value.
            int iEnable = 0;

            iRtnVal = dllApi.OBRGetCode39Option(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            // The native flag is tested only against zero, so 1, -1 and any other non-zero value
            // all give true.
            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            // pMin, pMax, pOutFormat, pCheckDigit and pCheckChar are already set by the native
            // call. Only pEnable needs converting before the return.
            return iRtnVal;
        }

        /// <summary>
        /// Uses the same seed, call and convert steps as the other per-symbology getters. Only the
        /// entry point changes.
        /// </summary>
        public static int OBRGetNW7Option(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            // true is sent as -1, with all bits set, and false as 0. The native side may read this
            // value or overwrite it, and the caller's pEnable is replaced only after the call
            // returns.
            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetNW7Option(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);
            // Any non-zero value returned becomes true.

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern as OBRGetNW7Option. The getter always reads min, max and format bytes, even
        /// though the matching OBRSetWPCAddonOption sets only enable and check digit.
        /// </summary>
        public static int OBRGetWPCAddonOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            // Seeding from pEnable means that if the native side does not write the flag, the
            // caller gets back the same bool it passed in.
            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetWPCAddonOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. Settings written through OBRSetWPCOption or OBRSetWPCOptionEx come back
        /// here as the same six values.
        /// </summary>
        public static int OBRGetWPCOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetWPCOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. All six outputs are read back even when the addon was configured through
        /// the three-argument OBRSetUPCEAddonOption.
        /// </summary>
        public static int OBRGetUPCEAddonOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetUPCEAddonOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern as the other option getters. The returned int is the native result, and
        /// pEnable is overwritten whatever its value.
        /// </summary>
        public static int OBRGetUPCEOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetUPCEOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. This getter still fills pOutFormat, although OBRSetIDFOption takes no
        /// format argument.
        /// </summary>
        public static int OBRGetIDFOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetIDFOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. This getter still fills pOutFormat, although OBRSetITFOption takes no
        /// format argument.
        /// </summary>
        public static int OBRGetITFOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetITFOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. This getter fills six values while the matching setter takes only enable,
        /// min, max and check digit.
        /// </summary>
        public static int OBRGetCode93Option(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetCode93Option(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. This getter fills pCheckChar, although OBRSetCode128Option takes no check
        /// character.
        /// </summary>
        public static int OBRGetCode128Option(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetCode128Option(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. This getter fills pOutFormat, although OBRSetMSIOption has no format
        /// argument.
        /// </summary>
        public static int OBRGetMSIOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetMSIOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. This getter fills format and check character, although OBRSetIATAOption
        /// sets neither.
        /// </summary>
        public static int OBRGetIATAOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetIATAOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern. All three RSS getters and all three RSS setters carry the full set of six
        /// values.
        /// </summary>
        public static int OBRGetRSS14Option(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetRSS14Option(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern as OBRGetRSS14Option. Only the native entry point changes.
        /// </summary>
        public static int OBRGetRSSLimitedOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetRSSLimitedOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// Same pattern as OBRGetRSS14Option. Only the native entry point changes.
        /// </summary>
        public static int OBRGetRSSExpandedOption(ref bool pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar)
        {
            int iRtnVal;
            int iEnable;

            iEnable = pEnable ? -1 : 0;
            iRtnVal = dllApi.OBRGetRSSExpandedOption(ref iEnable, ref pMin, ref pMax, ref pOutFormat, ref pCheckDigit, ref pCheckChar);

            if (iEnable == 0)
            {
                pEnable = false;
            }
            else
            {
                pEnable = true;
            }

            return iRtnVal;
        }

        /// <summary>
        /// byEnable is a byte while the getter hands back a bool, so the caller chooses the numeric
        /// value that means enabled. The wrapper does not map true or false.
        /// </summary>
        public static int OBRSetCode39Option(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetCode39Option(byEnable, byMin, byMax, byOutFormat, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Takes four values. There are no check-digit or check-character arguments in this setter.
        /// </summary>
        public static int OBRSetNW7Option(byte byEnable, byte byMin, byte byMax, byte byOutFormat)
        {
            return dllApi.OBRSetNW7Option(byEnable, byMin, byMax, byOutFormat);
        }

        /// <summary>
        /// Sets only the enable flag and check digit. OBRSetWPCAddonOptionEx is the variant that
        /// also carries min, max, format and check character.
        /// </summary>
        public static int OBRSetWPCAddonOption(byte byEnable, byte byCheckDigit)
        {
            return dllApi.OBRSetWPCAddonOption(byEnable, byCheckDigit);
        }

        /// <summary>
        /// Ex variant with all six values, matching the six that OBRGetWPCAddonOption reads back.
        /// </summary>
        public static int OBRSetWPCAddonOptionEx(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetWPCAddonOptionEx(byEnable, byMin, byMax, byOutFormat, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Two-value setter. Min, max, format and check character can be set only through
        /// OBRSetWPCOptionEx.
        /// </summary>
        public static int OBRSetWPCOption(byte byEnable, byte byCheckDigit)
        {
            return dllApi.OBRSetWPCOption(byEnable, byCheckDigit);
        }

        /// <summary>
        /// Six-value variant of OBRSetWPCOption, in the same order as the getter's outputs.
        /// </summary>
        public static int OBRSetWPCOptionEx(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetWPCOptionEx(byEnable, byMin, byMax, byOutFormat, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Three-value setter: enable, check digit and check character. The Ex variant adds min,
        /// max and format.
        /// </summary>
        public static int OBRSetUPCEAddonOption(byte byEnable, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetUPCEAddonOption(byEnable, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Six-value variant, in the same argument order as the other Ex setters.
        /// </summary>
        public static int OBRSetUPCEAddonOptionEx(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetUPCEAddonOptionEx(byEnable, byMin, byMax, byOutFormat, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Three-value setter. OBRSetUPCEOptionEx is needed to set min, max and format.
        /// </summary>
        public static int OBRSetUPCEOption(byte byEnable, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetUPCEOption(byEnable, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Six-value variant of OBRSetUPCEOption.
        /// </summary>
        public static int OBRSetUPCEOptionEx(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetUPCEOptionEx(byEnable, byMin, byMax, byOutFormat, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// No format argument, so this call cannot change the format value that OBRGetIDFOption
        /// reports.
        /// </summary>
        public static int OBRSetIDFOption(byte byEnable, byte byMin, byte byMax, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetIDFOption(byEnable, byMin, byMax, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Same five values as OBRSetIDFOption, with no format argument.
        /// </summary>
        public static int OBRSetITFOption(byte byEnable, byte byMin, byte byMax, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetITFOption(byEnable, byMin, byMax, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Four values: enable, min, max and check digit.
        /// </summary>
        public static int OBRSetCode93Option(byte byEnable, byte byMin, byte byMax, byte byCheckDigit)
        {
            return dllApi.OBRSetCode93Option(byEnable, byMin, byMax, byCheckDigit);
        }

        /// <summary>
        /// Five values. There is no check-character argument.
        /// </summary>
        public static int OBRSetCode128Option(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit)
        {
            return dllApi.OBRSetCode128Option(byEnable, byMin, byMax, byOutFormat, byCheckDigit);
        }

        /// <summary>
        /// Five values. There is no format argument.
        /// </summary>
        public static int OBRSetMSIOption(byte byEnable, byte byMin, byte byMax, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetMSIOption(byEnable, byMin, byMax, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Four values, the same shape as OBRSetCode93Option.
        /// </summary>
        public static int OBRSetIATAOption(byte byEnable, byte byMin, byte byMax, byte byCheckDigit)
        {
            return dllApi.OBRSetIATAOption(byEnable, byMin, byMax, byCheckDigit);
        }

        /// <summary>
        /// The RSS setters take all six values, like the Ex variants.
        /// </summary>
        public static int OBRSetRSS14Option(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetRSS14Option(byEnable, byMin, byMax, byOutFormat, byCheckDigit, byCheckChar);
        }

        public static int OBRSetRSSLimitedOption(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetRSSLimitedOption(byEnable, byMin, byMax, byOutFormat, byCheckDigit, byCheckChar);
        }

        public static int OBRSetRSSExpandedOption(byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar)
        {
            return dllApi.OBRSetRSSExpandedOption(byEnable, byMin, byMax, byOutFormat, byCheckDigit, byCheckChar);
        }

        /// <summary>
        /// Takes no arguments. The file location and format are decided by the native side.
        /// </summary>
        public static int OBRSaveConfigFile()
        {
            return dllApi.OBRSaveConfigFile();
        }

        /// <summary>
        /// Takes no arguments. Settings it loads can be read afterwards through the getters or
        /// OBRGetAllOptions.
        /// </summary>
        public static int OBRLoadConfigFile()
        {
            return dllApi.OBRLoadConfigFile();
        }

        /// <summary>
        /// Int32 is the same type as int. The filter mode is a 32-bit value in both directions.
        /// </summary>
        public static int OBRGetFilterFunction(ref Int32 pMode)
        {
            return dllApi.OBRGetFilterFunction(ref pMode);
        }

        public static int OBRSetFilterFunction(Int32 dwMode)
        {
            return dllApi.OBRSetFilterFunction(dwMode);
        }

        public static int OBRGetFilterOnTimer(ref Int32 pTime)
        {
            return dllApi.OBRGetFilterOnTimer(ref pTime);
        }

        /// <summary>
        /// dwTime goes through unchanged. Its unit is set by the native library.
        /// </summary>
        public static int OBRSetFilterOnTimer(Int32 dwTime)
        {
            return dllApi.OBRSetFilterOnTimer(dwTime);
        }

        /// <summary>
        /// Turns an M_TBL into the flat byte image that the native table functions read and write,
        /// and back again. Both methods walk the same fields in the same order, using a running
        /// offset iPos. Adding, removing or reordering a field has to be done the same way in both
        /// and must match the native layout, or every later field shifts.
        /// </summary>
        private class inCall
        {
            /// <summary>
            /// Packs MTbl into ByteBuf in native order: Code, the symbology arrays, eight single
            /// bytes, then twelve 32-bit values. Nothing is inserted between fields.
            /// </summary>
            public static void MTblToByteBuf(M_TBL MTbl, byte[] ByteBuf)
            {
                // iPos is the write offset. Each step adds the width of the field just written, so
                // the next field starts right after it.
                int iPos = 0;

                // BitConverter.GetBytes writes in host byte order, which is little-endian on the
                // usual Windows targets. Marshal.SizeOf of the boxed field gives its width, 4 for
                // an int.
                Array.Copy(BitConverter.GetBytes(MTbl.Code), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.Code));
                iPos = iPos + Marshal.SizeOf(MTbl.Code);

                // Each array is copied at its own Length, so the offsets of all later fields
                // depend on the array sizes M_TBL allocates. For example, if Cd39 held 6 bytes,
                // Nw7 would start at 4 + 6 = 10. A null array throws ArgumentNullException, and a
                // buffer that is too short throws ArgumentException.
                Array.Copy(MTbl.Cd39, 0, ByteBuf, iPos, MTbl.Cd39.Length);
                iPos = iPos + MTbl.Cd39.Length;

                Array.Copy(MTbl.Nw7, 0, ByteBuf, iPos, MTbl.Nw7.Length);
                iPos = iPos + MTbl.Nw7.Length;

                Array.Copy(MTbl.Wpcea, 0, ByteBuf, iPos, MTbl.Wpcea.Length);
                iPos = iPos + MTbl.Wpcea.Length;

                Array.Copy(MTbl.Wpce, 0, ByteBuf, iPos, MTbl.Wpce.Length);
                iPos = iPos + MTbl.Wpce.Length;

                Array.Copy(MTbl.Upcea, 0, ByteBuf, iPos, MTbl.Upcea.Length);
                iPos = iPos + MTbl.Upcea.Length;

                Array.Copy(MTbl.Upce, 0, ByteBuf, iPos, MTbl.Upce.Length);
                iPos = iPos + MTbl.Upce.Length;

                Array.Copy(MTbl.Idsf, 0, ByteBuf, iPos, MTbl.Idsf.Length);
                iPos = iPos + MTbl.Idsf.Length;

                Array.Copy(MTbl.Itrf, 0, ByteBuf, iPos, MTbl.Itrf.Length);
                iPos = iPos + MTbl.Itrf.Length;

                Array.Copy(MTbl.Cd93, 0, ByteBuf, iPos, MTbl.Cd93.Length);
                iPos = iPos + MTbl.Cd93.Length;

                Array.Copy(MTbl.Cd128, 0, ByteBuf, iPos, MTbl.Cd128.Length);
                iPos = iPos + MTbl.Cd128.Length;

                Array.Copy(MTbl.Msi, 0, ByteBuf, iPos, MTbl.Msi.Length);
                iPos = iPos + MTbl.Msi.Length;

                Array.Copy(MTbl.Iata, 0, ByteBuf, iPos, MTbl.Iata.Length);
                iPos = iPos + MTbl.Iata.Length;

                Array.Copy(MTbl.Rss14, 0, ByteBuf, iPos, MTbl.Rss14.Length);
                iPos = iPos + MTbl.Rss14.Length;

                Array.Copy(MTbl.RssLtd, 0, ByteBuf, iPos, MTbl.RssLtd.Length);
                iPos = iPos + MTbl.RssLtd.Length;

                Array.Copy(MTbl.RssExp, 0, ByteBuf, iPos, MTbl.RssExp.Length);
                iPos = iPos + MTbl.RssExp.Length;

                // Resv is copied like the other arrays, so its length also counts toward where the
                // single-byte fields begin.
                Array.Copy(MTbl.Resv, 0, ByteBuf, iPos, MTbl.Resv.Length);
                iPos = iPos + MTbl.Resv.Length;

                // Eight one-byte fields, one slot each. If MTbl.length is too small, an
                // IndexOutOfRangeException is thrown here instead of the ArgumentException that
                // Array.Copy throws.
                ByteBuf[iPos] = MTbl.Type;
                iPos = iPos + 1;
                ByteBuf[iPos] = MTbl.Gain;
                iPos = iPos + 1;
                ByteBuf[iPos] = MTbl.Buzc;
                iPos = iPos + 1;
                ByteBuf[iPos] = MTbl.Ledc;
                iPos = iPos + 1;
                ByteBuf[iPos] = MTbl.Bufc;
                iPos = iPos + 1;
                ByteBuf[iPos] = MTbl.Endc;
                iPos = iPos + 1;
                ByteBuf[iPos] = MTbl.Mode;
                iPos = iPos + 1;
                ByteBuf[iPos] = MTbl.Dumy;
                iPos = iPos + 1;

                // The writer advances by Marshal.SizeOf of each field, while the reader advances
                // by a fixed 4. The two stay in step only while every one of these fields is 32
                // bits wide.
                Array.Copy(BitConverter.GetBytes(MTbl.cmp_ct), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.cmp_ct));
                iPos = iPos + Marshal.SizeOf(MTbl.cmp_ct);
                Array.Copy(BitConverter.GetBytes(MTbl.rd_ct), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.rd_ct));
                iPos = iPos + Marshal.SizeOf(MTbl.rd_ct);
                Array.Copy(BitConverter.GetBytes(MTbl.scn_tm), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.scn_tm));
                iPos = iPos + Marshal.SizeOf(MTbl.scn_tm);
                // The filter fields sit between scn_tm and dwRfu1. ByteBufToMTbl reads them back
                // at the same positions.
                Array.Copy(BitConverter.GetBytes(MTbl.dwFilterMode), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwFilterMode));
                iPos = iPos + Marshal.SizeOf(MTbl.dwFilterMode);
                Array.Copy(BitConverter.GetBytes(MTbl.dwFilterCnt), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwFilterCnt));
                iPos = iPos + Marshal.SizeOf(MTbl.dwFilterCnt);
                Array.Copy(BitConverter.GetBytes(MTbl.dwRfu1), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwRfu1));
                iPos = iPos + Marshal.SizeOf(MTbl.dwRfu1);
                Array.Copy(BitConverter.GetBytes(MTbl.dwVibc), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwVibc));
                iPos = iPos + Marshal.SizeOf(MTbl.dwVibc);
                Array.Copy(BitConverter.GetBytes(MTbl.dwScanningKey), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwScanningKey));
                iPos = iPos + Marshal.SizeOf(MTbl.dwScanningKey);
                Array.Copy(BitConverter.GetBytes(MTbl.dwSwing), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwSwing));
                iPos = iPos + Marshal.SizeOf(MTbl.dwSwing);
                Array.Copy(BitConverter.GetBytes(MTbl.dwFocus), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwFocus));
                iPos = iPos + Marshal.SizeOf(MTbl.dwFocus);
                Array.Copy(BitConverter.GetBytes(MTbl.dwNotification), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwNotification));
                iPos = iPos + Marshal.SizeOf(MTbl.dwNotification);
                Array.Copy(BitConverter.GetBytes(MTbl.dwDecodeLevel), 0, ByteBuf, iPos, Marshal.SizeOf(MTbl.dwDecodeLevel));
                iPos = iPos + Marshal.SizeOf(MTbl.dwDecodeLevel);
            }

            /// <summary>
            /// Unpacks ByteBuf into MTbl in the same order as MTblToByteBuf. The arrays are filled
            /// by copying into the ones MTbl already holds, so they must exist at their expected
            /// sizes, because this method never creates or resizes them.
            /// </summary>
            public static void ByteBufToMTbl(byte[] ByteBuf, M_TBL MTbl)
            {
                int iPos = 0;

                // ToInt32 reads 4 bytes in host byte order. The step is hard-coded to 4, where the
                // writer uses Marshal.SizeOf.
                MTbl.Code = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                // The source offset is iPos and the destination is the start of the existing
                // array. A buffer shorter than iPos plus the array length throws
                // ArgumentException.
                Array.Copy(ByteBuf, iPos, MTbl.Cd39, 0, MTbl.Cd39.Length);
                iPos = iPos + MTbl.Cd39.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Nw7, 0, MTbl.Nw7.Length);
                iPos = iPos + MTbl.Nw7.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Wpcea, 0, MTbl.Wpcea.Length);
                iPos = iPos + MTbl.Wpcea.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Wpce, 0, MTbl.Wpce.Length);
                iPos = iPos + MTbl.Wpce.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Upcea, 0, MTbl.Upcea.Length);
                iPos = iPos + MTbl.Upcea.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Upce, 0, MTbl.Upce.Length);
                iPos = iPos + MTbl.Upce.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Idsf, 0, MTbl.Idsf.Length);
                iPos = iPos + MTbl.Idsf.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Itrf, 0, MTbl.Itrf.Length);
                iPos = iPos + MTbl.Itrf.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Cd93, 0, MTbl.Cd93.Length);
                iPos = iPos + MTbl.Cd93.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Cd128, 0, MTbl.Cd128.Length);
                iPos = iPos + MTbl.Cd128.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Msi, 0, MTbl.Msi.Length);
                iPos = iPos + MTbl.Msi.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Iata, 0, MTbl.Iata.Length);
                iPos = iPos + MTbl.Iata.Length;
                Array.Copy(ByteBuf, iPos, MTbl.Rss14, 0, MTbl.Rss14.Length);
                iPos = iPos + MTbl.Rss14.Length;
                Array.Copy(ByteBuf, iPos, MTbl.RssLtd, 0, MTbl.RssLtd.Length);
                iPos = iPos + MTbl.RssLtd.Length;
                Array.Copy(ByteBuf, iPos, MTbl.RssExp, 0, MTbl.RssExp.Length);
                iPos = iPos + MTbl.RssExp.Length;
                // After Resv, iPos points at the first single-byte field, at the same offset where
                // MTblToByteBuf wrote Type.
                Array.Copy(ByteBuf, iPos, MTbl.Resv, 0, MTbl.Resv.Length);
                iPos = iPos + MTbl.Resv.Length;

                // Each single byte is read as is, with no conversion.
                MTbl.Type = ByteBuf[iPos];
                iPos = iPos + 1;
                MTbl.Gain = ByteBuf[iPos];
                iPos = iPos + 1;
                MTbl.Buzc = ByteBuf[iPos];
                iPos = iPos + 1;
                MTbl.Ledc = ByteBuf[iPos];
                iPos = iPos + 1;
                MTbl.Bufc = ByteBuf[iPos];
                iPos = iPos + 1;
                MTbl.Endc = ByteBuf[iPos];
                iPos = iPos + 1;
                MTbl.Mode = ByteBuf[iPos];
                iPos = iPos + 1;
                MTbl.Dumy = ByteBuf[iPos];
                iPos = iPos + 1;

                // Twelve 32-bit values follow, from cmp_ct to dwDecodeLevel, taking 48 bytes.
                // The whole table is 4 + (sum of the array lengths) + 8 + 48 bytes, 152 with the
                // arrays M_TBL allocates (4 + 90 + 2 + 8 + 48), and MTbl.length must be
                // at least that.
                MTbl.cmp_ct = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                MTbl.rd_ct = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                MTbl.scn_tm = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;

                // The filter fields are read in the same order they were packed: mode, then count.
                MTbl.dwFilterMode = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                MTbl.dwFilterCnt = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                MTbl.dwRfu1 = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                // The remaining values follow without gaps, so a change to any earlier width moves
                // all of these.
                MTbl.dwVibc = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                MTbl.dwScanningKey = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                MTbl.dwSwing = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                MTbl.dwFocus = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                MTbl.dwNotification = BitConverter.ToInt32(ByteBuf, iPos);
                iPos = iPos + 4;
                // The last field read. It ends at the same offset where MTblToByteBuf wrote
                // dwDecodeLevel.
                MTbl.dwDecodeLevel = BitConverter.ToInt32(ByteBuf, iPos);
                // The final advance leaves iPos at the table size. It is not used afterwards, but
                // it gives the packed table size when stepping through.
                iPos = iPos + 4;
            }
        }

        /// <summary>
        /// Private P/Invoke declarations for ObrLib.dll. The runtime loads the DLL on the first
        /// call. A missing DLL or entry point shows up at that call as DllNotFoundException or
        /// EntryPointNotFoundException, not when the class loads.
        /// </summary>
        private class dllApi
        {
            //Common API
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBROpen(IntPtr hWnd, int dwMode);
            /// <summary>
            /// ExactSpelling makes the runtime look up only the exact name, without trying A or W
            /// suffixes. SetLastError makes it save the Win32 last error after the call, so
            /// Marshal.GetLastWin32Error can read it.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRClose();
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetLED(ref byte pMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetLED(byte byMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetBuzzer(ref byte pMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetBuzzer(byte byMode);
            /// <summary>
            /// ref int is marshaled as a pointer to a 4-byte int. The native side writes straight
            /// into the caller's variable.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetVibrator(ref int pMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetVibrator(int dwMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetSwing(ref int pMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetSwing(int dwMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetFocus(ref int pMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetFocus(int dwMode);
            /// <summary>
            /// Both parameters are pointers. The IntPtr taken by reference lets the native side
            /// return a handle of pointer size.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetScanningNotification(ref int pMode, ref IntPtr hWnd);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetScanningNotification(int dwMode, IntPtr hWnd);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetLastEventStatus(ref int pStatus);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetScanningKey(ref int pKey);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetScanningKey(int dwKey);
            /// <summary>
            /// A byte[] is passed as a pointer to its first element and pinned for the call, so
            /// native writes land directly in the managed buffer. No length travels with it.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetAllOptions(byte[] pTbl);
            /// <summary>
            /// Uses the same array marshaling as OBRGetAllOptions. Here the native side only needs
            /// to read the buffer.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetAllOptions(byte[] pTbl);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetDefaultSymbology();
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRIntLogRequest();
            /// <summary>
            /// pData crosses as a pointer with no size. The code and length come back through the
            /// two ref parameters.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGets(byte[] pData, ref int pCode, ref byte pLength);
            /// <summary>
            /// A 4-byte int pointer and a 1-byte pointer. These widths must match the native
            /// signature, or adjacent memory is overwritten.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetStat(ref int pSize, ref byte pNum);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRClearBuff();
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetBuffType(ref byte pType);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetBuffType(byte byType);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetCheckCounter(ref int pCounter);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetCheckCounter(int nCounter);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetScanningTimeout(ref int pTime);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetScanningTimeout(int nTime);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetSuffixChar(ref byte pSuffix);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetSuffixChar(byte bySuffix);
            /// <summary>
            /// Declared with the keyword byte, which is the same type as the Byte the public
            /// wrapper uses.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetScanningType(ref byte pType);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetScanningType(byte byType);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetScanningCounter(ref int pCounter);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetScanningCounter(int nCounter);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetMultiStepReading(ref byte pMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetMultiStepReading(byte byMode);
            /// <summary>
            /// The timeout crosses by value as a 32-bit int.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRStartScanning(int dwTimeout);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRStopScanning();
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetScanningCode(ref int pCode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetScanningCode(int dwCode);


            //Individual Symbology API
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetCode39Option(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            /// <summary>
            /// The enable flag crosses as a 4-byte int. The public wrapper turns it into a bool, so
            /// no managed bool is ever marshaled.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetNW7Option(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetWPCAddonOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetWPCOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            /// <summary>
            /// Same six-pointer signature as the other option getters: one int followed by five
            /// bytes.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetUPCEAddonOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetUPCEOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetIDFOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetITFOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetCode93Option(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetCode128Option(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetMSIOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetIATAOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            /// <summary>
            /// Same six-pointer signature. The three RSS entry points differ only by name.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetRSS14Option(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetRSSLimitedOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetRSSExpandedOption(
                ref int pEnable, ref byte pMin, ref byte pMax, ref byte pOutFormat, ref byte pCheckDigit, ref byte pCheckChar);

            /// <summary>
            /// Setters take every value as a byte by value, so nothing is written back to the
            /// caller.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetCode39Option(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetNW7Option(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat);
            /// <summary>
            /// Two-byte signature. The argument count here must match the native export, because a
            /// mismatch is not detected when the library loads.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetWPCAddonOption(
                byte byEnable, byte byCheckDigit);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetWPCAddonOptionEx(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetWPCOption(
                byte byEnable, byte byCheckDigit);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetWPCOptionEx(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar);
            /// <summary>
            /// Three-byte signature: enable, check digit and check character.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetUPCEAddonOption(
                byte byEnable, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetUPCEAddonOptionEx(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetUPCEOption(
                byte byEnable, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetUPCEOptionEx(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar);
            /// <summary>
            /// Five bytes with no format argument, the same shape as OBRSetITFOption and
            /// OBRSetMSIOption.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetIDFOption(
                byte byEnable, byte byMin, byte byMax, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetITFOption(
                byte byEnable, byte byMin, byte byMax, byte byCheckDigit, byte byCheckChar);
            /// <summary>
            /// Four bytes, the same shape as OBRSetIATAOption.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetCode93Option(
                byte byEnable, byte byMin, byte byMax, byte byCheckDigit);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetCode128Option(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetMSIOption(
                byte byEnable, byte byMin, byte byMax, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetIATAOption(
                byte byEnable, byte byMin, byte byMax, byte byCheckDigit);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetRSS14Option(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetRSSLimitedOption(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetRSSExpandedOption(
                byte byEnable, byte byMin, byte byMax, byte byOutFormat, byte byCheckDigit, byte byCheckChar);
            /// <summary>
            /// Takes no arguments. Any error detail beyond the returned int can be read with
            /// Marshal.GetLastWin32Error, because SetLastError is set.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSaveConfigFile();
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRLoadConfigFile();

            /// <summary>
            /// Int32 pointer. The native side writes the filter mode into the caller's variable.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetFilterFunction(ref Int32 pMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetFilterFunction(Int32 dwMode);
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRGetFilterOnTimer(ref Int32 pTime);
            /// <summary>
            /// The timer value crosses by value as a 32-bit int.
            /// </summary>
            [DllImport("ObrLib.dll", ExactSpelling = true, CharSet = CharSet.Ansi, SetLastError = true)]
            public static extern int OBRSetFilterOnTimer(Int32 dwTime);
        }
    }
}
