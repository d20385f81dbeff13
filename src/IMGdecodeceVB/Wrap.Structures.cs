using System;

namespace IMGdecodeceVB
{
    // Structs
    partial class Wrap
    {
        #region Structures

        /// <summary>
        /// IMGdecode.dll uses this structure for its response on IMGWaitForDecode with non raw option
        /// If you want raw option then use DecodeMsgRaw_t
        /// </summary>
        public struct DecodeMsg_t
        {
            /// <summary>
            /// Pointer to barcode message
            /// </summary>
            public string pchMessage;
            /// <summary>
            /// defines type of barcode
            /// </summary>
            public char chCodeID;
            /// <summary>
            /// Unique symbol letter for barcode decoded
            /// </summary>
            public char chSymLetter;
            /// <summary>
            /// Symbol modifier
            /// </summary>
            public char chSymModifier;
            /// <summary>
            /// decoded message length
            /// </summary>
            public short nLength;
        }
        /// <summary>
        /// IMGdecode.dll uses this structure for its response on IMGWaitForDecode with raw option
        /// If you want non raw option then use DecodeMsg_t
        /// </summary>
        public struct DecodeMsgRaw_t
        {
            /// <summary>
            /// Pointer to raw barcode message
            /// </summary>
            public Byte[] pchMessage;
            /// <summary>
            /// defines type of barcode
            /// </summary>
            public Byte chCodeID;
            /// <summary>
            /// Unique symbol letter for barcode decoded
            /// </summary>
            public Byte chSymLetter;
            /// <summary>
            /// Symbol modifier
            /// </summary>
            public Byte chSymModifier;
            /// <summary>
            /// decoded message length
            /// </summary>
            public short nLength;
        }

        /// <summary>
        /// IMGdecode.dll uses this structure for describing how to handle captured image
        /// </summary>
        public struct IntellImgDesc_t
        {
            /// <summary>
            /// Define what to do with Width / Height ratio of captured picture
            /// </summary>
            public int AspectRatio;
            /// <summary>
            /// Left scan region offset to start capturing the image
            /// </summary>
            public int OffsetX;
            /// <summary>
            /// Top scan region offset to start capturing the image
            /// </summary>
            public int OffsetY;
            /// <summary>
            /// Width of the picture to be captured
            /// </summary>
            public int width;
            /// <summary>
            /// height of the picture to be captured
            /// </summary>
            public int height;
            /// <summary>
            /// Specifies the size of each pixel in mils
            /// </summary>
            public int resolution;
            /// <summary>
            /// Specifies the format of the file that will hold captured image and decode response data
            /// </summary>
            public Def.FileFormat_t format;
            /// <summary>
            /// reserved for future use
            /// </summary>
            public int reserved;
        }

        /// <summary>
        /// Settings are Int32 values in this order. No StructLayout is declared, so the runtime
        /// default sequential layout applies.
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
        /// Fifteen Int32 fields in this order, which is 60 bytes under sequential layout.
        /// </summary>
        public struct ExposureSettings_t
        {
            public Int32 Exposure;
            public Int32 MaxExposure;
            public Int32 Gain;
            public Int32 MaxGain;
            public Int32 TargetWhite;
            public Int32 TargetWhiteWindow;
            public Int32 ImageMustConform;
            public Int32 NumUpdates;
            public Int32 FrameRate;
            public Int32 SpecExclusion;
            public Int32 SpecSaturation;
            public Int32 SpecLimit;
            public Int32 FixedExposure;
            public Int32 FixedGain;
            public Int32 FixedFrameRate;
        }
        #endregion
    }
}
