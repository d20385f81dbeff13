/*
 * Defines compile-time int and short constants for buttons, LEDs, buzzer, CPU mode, vibrator, keys
 * and virtual-off, with no state or behavior. C# copies const values into each assembly that reads
 * them at build time, so changing a value here takes effect only after every user is rebuilt.
 */
namespace ClbSysVB
{
	public class Def
	{
		/// <summary>
		/// Button values are single-bit flags from bit 15 down to bit 9 (32768 = 1 &lt;&lt; 15, 512
		/// = 1 &lt;&lt; 9), so they combine with | and are tested with &amp;; NONE is the empty
		/// mask.
		/// </summary>
		public const int CLB_BUTTON_MULTI = 32768;
		public const int CLB_BUTTON_LEFT = 16384;
		public const int CLB_BUTTON_RIGHT = 8192;
		public const int CLB_BUTTON_LEFTTRIGGER = 4096;
		public const int CLB_BUTTON_RIGHTTRIGGER = 2048;
		public const int CLB_BUTTON_IOBOX = 1024;
		public const int CLB_BUTTON_ARRIVAL = 512;
		public const int CLB_BUTTON_NONE = 0;
		/// <summary>
		/// DEFAULT carries the same bit as IOBOX (1024), so once stored the two cannot be told
		/// apart.
		/// </summary>
		public const int CLB_BUTTON_DEFAULT = 1024;
		public const int MAX_OFFMASK_TIME = 60;
		public const int MIN_ONSENSE_TIME = 16;
		public const int MIN_OFFSENSE_TIME = 250;
		public const int MAX_SENSE_TIME = 1750;
		/// <summary>
		/// LED colors are small values, not separate flags, though ORANGE (3) equals RED | GREEN
		/// numerically.
		/// </summary>
		public const int CLB_LED_OFF = 0;
		public const int CLB_LED_RED = 1;
		public const int CLB_LED_GREEN = 2;
		public const int CLB_LED_ORANGE = 3;
		public const int CLB_LED_MAXTIME = 1800000;
		/// <summary>
		/// Modes run 0 to 9, and each plain mode is its LOCK counterpart plus 4, for example HIRA 6
		/// = LOCK_HIRA 2 + 4 and ALPHAS 9 = LOCK_ALPHAS 5 + 4.
		/// </summary>
		public const int CLB_BUTTON_NORMAL = 0;
		public const int CLB_BUTTON_LOCK_NUM = 1;
		public const int CLB_BUTTON_LOCK_HIRA = 2;
		public const int CLB_BUTTON_LOCK_KANA = 3;
		public const int CLB_BUTTON_LOCK_ALPHA = 4;
		public const int CLB_BUTTON_LOCK_ALPHAS = 5;
		public const int CLB_BUTTON_HIRA = 6;
		public const int CLB_BUTTON_KANA = 7;
		public const int CLB_BUTTON_ALPHA = 8;
		public const int CLB_BUTTON_ALPHAS = 9;
		public const int CLB_BUZZER_DEFAULT = 0;
		/// <summary>
		/// Buzzer kinds are consecutive indices 0 to 6, not bits; B_ALL is simply the next index,
		/// 7, not an OR of the others.
		/// </summary>
		public const int B_CLICK = 0;
		public const int B_ALARM = 1;
		public const int B_WARNING = 2;
		public const int B_SCANEND = 3;
		public const int B_CREAD = 4;
		public const int B_WIREREAD = 5;
		public const int B_USERDEF = 6;
		public const int B_ALL = 7;
		public const int CLB_BUZZERVOLUME_MIN = 1;
		public const int CLB_BUZZERVOLUME_MID = 2;
		public const int CLB_BUZZERVOLUME_MAX = 3;
		/// <summary>
		/// Both frequency bounds are powers of two, 2^6 and 2^13.
		/// </summary>
		public const int MIN_BUZZER_FREQ = 64;
		public const int MAX_BUZZER_FREQ = 8192;
		public const int CLB_CPUMODE_LOW = 85;
		public const int CLB_CPUMODE_HIGH = 272;
		/// <summary>
		/// At -1, INFINITE cannot collide with any of the non-negative limits defined here.
		/// </summary>
		public const int INFINITE = -1;
		public const int CLB_VIBRATOR_DEFAULT = 0;
		public const int MAX_VIBRATOR_MAXCOUNT = 20;
		public const int MAX_VIBRATOR_MAXONTIME = 16000;
		public const int MAX_VIBRATOR_MAXOFFTIME = 1000;
		/// <summary>
		/// Key IDs are bit positions 0 to 27 that the KEY_DISABLE masks below shift by; keeping
		/// every ID under 31 keeps those shifts clear of the int sign bit.
		/// </summary>
		public const int KEY_ID_LEFTTRIGGER = 0;
		public const int KEY_ID_RIGHTTRIGGER = 1;
		public const int KEY_ID_MULTI = 2;
		public const int KEY_ID_FUNCTION = 3;
		public const int KEY_ID_LEFT = 4;
		public const int KEY_ID_RIGHT = 5;
		public const int KEY_ID_UP = 6;
		public const int KEY_ID_DOWN = 7;
		public const int KEY_ID_F1 = 8;
		public const int KEY_ID_F2 = 9;
		public const int KEY_ID_F3 = 10;
		public const int KEY_ID_F4 = 11;
		public const int KEY_ID_F5 = 12;
		public const int KEY_ID_F6 = 13;
		public const int KEY_ID_F7 = 14;
		public const int KEY_ID_F8 = 15;
		public const int KEY_ID_0 = 16;
		public const int KEY_ID_1 = 17;
		public const int KEY_ID_2 = 18;
		public const int KEY_ID_3 = 19;
		public const int KEY_ID_4 = 20;
		public const int KEY_ID_5 = 21;
		public const int KEY_ID_6 = 22;
		public const int KEY_ID_7 = 23;
		public const int KEY_ID_8 = 24;
		public const int KEY_ID_9 = 25;
		public const int KEY_ID_CLEAR = 26;
		public const int KEY_ID_ENTER = 27;
		public const int KEY_DISABLE_NONE = 0;
		/// <summary>
		/// Each mask sets the single bit at its key's ID, for example KEY_DISABLE_F1 = 1 &lt;&lt; 8
		/// = 256 and KEY_DISABLE_ENTER = 1 &lt;&lt; 27.
		/// </summary>
		public const int KEY_DISABLE_FUNCTION = (1 << KEY_ID_FUNCTION);
		public const int KEY_DISABLE_LEFT = (1 << KEY_ID_LEFT);
		public const int KEY_DISABLE_RIGHT = (1 << KEY_ID_RIGHT);
		public const int KEY_DISABLE_UP = (1 << KEY_ID_UP);
		public const int KEY_DISABLE_DOWN = (1 << KEY_ID_DOWN);
		public const int KEY_DISABLE_F1 = (1 << KEY_ID_F1);
		public const int KEY_DISABLE_F2 = (1 << KEY_ID_F2);
		public const int KEY_DISABLE_F3 = (1 << KEY_ID_F3);
		public const int KEY_DISABLE_F4 = (1 << KEY_ID_F4);
		public const int KEY_DISABLE_F5 = (1 << KEY_ID_F5);
		public const int KEY_DISABLE_F6 = (1 << KEY_ID_F6);
		public const int KEY_DISABLE_F7 = (1 << KEY_ID_F7);
		public const int KEY_DISABLE_F8 = (1 << KEY_ID_F8);
		public const int KEY_DISABLE_0 = (1 << KEY_ID_0);
		public const int KEY_DISABLE_1 = (1 << KEY_ID_1);
		public const int KEY_DISABLE_2 = (1 << KEY_ID_2);
		public const int KEY_DISABLE_3 = (1 << KEY_ID_3);
		public const int KEY_DISABLE_4 = (1 << KEY_ID_4);
		public const int KEY_DISABLE_5 = (1 << KEY_ID_5);
		public const int KEY_DISABLE_6 = (1 << KEY_ID_6);
		public const int KEY_DISABLE_7 = (1 << KEY_ID_7);
		public const int KEY_DISABLE_8 = (1 << KEY_ID_8);
		public const int KEY_DISABLE_9 = (1 << KEY_ID_9);
		public const int KEY_DISABLE_CLEAR = (1 << KEY_ID_CLEAR);
		public const int KEY_DISABLE_ENTER = (1 << KEY_ID_ENTER);
		/// <summary>
		/// ALL ORs only IDs 3 to 27, leaving bits 0 to 2 (LEFTTRIGGER, RIGHTTRIGGER, MULTI) clear,
		/// which gives 2^28 - 8 = 268435448; a new key mask is not covered unless it is added to
		/// this list by hand.
		/// </summary>
		public const int KEY_DISABLE_ALL = KEY_DISABLE_FUNCTION | KEY_DISABLE_LEFT | KEY_DISABLE_RIGHT | KEY_DISABLE_UP | KEY_DISABLE_DOWN | KEY_DISABLE_F1 | KEY_DISABLE_F2 | KEY_DISABLE_F3 | KEY_DISABLE_F4 | KEY_DISABLE_F5 | KEY_DISABLE_F6 | KEY_DISABLE_F7 | KEY_DISABLE_F8 | KEY_DISABLE_0 | KEY_DISABLE_1 | KEY_DISABLE_2 | KEY_DISABLE_3 | KEY_DISABLE_4 | KEY_DISABLE_5 | KEY_DISABLE_6 | KEY_DISABLE_7 | KEY_DISABLE_8 | KEY_DISABLE_9 | KEY_DISABLE_CLEAR | KEY_DISABLE_ENTER;
		public const int KEY_REPEAT_NUMBEROFENTRY = 16;
		public const int KEY_REPEATFALSEHOOD_NUMBEROFENTRY = 4;
		public const int KEY_CONVERSION_NUMBEROFENTRY_TURNINGOVERELEMENT = 20;
		/// <summary>
		/// Conversion modes are typed short, unlike the int constants around them, so they fit
		/// short parameters without a cast.
		/// </summary>
		public const short KEY_CONVERSION_MODE_KANA = 1;
		public const short KEY_CONVERSION_MODE_CAPITALALPHA = 2;
		public const short KEY_CONVERSION_MODE_SMALLALPHA = 3;
		/// <summary>
		/// ENABLE and DISABLE follow a 1/0 convention, so a nonzero check distinguishes them.
		/// </summary>
		public const int CLB_VIRTUALOFF_ENABLE = 1;
		public const int CLB_VIRTUALOFF_DISABLE = 0;
	}
}
