/*
 * Wraps the native BTLib.dll Bluetooth library for managed callers through the static methods of
 * Api. Each wrapper that handles a record first serialises a BTST_LOCALINFO (224 bytes) or
 * BTST_DEVICEINFO (252 bytes) into a fresh byte buffer through inCall. It then passes that buffer
 * to the matching P/Invoke declaration in dllApi. Where the native side fills data in, the wrapper
 * decodes the buffer back into the caller's object. In the buffers, character fields travel as
 * two-byte units, low byte first, followed by 32-bit integers and, for devices, 16-bit UUIDs, in
 * field declaration order. Def supplies the length constants that fix this layout, plus bit
 * values, UUIDs and result codes.
 */
using System;
using System.Text;

using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace CalibCs
{
	/// <summary>
	/// Holds only nested types. Outside code reaches the native library through Api, because the
	/// converters in inCall and the imports in dllApi are private.
	/// </summary>
	public class BTLibCs
	{
		/// <summary>
		/// Managed form of the local adapter record. The Sequential layout does not drive
		/// marshalling here: inCall copies the fields to and from a byte buffer in declaration
		/// order, so adding or moving a field means changing both converters and length together.
		/// </summary>
		[StructLayout( LayoutKind.Sequential )]
		public class BTST_LOCALINFO
		{
			/// <summary>
			/// Byte size of one encoded record. The 82 name and 18 address characters at 2 bytes
			/// each give 200 bytes, and six 4-byte values (four Int32 fields plus the two booleans
			/// stored as Int32) add 24, for 224. It is a literal, so changing BTDEF_NAME_LENGTH or
			/// BTDEF_ADDRESS_LENGTH requires updating it by hand.
			/// </summary>
			public Int32 length
			{
				get
				{
					return 224;
				}
			}
			/// <summary>
			/// The converters index exactly BTDEF_NAME_LENGTH elements, so a shorter array assigned
			/// here makes encoding or decoding throw IndexOutOfRangeException.
			/// </summary>
			public char[] LocalName = new char[Def.BTDEF_NAME_LENGTH];
			public char[] LocalAddress = new char[Def.BTDEF_ADDRESS_LENGTH];
			public Int32 LocalDeviceMode = 0;
			public Int32 LocalMajorClass = 0;
			public Int32 LocalMinorClass = 0;
			public Int32 LocalServiceClass = 0;
			/// <summary>
			/// Encoded as a 4-byte integer, 1 for true and 0 for false. On decode, any nonzero
			/// value reads back as true.
			/// </summary>
			public Boolean Authentication = false;
			public Boolean Encryption = false;
		}

		/// <summary>
		/// Managed form of one remote device record, converted by inCall in declaration order just
		/// like the local record.
		/// </summary>
		[StructLayout( LayoutKind.Sequential )]
		public class BTST_DEVICEINFO
		{
			/// <summary>
			/// Byte size of one encoded record: 4 (error flag) + 164 (name) + 36 (address) + 12
			/// (three class fields) + 4 (ProfileNumber) + 32 (16 UUIDs at 2 bytes), giving 252.
			/// Array offsets in the device wrappers step by this value.
			/// </summary>
			public int length
			{
				get
				{
					return 252;
				}
			}
			/// <summary>
			/// First value in the buffer, at offset 0, so the name begins at offset 4 here, whereas
			/// in the local record the name begins at 0.
			/// </summary>
			public Int32 DeviceErrorFlag = 0;
			public char[] DeviceName = new char[Def.BTDEF_NAME_LENGTH];
			public char[] DeviceAddress = new char[Def.BTDEF_ADDRESS_LENGTH];
			public Int32 MajorDeviceClass = 0;
			public Int32 MinorDeviceClass = 0;
			public Int32 ServiceClass = 0;
			/// <summary>
			/// The converters always move all ProfileUUID entries whatever this count holds, so
			/// entries past the count are still encoded and decoded.
			/// </summary>
			public UInt32 ProfileNumber = 0;
			/// <summary>
			/// The converters loop over this array's own Length while length assumes 16 entries, so
			/// the two agree only while the array keeps MAX_UUID_NUMBER elements.
			/// </summary>
			public UInt16[] ProfileUUID = new UInt16[Def.MAX_UUID_NUMBER];
		}

		/// <summary>
		/// Constants grouped by the field they feed. The length group at the end also fixes the
		/// byte layout that both record types and inCall depend on.
		/// </summary>
		public class Def
		{
			// BTLIB DEFINES

			// BTLocalInfo LocalDeviceMode
			public const int BTMODE_NO_SCANS = 0;
			public const int BTMODE_INQUIRY_ENABLED = 0x01;
			public const int BTMODE_PAGE_ENABLED = 0x04;
			/// <summary>
			/// Equals BTMODE_INQUIRY_ENABLED | BTMODE_PAGE_ENABLED, that is 0x01 | 0x04 = 0x05.
			/// </summary>
			public const int BTMODE_BOTH_ENABLED = 0x05;

			// BTLocalInfo LocalMajorClass LocalMinorClass LocalServiceClass
			public const int BTCOD_LIMITED_DISCOVERABLE = 0x01;
			/// <summary>
			/// Each value in this group is a single bit from 0x01 up to 0x400, so several can be
			/// ORed together; for example, BTCOD_AUDIO | BTCOD_TELEPHONY gives 0x300.
			/// </summary>
			public const int BTCOD_RESERVED_1 = 0x02;
			public const int BTCOD_RESERVED_2 = 0x04;
			public const int BTCOD_POSITIONING = 0x08;
			public const int BTCOD_NETWORKING = 0x10;
			public const int BTCOD_RENDERING = 0x20;
			public const int BTCOD_CAPTURING = 0x40;
			public const int BTCOD_OBJECT_TRANSFER = 0x80;
			public const int BTCOD_AUDIO = 0x100;
			public const int BTCOD_TELEPHONY = 0x200;
			public const int BTCOD_INFORMATION = 0x400;

			// BTLocalInfo LocalMajorClass
			public const int BTCOD_MAJOR_MISC = 0x00;
			public const int BTCOD_MAJOR_COMPUTER = 0x01;
			public const int BTCOD_MAJOR_PHONE = 0x02;
			public const int BTCOD_MAJOR_LAN_ACCESS_POINT = 0x03;
			public const int BTCOD_MAJOR_AUDIO = 0x04;
			public const int BTCOD_MAJOR_PERIPHERAL = 0x05;
			public const int BTCOD_MAJOR_IMAGING = 0x06;
			/// <summary>
			/// 0x1F sits apart from the consecutive 0x00–0x06 major values above it.
			/// </summary>
			public const int BTCOD_MAJOR_UNCLASSIFIED = 0x1F;

			// BTLocalInfo LocalMinorClass
			public const int BTCOD_MINOR_UNCLASSIFIED = 0x00;

			// BTLocalInfo LocalMinorClass
			// BTCOD_MAJOR_COMPUTER
			public const int BTCOD_COMPUTER_DESKTOP = 0x01;
			public const int BTCOD_COMPUTER_SERVER = 0x02;
			public const int BTCOD_COMPUTER_LAPTOP = 0x03;
			public const int BTCOD_COMPUTER_HANDHELD = 0x04;
			public const int BTCOD_COMPUTER_PALM = 0x05;

			// BTCOD_MAJOR_PHONE
			public const int BTCOD_PHONE_CELLULAR = 0x01;
			public const int BTCOD_PHONE_CORDLESS = 0x02;
			public const int BTCOD_PHONE_SMART = 0x03;
			public const int BTCOD_PHONE_MODEM = 0x04;
			// BTCOD_MAJOR_LAN_ACCESS_POINT
			public const int BTCOD_LAP_FULLY_AVAILABLE = 0x00;
			/// <summary>
			/// These values step by 0x08 from 0x00 to 0x38, so they use only bits 3–5 (mask 0x38)
			/// of the minor value.
			/// </summary>
			public const int BTCOD_LAP_USAGE_1 = 0x08;
			public const int BTCOD_LAP_USAGE_2 = 0x10;
			public const int BTCOD_LAP_USAGE_3 = 0x18;
			public const int BTCOD_LAP_USAGE_4 = 0x20;
			public const int BTCOD_LAP_USAGE_5 = 0x28;
			public const int BTCOD_LAP_USAGE_6 = 0x30;
			public const int BTCOD_LAP_NOT_AVAILABLE = 0x38;
			// BTCOD_MAJOR_AUDIO
			public const int BTCOD_AUDIO_HEADSET_PROFILE = 0x01;
			public const int BTCOD_AUDIO_HANDS_FREE = 0x02;
			public const int BTCOD_AUDIO_RESERVED1 = 0x03;
			public const int BTCOD_AUDIO_MICROPHONE = 0x04;
			public const int BTCOD_AUDIO_LOUDSPEAKER = 0x05;
			public const int BTCOD_AUDIO_HEADPHONES = 0x06;
			public const int BTCOD_AUDIO_PORTABLE_AUDIO = 0x07;
			public const int BTCOD_AUDIO_CAR_AUDIO = 0x08;
			public const int BTCOD_AUDIO_SET_TOP_BOX = 0x09;
			public const int BTCOD_AUDIO_HI_FI_DEVICE = 0x0A;
			public const int BTCOD_AUDIO_VCR = 0x0B;
			public const int BTCOD_AUDIO_VIDEO_CAMERA = 0x0C;
			public const int BTCOD_AUDIO_CAMCORDER = 0x0D;
			public const int BTCOD_AUDIO_VIDEO_MONITOR = 0x0E;
			public const int BTCOD_AUDIO_DISPLAY_LOUDSPEAKER = 0x0F;
			public const int BTCOD_AUDIO_VIDEO_CONFERENCING = 0x10;
			public const int BTCOD_AUDIO_RESERVED = 0x11;
			public const int BTCOD_AUDIO_GAMING_TOY = 0x12;
			// BTCOD_MAJOR_PERIPHERAL
			public const int BTCOD_PP_KEYBOARD = 0x10;
			public const int BTCOD_PP_POINTING_DEVICE = 0x20;
			/// <summary>
			/// Equals BTCOD_PP_KEYBOARD | BTCOD_PP_POINTING_DEVICE, that is 0x10 | 0x20.
			/// </summary>
			public const int BTCOD_PP_COMBO_DEVICE = 0x30;

			/// <summary>
			/// These use bits 0–2, which are disjoint from the 0x10–0x30 values above, so one from
			/// each group can be ORed; for example, KEYBOARD | REMOTE_CONTROL gives 0x13.
			/// </summary>
			public const int BTCOD_PP_UNCATEGORIZED = 0x00;
			public const int BTCOD_PP_JOYSTICK = 0x01;
			public const int BTCOD_PP_GAMEPAD = 0x02;
			public const int BTCOD_PP_REMOTE_CONTROL = 0x03;
			public const int BTCOD_PP_SENSING_DEVICE = 0x04;
			// BTCOD_MAJOR_IMAGING
			public const int BTCOD_IMAGING_RESERVED1 = 0x01;
			public const int BTCOD_IMAGING_RESERVED2 = 0x02;
			/// <summary>
			/// Single bits from 0x01 to 0x20, so several can be combined by OR.
			/// </summary>
			public const int BTCOD_IMAGING_DISPLAY = 0x04;
			public const int BTCOD_IMAGING_CAMERA = 0x08;
			public const int BTCOD_IMAGING_SCANNER = 0x10;
			public const int BTCOD_IMAGING_PRINTER = 0x20;

			// BTDeviceInfo ProfileUUID
			public const int BTUUID_SDP_PROTOCOL = 0x01;
			public const int BTUUID_RFCOMM_PROTOCOL = 0x03;
			public const int BTUUID_TCS_PROTOCOL = 0x05;
			public const int BTUUID_CTP_PROTOCOL = 0x07;
			public const int BTUUID_L2CAP_PROTOCOL = 0x100;
			public const int BTUUID_IP_PROTOCOL = 0x09;
			public const int BTUUID_UDP_PROTOCOL = 0x02;
			public const int BTUUID_TCP_PROTOCOL = 0x04;
			public const int BTUUID_TCS_AT_PROTOCOL = 0x06;
			public const int BTUUID_OBEX_PROTOCOL = 0x08;
			public const int BTUUID_FTP_PROTOCOL = 0x0A;
			public const int BTUUID_HTTP_PROTOCOL = 0x0C;
			public const int BTUUID_WSP_PROTOCOL = 0x0E;
			public const int BTUUID_BNEP_PROTOCOL = 0x0F;
			public const int BTUUID_UPNP_PROTOCOL = 0x10;
			public const int BTUUID_HIDP_PROTOCOL = 0x11;

			/// <summary>
			/// Each value fits in 16 bits, so, being constants, they can be assigned straight into
			/// a UInt16 ProfileUUID entry without a cast.
			/// </summary>
			public const int BTUUID_SERVICE_DISCOVERY_SERVER = 0x1000;
			public const int BTUUID_BROWSE_GROUP_DESCRIPTOR = 0x1001;
			public const int BTUUID_PUBLIC_BROWSE_ROOT = 0x1002;
			/// <summary>
			/// Shares the value 0x1002 with BTUUID_PUBLIC_BROWSE_ROOT, so the two cannot both
			/// appear as case labels in one switch.
			/// </summary>
			public const int BTUUID_PUBLIC_BROWSE_GROUP = 0x1002;
			public const int BTUUID_SERIAL_PORT = 0x1101;
			public const int BTUUID_LAN_ACCESS_USING_PPP = 0x1102;
			public const int BTUUID_DIALUP_NETWORKING = 0x1103;
			public const int BTUUID_IR_MC_SYNC = 0x1104;
			public const int BTUUID_OBEX_OBJECT_PUSH = 0x1105;
			public const int BTUUID_OBEX_FILE_TRANSFER = 0x1106;
			public const int BTUUID_IR_MC_SYNC_COMMAND = 0x1107;
			public const int BTUUID_HEADSET = 0x1108;
			public const int BTUUID_CORDLESS_TELEPHONY = 0x1109;
			public const int BTUUID_INTERCOM = 0x1110;
			public const int BTUUID_FAX = 0x1111;
			public const int BTUUID_HEADSET_AUDIO_GATEWAY = 0x1112;
			public const int BTUUID_WAP = 0x1113;
			public const int BTUUID_WAP_CLIENT = 0x1114;
			public const int BTUUID_PANU = 0x1115;
			public const int BTUUID_NAP = 0x1116;
			public const int BTUUID_GN = 0x1117;
			public const int BTUUID_DIRECT_PRINTING = 0x1118;
			public const int BTUUID_REFERENCE_PRINTING = 0x1119;
			public const int BTUUID_IMAGING = 0x111A;
			public const int BTUUID_IMAGING_RESPONDER = 0x111B;
			public const int BTUUID_IMAGING_AUTOMATIC_ARCHIVE = 0x111C;
			public const int BTUUID_IMAGING_REFERENCE_OBJECTS = 0x111D;
			public const int BTUUID_HANDSFREE = 0x111E;
			public const int BTUUID_HANDSFREE_AUDIO_GATEWAY = 0x111F;
			public const int BTUUID_DIRECT_PRINTING_REFERENCE_OBJECTS = 0x1120;
			public const int BTUUID_REFLECTED_UI = 0x1121;
			public const int BTUUID_BASIC_PRINTING = 0x1122;
			public const int BTUUID_PRINTING_STATUS = 0x1123;
			public const int BTUUID_HUMAN_INTERFACE_DEVICE_SERVICE = 0x1124;
			public const int BTUUID_HARDCOPY_CABLE_REPLACEMENT = 0x1125;
			public const int BTUUID_HCR_PRINT = 0x1126;
			public const int BTUUID_HCR_SCAN = 0x1127;
			public const int BTUUID_COMMON_ISDN_ACCESS = 0x1128;
			public const int BTUUID_VIDEO_CONFERENCING_GW = 0x1129;
			public const int BTUUID_PNP_INFORMATION = 0x1200;
			public const int BTUUID_GENERIC_NETWORKING = 0x1201;
			public const int BTUUID_GENERIC_FILE_TRANSFER = 0x1202;
			public const int BTUUID_GENERIC_AUDIO = 0x1203;
			public const int BTUUID_GENERIC_TELEPHONY = 0x1204;
			public const int BTUUID_CTP = 0x1205;

			// BTErr.h
			public const int BTERR_SUCCESS = 0;

			public const int BTERR_CAT_NO_CATEGORY = 0;
			/// <summary>
			/// Every category is a distinct multiple of 0x100000, far above the largest plain code
			/// in this class (517).
			/// </summary>
			public const int BTERR_CAT_UART = ( BTERR_CAT_NO_CATEGORY + 0x100000 );
			public const int BTERR_CAT_OSIF = ( BTERR_CAT_NO_CATEGORY + 0xA00000 );
			/// <summary>
			/// The chained categories each add 0x100000 to the previous one: OSIF 0xA00000, L2HCI
			/// 0xB00000, and so on up to IPC_RPC at 0xF00000. WINDOWS_REGISTRY at 0x1000000 sits
			/// above them all.
			/// </summary>
			public const int BTERR_CAT_L2HCI = ( BTERR_CAT_OSIF + 0x100000 );
			public const int BTERR_CAT_RFCOMM = ( BTERR_CAT_L2HCI + 0x100000 );
			public const int BTERR_CAT_SDK = ( BTERR_CAT_RFCOMM + 0x100000 );
			public const int BTERR_CAT_LYM = ( BTERR_CAT_SDK + 0x100000 );
			public const int BTERR_CAT_IPC_RPC = ( BTERR_CAT_LYM + 0x100000 );
			public const int BTERR_CAT_OBEX = ( BTERR_CAT_NO_CATEGORY + 0x900000 );
			public const int BTERR_CAT_BLUETOOTH = ( BTERR_CAT_NO_CATEGORY + 0x400000 );
			public const int BTERR_CAT_WSADAPTER = ( BTERR_CAT_NO_CATEGORY + 0x800000 );
			public const int BTERR_CAT_WINSOCK_2X = ( BTERR_CAT_NO_CATEGORY + 0x700000 );
			public const int BTERR_CAT_BNEP = ( BTERR_CAT_NO_CATEGORY + 0x600000 );
			public const int BTERR_CAT_WINDOWS_SYSTEM = ( BTERR_CAT_NO_CATEGORY + 0x500000 );
			public const int BTERR_CAT_WINDOWS_REGISTRY = ( BTERR_CAT_NO_CATEGORY + 0x1000000 );

			/// <summary>
			/// Codes 1 to 10 name a specific bad argument by position, and 11 covers the eleventh
			/// argument or any later one.
			/// </summary>
			public const int BTERR_INVALID_PARAMETER_1 = 1;
			public const int BTERR_INVALID_PARAMETER_2 = 2;
			public const int BTERR_INVALID_PARAMETER_3 = 3;
			public const int BTERR_INVALID_PARAMETER_4 = 4;
			public const int BTERR_INVALID_PARAMETER_5 = 5;
			public const int BTERR_INVALID_PARAMETER_6 = 6;
			public const int BTERR_INVALID_PARAMETER_7 = 7;
			public const int BTERR_INVALID_PARAMETER_8 = 8;
			public const int BTERR_INVALID_PARAMETER_9 = 9;
			public const int BTERR_INVALID_PARAMETER_10 = 10;
			public const int BTERR_INVALID_PARAMETER_11_OR_MORE = 11;
			/// <summary>
			/// General result codes run consecutively from 12 to 73.
			/// </summary>
			public const int BTERR_FAILED = 12;
			public const int BTERR_PENDING = 13;
			public const int BTERR_NO_MEMORY = 14;
			public const int BTERR_INVALID_PARAMETER = 15;
			public const int BTERR_OPERATION_FAILED = 16;
			public const int BTERR_INVALID_HANDLE = 17;
			public const int BTERR_CONNECTION_CLOSED = 18;
			public const int BTERR_BUFFER_TOO_SMALL = 19;
			public const int BTERR_END_OF_LIST = 20;
			public const int BTERR_ALREADY_EXISTS = 21;
			public const int BTERR_NOT_FOUND = 22;
			public const int BTERR_OVERFLOW = 23;
			public const int BTERR_TIMEOUT = 24;
			public const int BTERR_NOT_IMPLEMENTED = 25;
			public const int BTERR_NO_RESOURCES = 26;
			public const int BTERR_INVALID_CONNECTION = 27;
			public const int BTERR_UNINITIALIZED = 28;
			public const int BTERR_UNLOADING = 29;
			public const int BTERR_NO_SERVER = 30;
			public const int BTERR_INVALID_STATE = 31;
			public const int BTERR_HW_ERROR = 32;
			public const int BTERR_DOES_NOT_EXIST = 33;
			public const int BTERR_CONNECTION_FAILED = 34;
			public const int BTERR_CONNECTION_LOST = 35;
			public const int BTERR_EARLY_RETURN = 36;
			public const int BTERR_CANCELLED_BY_USER = 37;
			public const int BTERR_UNAUTHORIZED = 38;
			public const int BTERR_INVALID_CHANNEL = 39;
			public const int BTERR_CONFLICT = 40;
			public const int BTERR_COULD_NOT_WRITE_TO_FILE = 41;
			public const int BTERR_SHARE_DOES_NOT_EXIST = 42;
			public const int BTERR_SCATTERNET = 43;
			public const int BTERR_PACKET_DROPPED = 44;
			public const int BTERR_MALFORMED_PACKET = 45;
			public const int BTERR_REDUNDANT = 46;

			public const int BTERR_COULD_NOT_OPEN_FILE = 47;
			public const int BTERR_TCPIP_NOT_AVAILABLE = 48;
			public const int BTERR_INVALID_CRITICAL_SECTION = 49;
			public const int BTERR_BIND = 50;
			public const int BTERR_OPENING_SOCKET = 51;
			public const int BTERR_MAXIMUM_RECURSION = 52;
			public const int BTERR_NO_MATCH = 53;
			public const int BTERR_PROTOCOL_UNAVAILABLE = 54;
			public const int BTERR_VERSION = 55;
			public const int BTERR_VALUE_NOT_FOUND = 56;
			public const int BTERR_SET_STRING_VALUE = 57;
			public const int BTERR_SET_UINT_VALUE = 58;
			public const int BTERR_SET_BIN_VALUE = 59;
			public const int BTERR_UNK_VALUE_TYPE = 60;
			public const int BTERR_MALFORMED_ADDRESS = 61;
			public const int BTERR_INVALID_PORT = 62;
			public const int BTERR_INVALID_UUID = 63;
			public const int BTERR_SERVICE_DOES_NOT_EXIST = 64;
			public const int BTERR_OBJECT_TYPE_INVALID = 65;
			public const int BTERR_DEFAULT_OBJECT_NOT_SET = 66;
			public const int BTERR_MALFORMED_PROPERTY = 67;
			public const int BTERR_COULD_NOT_READ_FILE = 68;
			public const int BTERR_FILE_NOT_FOUND = 69;
			public const int BTERR_DIRECTORY_NOT_FOUND = 70;
			public const int BTERR_CONNECTED = 71;
			public const int BTERR_MALFORMED_PRINTABLE_STRING = 72;
			public const int BTERR_MAX_FILESIZE_REACH = 73;

			/// <summary>
			/// Library-level codes occupy 256–259, and the registry codes below occupy 512–517,
			/// apart from the general range.
			/// </summary>
			public const int BTERR_LIB_INIT = 256;
			public const int BTERR_APP_EXIST = 257;
			public const int BTERR_DEVICE_LIST = 258;
			public const int BTERR_DEVICE_ADDRESS = 259;

			public const int BTERR_REG_OPEN = 512;
			public const int BTERR_REG_WRITE = 513;
			public const int BTERR_REG_READ = 514;
			public const int BTERR_REG_DELETE = 515;
			public const int BTERR_REG_NO_DATA = 516;
			public const int BTERR_REG_NOT_FOUND = 517;

			// BTS100andBTS400run.h

			public const String BTPORT_SERIAL = "COM5";
			public const String BTPORT_DIALUP = "BTP1";
			public const String BTPORT_LAN = "BTP2";

			/// <summary>
			/// Unsigned, to match the UInt32 WakeOnStatus parameters of the wake-on wrappers.
			/// </summary>
			public const UInt32 BTWAKEON_ENABLE = 1;
			public const UInt32 BTWAKEON_DISABLE = 0;

			/// <summary>
			/// Counts of characters, not bytes. Each character takes 2 bytes in the encoded
			/// buffers, so a name uses 164 bytes and an address 36.
			/// </summary>
			public const Int32 BTDEF_NAME_LENGTH = 82;
			public const Int32 BTDEF_ADDRESS_LENGTH = 18;

			/// <summary>
			/// Fixes ProfileUUID at 16 entries, which take 32 bytes at the end of each device
			/// record.
			/// </summary>
			public const Int32 MAX_UUID_NUMBER = 16;
		}

		/// <summary>
		/// Each wrapper forwards to the native library and returns its result code. If the call or
		/// the conversion throws, the exception text is shown in a message box and the code held so
		/// far is returned: 0 if the call itself threw, BTERR_FAILED from BTLib_GetDeviceInfo.
		/// </summary>
		public class Api
		{
			/// <summary>
			/// The native result passes through unchanged. Only an exception from the interop call
			/// itself, such as DllNotFoundException or EntryPointNotFoundException, reaches the
			/// catch.
			/// </summary>
			public static Int32 BTLib_Initialize()
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_Initialize();
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_Initialize()" );
				}

				return ret;
			}

			public static Int32 BTLib_DeInitialize()
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_DeInitialize();
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_DeInitialize()" );
				}

				return ret;
			}

			/// <summary>
			/// A new byte array starts zero-filled. The native call writes into it in place,
			/// because a marshalled byte array is pinned rather than copied back. The decode then
			/// overwrites every field of the caller's object, whatever return code the native call
			/// gave.
			/// </summary>
			public static Int32 BTLib_GetLocalInfo( BTST_LOCALINFO LocalInfo )
			{
				Int32 ret = 0;
				// This sizing runs outside the try block, so a null LocalInfo throws
				// NullReferenceException to the caller instead of showing a message box.
				Byte[] ByteBuf = new Byte[LocalInfo.length];

				try
				{
					ret = dllApi.BTLib_GetLocalInfo( ByteBuf );

					// LocalInfo is a class, so filling its fields here changes the caller's own
					// object; the ref only concerns the parameter variable.
					inCall.ByteBufToLocalInfo( ByteBuf, ref LocalInfo );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_GetLocalInfo()" );
				}

				return ret;
			}

			public static Int32 BTLib_SetLocalInfo( BTST_LOCALINFO LocalInfo )
			{
				Int32 ret = 0;
				Byte[] ByteBuf = new Byte[LocalInfo.length];

				try
				{
					// Encoding happens before the native call, so if it throws, the library is
					// never called and 0 is returned.
					inCall.LocalInfoToByteBuf( ref LocalInfo, ByteBuf );
					ret = dllApi.BTLib_SetLocalInfo( ByteBuf );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SetLocalInfo()" );
				}

				return ret;
			}

			/// <summary>
			/// DeviceNumber is marshalled as a pointer to a 32-bit unsigned value, so whatever the
			/// native side stores there is visible to the caller after return.
			/// </summary>
			public static Int32 BTLib_Inquiry( ref UInt32 DeviceNumber, UInt32 InquiryTime )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_Inquiry( ref DeviceNumber, InquiryTime );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_Inquiry()" );
				}

				return ret;
			}

			/// <summary>
			/// The array must be non-empty, with at least DeviceNumber non-null entries. Example:
			/// DeviceNumber 3 gives a 756-byte buffer whose records start at offsets 0, 252 and
			/// 504, each decoded into DeviceInfo[0..2]. With 0, the buffer is empty and nothing is
			/// decoded.
			/// </summary>
			public static Int32 BTLib_GetDeviceInfo( BTST_DEVICEINFO[] DeviceInfo, UInt32 DeviceNumber )
			{
				Int32 ret = 0;
				Int32 i = 0;
				Int32 j = 0;
				// DeviceInfo[0] is read outside the try block, so an empty array throws
				// IndexOutOfRangeException and a null first entry throws NullReferenceException
				// straight to the caller.
				Byte[] ByteBufI = new Byte[DeviceInfo[0].length * DeviceNumber];
				Byte[] ByteBufO = new Byte[DeviceInfo[0].length];

				try
				{
					ret = dllApi.BTLib_GetDeviceInfo( ByteBufI, DeviceNumber );

					for ( j = 0; j < DeviceNumber; j++ )
					{
						// Reusing one slice buffer works because ByteBufToDeviceInfo copies each
						// value out into the record's fields and keeps no reference to the buffer.
						Array.Copy( ByteBufI, i, ByteBufO, 0, DeviceInfo[0].length );
						i += DeviceInfo[0].length;
						inCall.ByteBufToDeviceInfo( ByteBufO, ref DeviceInfo[j] );
					}
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_GetDeviceInfo()" );
					ret = Def.BTERR_FAILED;
				}

				return ret;
			}

			/// <summary>
			/// Round trip through one buffer: the record is encoded, the native call reads and may
			/// overwrite the same bytes in place, and the result is decoded back into the same
			/// object.
			/// </summary>
			public static Int32 BTLib_GetServiceInfo( BTST_DEVICEINFO DeviceInfo )
			{
				Int32 ret = 0;
				Byte[] ByteBuf = new Byte[DeviceInfo.length];

				try
				{
					inCall.DeviceInfoToByteBuf( ref DeviceInfo, ByteBuf );
					ret = dllApi.BTLib_GetServiceInfo( ByteBuf );
					inCall.ByteBufToDeviceInfo( ByteBuf, ref DeviceInfo );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_GetServiceInfo()" );
				}

				return ret;
			}

			/// <summary>
			/// The whole 252-byte record is passed. PortName travels as a narrow null-terminated
			/// string under the default DllImport character set, unlike the two-byte name and
			/// address fields.
			/// </summary>
			public static Int32 BTLib_SelectDevice( BTST_DEVICEINFO DeviceInfo, String PortName )
			{
				Int32 ret = 0;
				Byte[] ByteBuf = new Byte[DeviceInfo.length];

				try
				{
					inCall.DeviceInfoToByteBuf( ref DeviceInfo, ByteBuf );
					ret = dllApi.BTLib_SelectDevice( ByteBuf, PortName );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SelectDevice( DeviceInfo )" );
				}

				return ret;
			}

			/// <summary>
			/// The IntPtr goes through unchanged, so IntPtr.Zero reaches the library as a null
			/// pointer where the record would otherwise be.
			/// </summary>
			public static Int32 BTLib_SelectDevice( IntPtr NullPtr, String PortName )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_SelectDevice( NullPtr, PortName );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SelectDevice( NULL )" );
				}

				return ret;
			}

			/// <summary>
			/// The pass key is marshalled as a narrow null-terminated string under the default
			/// DllImport character set.
			/// </summary>
			public static Int32 BTLib_SetPassKey( String PassKey )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_SetPassKey( PassKey );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SetPassKey( PassKey )" );
				}

				return ret;
			}
			
			public static Int32 BTLib_SetPassKey(IntPtr NullPtr)
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_SetPassKey( NullPtr );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SetPassKey( NULL )" );
				}

				return ret;
			}
			
			/// <summary>
			/// Encode-only: the record is not decoded afterwards, so any bytes the library changes
			/// in the buffer are not copied back to DeviceInfo.
			/// </summary>
			public static Int32 BTLib_TrustDevice( BTST_DEVICEINFO DeviceInfo, String PortName )
			{
				Int32 ret = 0;
				Byte[] ByteBuf = new Byte[DeviceInfo.length];

				try
				{
					inCall.DeviceInfoToByteBuf( ref DeviceInfo, ByteBuf );
					ret = dllApi.BTLib_TrustDevice( ByteBuf, PortName );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_TrustDevice( DeviceInfo )" );
				}

				return ret;
			}

			public static Int32 BTLib_TrustDevice( IntPtr NullPtr, String PortName )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_TrustDevice( NullPtr, PortName );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_TrustDevice( NULL )" );
				}

				return ret;
			}

			/// <summary>
			/// As in BTLib_Inquiry, the ref parameter is passed as a pointer, and the value the
			/// library stores there reaches the caller.
			/// </summary>
			public static Int32 BTLib_GetWakeOnStatus( ref UInt32 WakeOnStatus )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_GetWakeOnStatus( ref WakeOnStatus );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_GetWakeOnStatus()" );
				}

				return ret;
			}

			public static Int32 BTLib_SetWakeOnStatus( UInt32 WakeOnStatus )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_SetWakeOnStatus( WakeOnStatus );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SetWakeOnStatus()" );
				}

				return ret;
			}

			public static Int32 BTLib_RegisterLocalInfo()
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_RegisterLocalInfo();
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_RegisterLocalInfo()" );
				}

				return ret;
			}

			/// <summary>
			/// Encode-only, like the trust and delete wrappers: nothing is read back into
			/// DeviceInfo.
			/// </summary>
			public static Int32 BTLib_RegisterDeviceInfo( BTST_DEVICEINFO DeviceInfo )
			{
				Int32 ret = 0;
				Byte[] ByteBuf = new Byte[DeviceInfo.length];

				try
				{
					inCall.DeviceInfoToByteBuf( ref DeviceInfo, ByteBuf );
					ret = dllApi.BTLib_RegisterDeviceInfo( ByteBuf );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_RegistDeviceInfo()" );
				}

				return ret;
			}

			/// <summary>
			/// The buffer is sized from DeviceNumber on entry, while the loop uses DeviceNumber as
			/// the native call leaves it. Example: with an array of 5 and DeviceNumber 5, if the
			/// call sets the count to 2, only DeviceInfo[0] and [1] are refreshed and the rest keep
			/// their old contents.
			/// </summary>
			public static Int32 BTLib_SearchDeviceInfo( BTST_DEVICEINFO[] DeviceInfo, ref UInt32 DeviceNumber, String SearchKey )
			{
				Int32 ret = 0;
				Int32 i = 0;
				Int32 j = 0;
				Byte[] ByteBufI = new Byte[DeviceInfo[0].length * DeviceNumber];
				Byte[] ByteBufO = new Byte[DeviceInfo[0].length];

				try
				{
					ret = dllApi.BTLib_SearchDeviceInfo( ByteBufI, ref DeviceNumber, SearchKey );

					for ( j = 0; j < DeviceNumber; j++ )
					{
						Array.Copy( ByteBufI, i, ByteBufO, 0, DeviceInfo[0].length );
						i += DeviceInfo[0].length;
						inCall.ByteBufToDeviceInfo( ByteBufO, ref DeviceInfo[j] );
					}
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SearchDeviceInfo( DeviceInfo, , SearchKey )" );
				}

				return ret;
			}

			/// <summary>
			/// No buffer is allocated or decoded. The only output is what the library writes to
			/// DeviceNumber.
			/// </summary>
			public static Int32 BTLib_SearchDeviceInfo( IntPtr NullPtr, ref UInt32 DeviceNumber, String SearchKey )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_SearchDeviceInfo( NullPtr, ref DeviceNumber, SearchKey );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SearchDeviceInfo( NULL, , SearchKey )" );
				}

				return ret;
			}

			/// <summary>
			/// Same decode as the overload taking a search string, but the key argument goes
			/// through as a raw pointer.
			/// </summary>
			public static Int32 BTLib_SearchDeviceInfo( BTST_DEVICEINFO[] DeviceInfo, ref UInt32 DeviceNumber, IntPtr NullPtr )
			{
				Int32 ret = 0;
				Int32 i = 0;
				Int32 j = 0;
				Byte[] ByteBufI = new Byte[DeviceInfo[0].length * DeviceNumber];
				Byte[] ByteBufO = new Byte[DeviceInfo[0].length];

				try
				{
					ret = dllApi.BTLib_SearchDeviceInfo( ByteBufI, ref DeviceNumber, NullPtr );

					for ( j = 0; j < DeviceNumber; j++ )
					{
						Array.Copy( ByteBufI, i, ByteBufO, 0, DeviceInfo[0].length );
						i += DeviceInfo[0].length;
						inCall.ByteBufToDeviceInfo( ByteBufO, ref DeviceInfo[j] );
					}
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SearchDeviceInfo( DeviceInfo, , NULL )" );
				}

				return ret;
			}

			/// <summary>
			/// Both pointers go through unchanged, and only DeviceNumber can come back.
			/// </summary>
			public static Int32 BTLib_SearchDeviceInfo( IntPtr NullPtr1, ref UInt32 DeviceNumber, IntPtr NullPtr2 )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_SearchDeviceInfo( NullPtr1, ref DeviceNumber, NullPtr2 );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SearchDeviceInfo( NULL, , NULL )" );
				}

				return ret;
			}

			public static Int32 BTLib_DeleteDeviceInfo( BTST_DEVICEINFO DeviceInfo )
			{
				Int32 ret = 0;
				Byte[] ByteBuf = new Byte[DeviceInfo.length];

				try
				{
					inCall.DeviceInfoToByteBuf( ref DeviceInfo, ByteBuf );
					ret = dllApi.BTLib_DeleteDeviceInfo( ByteBuf );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_DeleteDeviceInfo()" );
				}

				return ret;
			}

			/// <summary>
			/// Decode-only, like BTLib_GetLocalInfo: the buffer starts zero-filled, and the record
			/// is overwritten from it whatever code the library returns.
			/// </summary>
			public static Int32 BTLib_GetDefaultDeviceInfo( BTST_DEVICEINFO DeviceInfo, String PortName )
			{
				Int32 ret = 0;
				// Sizing reads DeviceInfo outside the try block, so a null argument throws
				// NullReferenceException to the caller.
				Byte[] ByteBuf = new Byte[DeviceInfo.length];

				try
				{
					ret = dllApi.BTLib_GetDefaultDeviceInfo( ByteBuf, PortName );
					inCall.ByteBufToDeviceInfo( ByteBuf, ref DeviceInfo );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_GetDefaultDeviceInfo()" );
				}

				return ret;
			}

			/// <summary>
			/// The record is encoded in full before the call; if encoding throws, the library is
			/// not called and 0 is returned.
			/// </summary>
			public static Int32 BTLib_SetDefaultDevice( BTST_DEVICEINFO DeviceInfo, String PortName )
			{
				Int32 ret = 0;
				Byte[] ByteBuf = new Byte[DeviceInfo.length];

				try
				{
					inCall.DeviceInfoToByteBuf( ref DeviceInfo, ByteBuf );
					ret = dllApi.BTLib_SetDefaultDevice( ByteBuf, PortName );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SetDefaultDevice( DeviceInfo )" );
				}

				return ret;
			}

			public static Int32 BTLib_SetDefaultDevice( IntPtr NullPtr, String PortName )
			{
				Int32 ret = 0;

				try
				{
					ret = dllApi.BTLib_SetDefaultDevice( NullPtr, PortName );
				}
				catch ( Exception e )
				{
					MessageBox.Show( e.ToString(), "Info BTLib_SetDefaultDevice( NULL )" );
				}

				return ret;
			}
		}

		/// <summary>
		/// Hand-written serialisers between the record classes and flat byte buffers. Each walks
		/// one BufferPointer forward through the fields, so a type's encoder and decoder must list
		/// the same fields with the same sizes in the same order.
		/// </summary>
		private class inCall
		{
			/// <summary>
			/// Each character is written as two bytes, low then high, so 'A' (0x0041) becomes 0x41,
			/// 0x00. Integers go through BitConverter, which uses the machine's byte order.
			/// </summary>
			public static void LocalInfoToByteBuf( ref BTST_LOCALINFO LocalInfo, Byte[] ByteBuf )
			{
				Int32 i = 0;
				Int32 BufferPointer = 0;

				//Char
				for ( i = 0; i < Def.BTDEF_NAME_LENGTH; i++ )
				{
					ByteBuf[BufferPointer++] = (Byte)LocalInfo.LocalName[i];
					ByteBuf[BufferPointer++] = (Byte)( LocalInfo.LocalName[i] >> 8 );
				}

				for ( i = 0; i < Def.BTDEF_ADDRESS_LENGTH; i++ )
				{
					ByteBuf[BufferPointer++] = (Byte)LocalInfo.LocalAddress[i];
					ByteBuf[BufferPointer++] = (Byte)( LocalInfo.LocalAddress[i] >> 8 );
				}

				//Int32
				Array.Copy( BitConverter.GetBytes( LocalInfo.LocalDeviceMode ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( LocalInfo.LocalDeviceMode ) );
				BufferPointer += Marshal.SizeOf( LocalInfo.LocalDeviceMode );

				Array.Copy( BitConverter.GetBytes( LocalInfo.LocalMajorClass ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( LocalInfo.LocalMajorClass ) );
				BufferPointer += Marshal.SizeOf( LocalInfo.LocalMajorClass );

				Array.Copy( BitConverter.GetBytes( LocalInfo.LocalMinorClass ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( LocalInfo.LocalMinorClass ) );
				BufferPointer += Marshal.SizeOf( LocalInfo.LocalMinorClass );

				Array.Copy( BitConverter.GetBytes( LocalInfo.LocalServiceClass ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( LocalInfo.LocalServiceClass ) );
				BufferPointer += Marshal.SizeOf( LocalInfo.LocalServiceClass );

				// BitConverter.GetBytes on a bool yields a single byte, so each flag is widened to
				// Int32 to fill its 4-byte slot.
				Int32 Temp;

				if ( false == LocalInfo.Authentication )
				{
					Temp = 0;
				}
				else
				{
					Temp = 1;
				}

				Array.Copy( BitConverter.GetBytes( Temp ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( Temp ) );
				BufferPointer += Marshal.SizeOf( Temp );

				if ( false == LocalInfo.Encryption )
				{
					Temp = 0;
				}
				else
				{
					Temp = 1;
				}

				Array.Copy( BitConverter.GetBytes( Temp ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( Temp ) );
				// The pointer ends at 224, matching BTST_LOCALINFO.length, once every field has
				// been written.
				BufferPointer += Marshal.SizeOf( Temp );
			}

			/// <summary>
			/// The buffer must hold at least 224 bytes. Fields are written into the existing arrays
			/// of LocalInfo, which must be at least as long as the length constants.
			/// </summary>
			public static void ByteBufToLocalInfo( Byte[] ByteBuf, ref BTST_LOCALINFO LocalInfo )
			{
				Int32 i = 0;
				Int32 BufferPointer = 0;

				UInt16 TempUInt16;

				//Char
				for ( i = 0; i < Def.BTDEF_NAME_LENGTH; i++ )
				{
					// Rebuilds each character from two bytes as low + (high << 8), so the bytes
					// 0x41, 0x00 give 0x0041, which is 'A'.
					TempUInt16 = ByteBuf[BufferPointer++];
					TempUInt16 += (UInt16)( ByteBuf[BufferPointer++] << 8 );
					LocalInfo.LocalName[i] = (Char)TempUInt16;
				}

				// The address is read in full, and like the name it is not cut at a '\0', so
				// building a string from it leaves any trailing zero characters in place.
				for ( i = 0; i < Def.BTDEF_ADDRESS_LENGTH; i++ )
				{
					TempUInt16 = ByteBuf[BufferPointer++];
					TempUInt16 += (UInt16)( ByteBuf[BufferPointer++] << 8 );
					LocalInfo.LocalAddress[i] = (Char)TempUInt16;
				}

				//Int32
				LocalInfo.LocalDeviceMode = BitConverter.ToInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				LocalInfo.LocalMajorClass = BitConverter.ToInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				LocalInfo.LocalMinorClass = BitConverter.ToInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				LocalInfo.LocalServiceClass = BitConverter.ToInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				// Any nonzero 32-bit value counts as true, not only 1.
				if ( 0 == BitConverter.ToInt32( ByteBuf, BufferPointer ) )
				{
					LocalInfo.Authentication = false;
				}
				else
				{
					LocalInfo.Authentication = true;
				}
				BufferPointer += 4;

				if ( 0 == BitConverter.ToInt32( ByteBuf, BufferPointer ) )
				{
					LocalInfo.Encryption = false;
				}
				else
				{
					LocalInfo.Encryption = true;
				}
				BufferPointer += 4;
			}

			/// <summary>
			/// Byte layout: error flag 0–3, name 4–167, address 168–203, major class 204, minor
			/// 208, service 212, ProfileNumber 216, and UUIDs 220–251, for a total of 252. The
			/// buffer must be at least that long.
			/// </summary>
			public static void DeviceInfoToByteBuf( ref BTST_DEVICEINFO DeviceInfo, Byte[] ByteBuf )
			{
				Int32 i = 0;
				Int32 BufferPointer = 0;

				//ERR
				Array.Copy( BitConverter.GetBytes( DeviceInfo.DeviceErrorFlag ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( DeviceInfo.DeviceErrorFlag ) );
				BufferPointer += Marshal.SizeOf( DeviceInfo.DeviceErrorFlag );

				//Char
				for ( i = 0; i < Def.BTDEF_NAME_LENGTH; i++ )
				{
					ByteBuf[BufferPointer++] = (Byte)DeviceInfo.DeviceName[i];
					ByteBuf[BufferPointer++] = (Byte)( DeviceInfo.DeviceName[i] >> 8 );
				}

				for ( i = 0; i < Def.BTDEF_ADDRESS_LENGTH; i++ )
				{
					ByteBuf[BufferPointer++] = (Byte)DeviceInfo.DeviceAddress[i];
					ByteBuf[BufferPointer++] = (Byte)( DeviceInfo.DeviceAddress[i] >> 8 );
				}

				//Int32
				Array.Copy( BitConverter.GetBytes( DeviceInfo.MajorDeviceClass ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( DeviceInfo.MajorDeviceClass ) );
				BufferPointer += Marshal.SizeOf( DeviceInfo.MajorDeviceClass );

				Array.Copy( BitConverter.GetBytes( DeviceInfo.MinorDeviceClass ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( DeviceInfo.MinorDeviceClass ) );
				BufferPointer += Marshal.SizeOf( DeviceInfo.MinorDeviceClass );

				Array.Copy( BitConverter.GetBytes( DeviceInfo.ServiceClass ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( DeviceInfo.ServiceClass ) );
				BufferPointer += Marshal.SizeOf( DeviceInfo.ServiceClass );

				Array.Copy( BitConverter.GetBytes( DeviceInfo.ProfileNumber ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( DeviceInfo.ProfileNumber ) );
				BufferPointer += Marshal.SizeOf( DeviceInfo.ProfileNumber );

				//UInt16
				for ( i = 0; i < DeviceInfo.ProfileUUID.Length; i++ )
				{
					// Each UUID takes Marshal.SizeOf of a UInt16, that is 2 bytes, in machine byte
					// order.
					Array.Copy( BitConverter.GetBytes( DeviceInfo.ProfileUUID[i] ), 0, ByteBuf, BufferPointer, Marshal.SizeOf( DeviceInfo.ProfileUUID[0] ) );
					BufferPointer += Marshal.SizeOf( DeviceInfo.ProfileUUID[0] );
				}
			}

			/// <summary>
			/// Mirrors DeviceInfoToByteBuf offset for offset. The buffer must hold 252 bytes, and
			/// the record's arrays must already exist at their full lengths.
			/// </summary>
			public static void ByteBufToDeviceInfo( Byte[] ByteBuf, ref BTST_DEVICEINFO DeviceInfo )
			{
				Int32 i = 0;
				Int32 BufferPointer = 0;

				//ERR
				DeviceInfo.DeviceErrorFlag = BitConverter.ToInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				//Char
				UInt16 TempUInt16;

				for ( i = 0; i < Def.BTDEF_NAME_LENGTH; i++ )
				{
					TempUInt16 = ByteBuf[BufferPointer++];
					TempUInt16 += (UInt16)( ByteBuf[BufferPointer++] << 8 );
					DeviceInfo.DeviceName[i] = (Char)TempUInt16;
				}

				for ( i = 0; i < Def.BTDEF_ADDRESS_LENGTH; i++ )
				{
					TempUInt16 = ByteBuf[BufferPointer++];
					TempUInt16 += (UInt16)( ByteBuf[BufferPointer++] << 8 );
					DeviceInfo.DeviceAddress[i] = (Char)TempUInt16;
				}

				//Int32
				DeviceInfo.MajorDeviceClass = BitConverter.ToInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				DeviceInfo.MinorDeviceClass = BitConverter.ToInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				DeviceInfo.ServiceClass = BitConverter.ToInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				//UInt32
				DeviceInfo.ProfileNumber = BitConverter.ToUInt32( ByteBuf, BufferPointer );
				BufferPointer += 4;

				//UInt16
				for ( i = 0; i < DeviceInfo.ProfileUUID.Length; i++ )
				{
					// UUIDs use BitConverter's machine byte order, while characters are assembled
					// low byte first explicitly, so the two agree on a little-endian machine.
					DeviceInfo.ProfileUUID[i] = BitConverter.ToUInt16( ByteBuf, BufferPointer );
					BufferPointer += 2;
				}
			}
		}

		/// <summary>
		/// Imports with default DllImport settings, so String parameters marshal as narrow
		/// null-terminated strings and Byte[] parameters as a pointer to the first element. Several
		/// entry points are imported more than once with IntPtr in place of a Byte[] or String, so
		/// that IntPtr.Zero can stand in that position.
		/// </summary>
		private class dllApi
		{
			/*
			 * Device initialization
			 */
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_Initialize();
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_DeInitialize();
			/*
			 * Local Bluetooth module initialization
			 */
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_GetLocalInfo( Byte[] LocalInfo );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SetLocalInfo( Byte[] LocalInfo );
			/*
			 * Inquiry and service discovery for remote devices
			 */
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_Inquiry( ref UInt32 DeviceNumber, UInt32 InquiryTime );
			/// <summary>
			/// Only the pointer and DeviceNumber reach the library; the buffer length itself is not
			/// passed.
			/// </summary>
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_GetDeviceInfo( Byte[] DeviceInfo, UInt32 DeviceNumber );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_GetServiceInfo( Byte[] DeviceInfo );
			/*
			 * Use bluetooth device
			 */
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SelectDevice( Byte[] DeviceInfo, String PortName );
			/// <summary>
			/// Second import of the same native entry point, taking a pointer where the other takes
			/// a record buffer.
			/// </summary>
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SelectDevice( IntPtr NullPtr, String PortName );
			/// <summary>
			/// A null String reference marshals as a null pointer, just as IntPtr.Zero does in the
			/// overload below.
			/// </summary>
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SetPassKey( String PassKey );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SetPassKey( IntPtr NullPtr );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_TrustDevice( Byte[] DeviceInfo, String PortName );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_TrustDevice( IntPtr NullPtr, String PortName );
			/*
			 * Wake On Bluetooth
			 */
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_GetWakeOnStatus( ref UInt32 WakeOnStatus );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SetWakeOnStatus( UInt32 WakeOnStatus );
			/*
			 * Other device management
			 */
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_RegisterLocalInfo();
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_RegisterDeviceInfo( Byte[] DeviceInfo );
			/// <summary>
			/// DeviceNumber is in-out: it is read on entry and may be rewritten by the library, and
			/// the wrappers decode using the rewritten value.
			/// </summary>
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SearchDeviceInfo( Byte[] DeviceInfo, ref UInt32 DeviceNumber, String SearchKey );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SearchDeviceInfo( IntPtr NullPtr, ref UInt32 DeviceNumber, String SearchKey );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SearchDeviceInfo( Byte[] DeviceInfo, ref UInt32 DeviceNumber, IntPtr NullPtr );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SearchDeviceInfo( IntPtr NullPtr1, ref UInt32 DeviceNumber, IntPtr NullPtr2 );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_DeleteDeviceInfo( Byte[] DeviceInfo );
			/// <summary>
			/// Uses the lowercase string alias, which is the same type as the String parameters
			/// elsewhere.
			/// </summary>
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_GetDefaultDeviceInfo( Byte[] DeviceInfo, string PortName );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SetDefaultDevice( Byte[] DeviceInfo, string PortName );
			[DllImport( "BTLib.dll" )]
			public static extern Int32 BTLib_SetDefaultDevice( IntPtr NullPtr, string PortName );
		}
	}
}
