//キー関連の処理
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
namespace CalibCs
{
	/// <summary>
	/// Wraps the native DirectClb.dll device-control functions for managed callers. Def holds the
	/// numeric codes, bit masks and limits those functions take. Api exposes one static method per
	/// native function, and the nested dllApi class holds the P/Invoke declarations those methods
	/// forward to. Control runs from the caller to the Api method, then the dllApi extern, then
	/// native code, with arguments passed through unchanged except the ushort cast on key IDs in
	/// the turning-over calls. Each Api method catches any exception from its native call, shows it
	/// in a message box, and returns false or 0 instead. No state is kept on the managed side.
	/// </summary>
	public class ClbSysCs
	{
		//インスタンス宣言
		public ClbSysCs(){}

		/// <summary>
		/// Def only holds constants. Their values reach the native side through Api unchanged, and
		/// nothing in Api checks that an argument is one of these values or falls inside these
		/// ranges.
		/// </summary>
		public class Def{
			// CLBSetBootableButtons/CLBGetBootableButtons
			// 節電モード解除可能とする/させないボタンを指定
			public const uint CLB_BUTTON_MULTI     = 0x00008000 ;// MULTIボタン
			/// <summary>
			/// Each button is its own bit, so masks combine with bitwise OR. For example, MULTI |
			/// LEFT is 0x8000 | 0x4000 = 0xC000, and a mask read back is tested with &amp; against
			/// each bit.
			/// </summary>
			public const uint CLB_BUTTON_LEFT      = 0x00004000 ;// ←ボタン
			public const uint CLB_BUTTON_RIGHT     = 0x00002000 ;// →ボタン
			public const uint CLB_BUTTON_LEFTTRIGGER = 0x00001000 ;// 左側トリガ
			public const uint CLB_BUTTON_RIGHTTRIGGER = 0x00000800 ;// 右側トリガ
			public const uint CLB_BUTTON_IOBOX     = 0x00000400 ;// IOボックス
			public const uint CLB_BUTTON_ARRIVAL   = 0x00000200 ;// 到着
			public const uint CLB_BUTTON_NONE      = 0x00000000 ;// 指定なし
			/// <summary>
			/// DEFAULT has the same bit, 0x400, as CLB_BUTTON_IOBOX, so a mask read back by
			/// CLBGetBootableButtons cannot show which of the two names was used to set it.
			/// </summary>
			public const uint CLB_BUTTON_DEFAULT   = 0x00000400 ;// 機器に応じたプリセット値

			// CLBSetOffMaskTime/CLBGetOffMaskTime
			public const uint MAX_OFFMASK_TIME    =  60 ;// 緊急停止無効時間最大値

			// CLBSetPowerOnKeySenseTime/CLBGetPowerOnKeySenseTime
			public const uint MIN_ONSENSE_TIME  =  16 ;// 投入キー時間最小値

			// CLBSetPowerOffKeySenseTime/CLBGetPowerOffKeySenseTime
			public const uint MIN_OFFSENSE_TIME =  250 ;// 遮断キー時間最小値
			/// <summary>
			/// MAX_SENSE_TIME is the shared upper limit for both sense-time setters. The power-on
			/// range is therefore 16..1750 and the power-off range is 250..1750, in whatever unit
			/// the native calls use.
			/// </summary>
			public const uint MAX_SENSE_TIME    =  1750 ;// 投入/遮断キー時間最大値

			// CLBGetIndicator/CLBSetIndicator
			// インジケータの状態設定取得
			public const uint CLB_LED_OFF       =  0 ;// 消灯
			/// <summary>
			/// LED modes are plain values 0..3, not bits, so one CLBSetIndicator call selects
			/// exactly one colour or off.
			/// </summary>
			public const uint CLB_LED_RED       =  1 ;// 赤
			public const uint CLB_LED_GREEN     =  2 ;// 緑
			public const uint CLB_LED_ORANGE    =  3 ;// オレンジ
			/// <summary>
			/// 1800000 is 30 × 60 × 1000, so this limit is expressed in milliseconds, matching the
			/// 30-minute note.
			/// </summary>
			public const uint CLB_LED_MAXTIME   =  (1800000) ;//30min

			// CLBGetInputChangeButtons/CLBSetInputChangeButtons
			// ボタン名
			public const uint CLB_BUTTON_NORMAL     = 0 ;// 標準
			/// <summary>
			/// Input-change codes are consecutive values 0..9, not single bits. OR-ing them
			/// collides: LOCK_NUM | LOCK_HIRA is 1 | 2 = 3, which is LOCK_KANA.
			/// </summary>
			public const uint CLB_BUTTON_LOCK_NUM   = 1 ;// [数]ロック
			public const uint CLB_BUTTON_LOCK_HIRA  = 2 ;// [ひら]ロック
			public const uint CLB_BUTTON_LOCK_KANA  = 3 ;// [カナ]ロック
			public const uint CLB_BUTTON_LOCK_ALPHA = 4 ;// [abc]ロック
			public const uint CLB_BUTTON_LOCK_ALPHAS= 5 ;// [ABC]ロック
			public const uint CLB_BUTTON_HIRA       = 6 ;// [ひら]ボタン
			public const uint CLB_BUTTON_KANA       = 7 ;// [カナ]ボタン
			public const uint CLB_BUTTON_ALPHA      = 8 ;// [abc]ボタン
			public const uint CLB_BUTTON_ALPHAS     = 9 ;// [ABC]ボタン

			// CLBPlayBuzzer/CLBSetBuzzerVolume/CLBGetBuzzerVolume
			// ブザー種別
			public const uint CLB_BUZZER_DEFAULT=      0;// デフォルト取得
		    /// <summary>
		    /// B_CLICK and CLB_BUZZER_DEFAULT are both 0, so a buzzer-type argument of 0 is the
		    /// same value whichever name the caller writes.
		    /// </summary>
		    public const uint B_CLICK          =0 ;// クリック音
		    public const uint B_ALARM          =1 ;// アラーム音
		    public const uint B_WARNING        =2 ;// ワーニング音
		    public const uint B_SCANEND        =3 ;// スキャン終了音
		    public const uint B_CREAD          =4 ;// カードリード音
		    public const uint B_WIREREAD       =5 ;// 有線接続読み取り音
		    public const uint B_USERDEF        =6 ;// ユーザ定義音
		    /// <summary>
		    /// B_ALL is 7, one past the last single sound type, B_USERDEF (6). The single types run
		    /// 0..6.
		    /// </summary>
		    public const uint B_ALL            =7 ;// 全ユーザ定義パラメータ
			/// <summary>
			/// Volume levels run 1..3, and 0 is not a level. 0 is also what the CLBGetBuzzerVolume
			/// wrapper returns when its native call throws.
			/// </summary>
			public const uint CLB_BUZZERVOLUME_MIN =1;// 小音量
			public const uint CLB_BUZZERVOLUME_MID =2;// 中音量
			public const uint CLB_BUZZERVOLUME_MAX =3;// 大音量
			/// <summary>
			/// The frequency range is 64..8192 Hz, that is 2^6 to 2^13. CLBPlayBuzzer passes dwHelz
			/// through without clamping it to this range.
			/// </summary>
			public const uint MIN_BUZZER_FREQ   =  64 ;// 周波数最小値[Hz]
			public const uint MAX_BUZZER_FREQ   =  8192 ;// 周波数最大値[Hz]

			// CLBSetCPUMode/CLBGetCPUMode
			public const uint CLB_CPUMODE_LOW  =  0x55 ;// 低速パフォーマンス
			/// <summary>
			/// The two CPU modes are fixed codes rather than 0 and 1. Compare a value read by
			/// CLBGetCPUMode against these constants instead of testing it for zero or nonzero.
			/// </summary>
			public const uint CLB_CPUMODE_HIGH =  0x110 ;// 高速パフォーマンス

			// CLBPlayVibrator/CLBSetVibratorVolume/CLBGetVibratorVolume
			public const uint INFINITE         =  0xFFFFFFFF ;  // 無限再生/送信

			/// <summary>
			/// CLB_VIRTUALOFF_DISABLE shares the value 0 with this default. Context decides the
			/// meaning, since the values are never mixed within one call.
			/// </summary>
			public const uint CLB_VIBRATOR_DEFAULT  = 0 ;// デフォルト取得
			/// <summary>
			/// The vibration count is capped at 20 here. CLBPlayVibrator does not enforce this
			/// limit before calling the native function.
			/// </summary>
			public const uint MAX_VIBRATOR_MAXCOUNT  = ( 20) ;// 振動回数の最大値
			/// <summary>
			/// The on-time cap of 16000 ms is 16 seconds, and the off-time cap below it, 1000 ms,
			/// is 1 second.
			/// </summary>
			public const uint MAX_VIBRATOR_MAXONTIME =  (16000) ;// 振動ON時間の最大値[msec]
			public const uint MAX_VIBRATOR_MAXOFFTIME  =( 1000) ;// 振動OFF時間の最大値[msec]

			// CLBSetKeyConversionFnMode/CLBSetKeyConversionExceptFnMode
			// CLBGetKeyConversionFnMode/CLBGetKeyConversionExceptFnMode
			public const uint KEY_ID_LEFTTRIGGER   =0 ;// 左側トリガー
			public const uint KEY_ID_RIGHTTRIGGER  =1 ;
			public const uint KEY_ID_MULTI         =2 ;// MULTIキー
			/// <summary>
			/// Key IDs are consecutive 0..27 and all fit in a ushort. This matters because the
			/// turning-over wrappers narrow dwKeyID to ushort before the native call.
			/// </summary>
			public const uint KEY_ID_FUNCTION      =3 ;// ファンクションキー
			public const uint KEY_ID_LEFT          =4 ;// ←キー
			public const uint KEY_ID_RIGHT         =5 ;// →キー
			public const uint KEY_ID_UP            =6 ;// ↑キー
			public const uint KEY_ID_DOWN          =7 ;// ↓キー
			public const uint KEY_ID_F1            =8 ;// F1キー
			public const uint KEY_ID_F2            =9 ;// F2キー
			public const uint KEY_ID_F3            =10;// F3キー
			public const uint KEY_ID_F4            =11;// F4キー
			public const uint KEY_ID_F5            =12;// F5キー
			public const uint KEY_ID_F6            =13;// F6キー
			public const uint KEY_ID_F7            =14;// F7キー
			public const uint KEY_ID_F8            =15;// F8キー
			public const uint KEY_ID_0             =16;// 0キー
			public const uint KEY_ID_1             =17;// 1キー
			public const uint KEY_ID_2             =18;// 2キー
			public const uint KEY_ID_3             =19;// 3キー
			public const uint KEY_ID_4             =20;// 4キー
			public const uint KEY_ID_5             =21;// 5キー
			public const uint KEY_ID_6             =22;// 6キー
			public const uint KEY_ID_7             =23;// 7キー
			public const uint KEY_ID_8             =24;// 8キー
			public const uint KEY_ID_9             =25;// 9キー
			public const uint KEY_ID_CLEAR         =26;// CLEARキー
			public const uint KEY_ID_ENTER         =27;// ENTERキー

			//CLBSetKeyInputDisableEx:ユーザプログラムで無効にするキー
			public const uint KEY_DISABLE_NONE           =        0x00000000 ;// 何も無効にしない
			/// <summary>
			/// Each disable bit is 1 shifted left by the matching KEY_ID. FUNCTION is 1&lt;&lt;3 =
			/// 0x08, F1 is 1&lt;&lt;8 = 0x100, key 0 is 1&lt;&lt;16 = 0x10000, and ENTER is
			/// 1&lt;&lt;27 = 0x08000000.
			/// </summary>
			public const uint KEY_DISABLE_FUNCTION       =        0x00000008 ;// ファンクションキー
			public const uint KEY_DISABLE_LEFT           =        0x00000010 ;// 左
			public const uint KEY_DISABLE_RIGHT          =        0x00000020 ;// 右
			public const uint KEY_DISABLE_UP             =        0x00000040 ;// 上
			public const uint KEY_DISABLE_DOWN           =        0x00000080 ;// 下
			public const uint KEY_DISABLE_F1             =        0x00000100 ;// F1キー
			public const uint KEY_DISABLE_F2             =        0x00000200 ;// F2キー
			public const uint KEY_DISABLE_F3             =        0x00000400 ;// F3キー
			public const uint KEY_DISABLE_F4             =        0x00000800 ;// F4キー
			public const uint KEY_DISABLE_F5             =        0x00001000 ;// F5キー
			public const uint KEY_DISABLE_F6             =        0x00002000 ;// F6キー
			public const uint KEY_DISABLE_F7             =        0x00004000 ;// F7キー
			public const uint KEY_DISABLE_F8             =        0x00008000 ;// F8キー
			public const uint KEY_DISABLE_0              =        0x00010000 ;// 0キー
			public const uint KEY_DISABLE_1              =        0x00020000 ;// 1キー
			public const uint KEY_DISABLE_2              =        0x00040000 ;// 2キー
			public const uint KEY_DISABLE_3              =        0x00080000 ;// 3キー
			public const uint KEY_DISABLE_4              =        0x00100000 ;// 4キー
			public const uint KEY_DISABLE_5              =        0x00200000 ;// 5キー
			public const uint KEY_DISABLE_6              =        0x00400000 ;// 6キー
			public const uint KEY_DISABLE_7              =        0x00800000 ;// 7キー
			public const uint KEY_DISABLE_8              =        0x01000000 ;// 8キー
			public const uint KEY_DISABLE_9              =        0x02000000 ;// 9キー
			public const uint KEY_DISABLE_CLEAR          =        0x04000000 ;// CLEARキー
			public const uint KEY_DISABLE_ENTER          =        0x08000000 ;// ENTERキー
			/// <summary>
			/// ALL ORs the 25 key bits from FUNCTION to ENTER, giving 0x0FFFFFF8. Bits 0x1, 0x2 and
			/// 0x4, which are 1&lt;&lt;0 through 1&lt;&lt;2, the shifts for key IDs 0..2, are not
			/// part of ALL and have no named constant.
			/// </summary>
			public const uint KEY_DISABLE_ALL            =        KEY_DISABLE_FUNCTION |
																  KEY_DISABLE_LEFT | KEY_DISABLE_RIGHT | KEY_DISABLE_UP | KEY_DISABLE_DOWN |
																  KEY_DISABLE_F1 | KEY_DISABLE_F2 | KEY_DISABLE_F3 | KEY_DISABLE_F4 |
																  KEY_DISABLE_F5 | KEY_DISABLE_F6 | KEY_DISABLE_F7 | KEY_DISABLE_F8 |
																  KEY_DISABLE_0 | KEY_DISABLE_1 | KEY_DISABLE_2 | KEY_DISABLE_3 | KEY_DISABLE_4 |
																  KEY_DISABLE_5 | KEY_DISABLE_6 | KEY_DISABLE_7 | KEY_DISABLE_8 | KEY_DISABLE_9 |
																  KEY_DISABLE_CLEAR | KEY_DISABLE_ENTER;// 全て

			//CLBSetKeyRepeat/CLBGetKeyRepeat
			//CLBSetKeyRepeatFalsehood/CLBGetKeyRepeatFalsehood
			//CLBSetKeyConversionTurningOver/CLBGetKeyConversionTurningOver
			public const uint KEY_REPEAT_NUMBEROFENTRY =        16;// 繰り返しキー要素数
			/// <summary>
			/// The falsehood repeat list has 4 entries, against 16 for the normal repeat list. The
			/// wrappers pass no length, so the native side cannot learn an array's size from the
			/// call itself.
			/// </summary>
			public const uint KEY_REPEATFALSEHOOD_NUMBEROFENTRY =4;
			/// <summary>
			/// 20 is the entry count for the pdwCodes arrays of both turning-over calls. As with
			/// the repeat lists, the array length is not sent across.
			/// </summary>
			public const uint KEY_CONVERSION_NUMBEROFENTRY_TURNINGOVERELEMENT =	20;// 返還要素数
			/// <summary>
			/// The conversion modes are ushort to match the wMode parameter of the turning-over
			/// calls, so they pass without a cast.
			/// </summary>
			public const ushort KEY_CONVERSION_MODE_KANA         =1;
			public const ushort KEY_CONVERSION_MODE_CAPITALALPHA =2;
			public const ushort KEY_CONVERSION_MODE_SMALLALPHA   =3;

			// CLBSetVirtualOffMode/CLBGetVirtualOffMode
			public const uint CLB_VIRTUALOFF_ENABLE  = (1); //  有効
			public const uint CLB_VIRTUALOFF_DISABLE = (0); //無効
		}
		/// <summary>
		/// All Api members are static, so callers write ClbSysCs.Api.Name(...) without creating an
		/// instance. The empty ClbSysCs constructor plays no part in these calls.
		/// </summary>
		public class Api{
			// Direct制御関連

			//ポーリング/割り込みごとに一定回数のキーマスクを設定する
			public static bool CLBSetBootableButtons(uint dwBootableButtons){
				// false is both the "native call reported failure" result and the "call threw"
				// result. Callers cannot tell the two apart from the return value alone.
				bool bRt = false;
				try{
					// P/Invoke loads DirectClb.dll on first use. A missing library therefore
					// surfaces on this call as DllNotFoundException, and a missing export as
					// EntryPointNotFoundException, both caught below.
					bRt = dllApi.CLBSetBootableButtons(dwBootableButtons);
				}catch(Exception e3){
					// MessageBox.Show(text, caption) puts the exception message in the title bar,
					// not the body. The box is modal, so this method does not return until the
					// user dismisses it.
					MessageBox.Show("Info CLBSetBootableButtons() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//ポーリング/割り込みごとに一定回数のキーマスクを取得する
			public static bool CLBGetBootableButtons(ref uint pdwBootableButtons){
				bool bRt = false;
				try{
					// Read pdwBootableButtons only after a true return, testing it with & against
					// the CLB_BUTTON_* bits.
					bRt = dllApi.CLBGetBootableButtons(ref pdwBootableButtons);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetBootableButtons() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//ポーリング/割り込みごとにキーマスク時間を設定する
			public static bool CLBSetOffMaskTime(uint dwKey, uint dwCard){
				bool bRt = false;
				try{
					// The key and card mask times are separate arguments. Def's only limit for
					// them is MAX_OFFMASK_TIME (60), which this wrapper does not check.
					bRt = dllApi.CLBSetOffMaskTime(dwKey, dwCard);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetOffMaskTime() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//ポーリング/割り込みごとにキーマスク時間を取得する
			public static bool CLBGetOffMaskTime(ref uint pdwKey, ref uint pdwCard){
				bool bRt = false;
				try{
					// Both ref values are written by the native function. Use them only when the
					// result is true.
					bRt = dllApi.CLBGetOffMaskTime(ref pdwKey, ref pdwCard);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetOffMaskTime() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//投入キータイマ時間を設定する
			public static bool CLBSetPowerOnKeySenseTime(uint dwTime){
				bool bRt = false;
				try{
					// dwTime goes across unchanged. Def gives 16..1750 for this setter, and a
					// value outside that range is not rejected here.
					bRt = dllApi.CLBSetPowerOnKeySenseTime(dwTime);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetPowerOnKeySenseTime() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//投入キータイマ時間を取得する
			public static bool CLBGetPowerOnKeySenseTime(ref uint pdwTime){
				bool bRt = false;
				try{
					// The time comes back through the ref parameter. The bool result reports only
					// whether the read succeeded.
					bRt = dllApi.CLBGetPowerOnKeySenseTime(ref pdwTime);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetPowerOnKeySenseTime() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//遮断キータイマ時間を設定する
			public static bool CLBSetPowerOffKeySenseTime(uint dwTime){
				bool bRt = false;
				try{
					// Def's range for the power-off sense time is 250..1750, higher at the low end
					// than the power-on range.
					bRt = dllApi.CLBSetPowerOffKeySenseTime(dwTime);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetPowerOffKeySenseTime() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//遮断キータイマ時間を取得する
			public static bool CLBGetPowerOffKeySenseTime(ref uint pdwTime){
				bool bRt = false;
				try{
					bRt = dllApi.CLBGetPowerOffKeySenseTime(ref pdwTime);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetPowerOffKeySenseTime() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//電源遮断
			public static void CLBPowerOff(){
				try{
					// The export returns void, so the only failure a caller could see is an
					// exception, and that is consumed here after the message box.
					dllApi.CLBPowerOff();
				}catch(Exception e3){
					MessageBox.Show("Info CLBPowerOff() \n DirectClb.dll Nothing",e3.Message);
				}
			}
			//遮断キーを無効にする
			public static bool CLBDisablePowerOff(){
				bool bRt = false;
				try{
					// This call and CLBEnablePowerOff below form a pair. CLBGetPowerOff reports
					// which of the two is in effect.
					bRt = dllApi.CLBDisablePowerOff();
				}catch(Exception e3){
					MessageBox.Show("Info CLBDisablePowerOff() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//遮断キーを有効にする
			public static bool CLBEnablePowerOff(){
				bool bRt = false;
				try{
					bRt = dllApi.CLBEnablePowerOff();
				}catch(Exception e3){
					MessageBox.Show("Info CLBEnablePowerOff() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//遮断キーの設定を取得する
			public static bool CLBGetPowerOff(){
				bool bRt = false;
				try{
					// Here the bool is the state being read, not a success flag. A thrown call
					// also yields false, which reads the same as the state being off.
					bRt = dllApi.CLBGetPowerOff();
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetPowerOff() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}

			//自動電源オフしない
			public static bool CLBAPODisable(){
				bool bRt = false;
				try{
					// This call and CLBAPOEnable form an on/off pair. CLBAPOGet reads the current
					// setting as a bool.
					bRt = dllApi.CLBAPODisable();
				}catch(Exception e3){
					MessageBox.Show("Info CLBAPODisable() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//自動電源オフする
			public static bool CLBAPOEnable(){
				bool bRt = false;
				try{
					bRt = dllApi.CLBAPOEnable();
				}catch(Exception e3){
					MessageBox.Show("Info CLBAPOEnable() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//自動電源オフの設定を取得する
			public static bool CLBAPOGet(){
				bool bRt = false;
				try{
					// A false result means either the setting is off or the call threw. The two
					// cases look identical here.
					bRt = dllApi.CLBAPOGet();
				}catch(Exception e3){
					MessageBox.Show("Info CLBAPOGet() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}

			//ソフトリセット
			public static void CLBSoftReset(){
				try{
					// The soft reset returns void, so nothing after this call reports whether the
					// reset was started.
					dllApi.CLBSoftReset();
				}catch(Exception e3){
					MessageBox.Show("Info CLBSoftReset() \n DirectClb.dll Nothing",e3.Message);
				}
			}

			//インジケータの状態を設定する
			public static bool CLBSetIndicator(uint dwLedMode, uint dwTime, uint dwOnTime, uint dwOffTime){
				bool bRt = false;
				try{
					// dwLedMode takes one CLB_LED_* value. The three time arguments pass
					// unchanged, and Def's CLB_LED_MAXTIME of 1800000 ms is not checked here.
					bRt = dllApi.CLBSetIndicator(dwLedMode, dwTime, dwOnTime, dwOffTime);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetIndicator() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//インジケータの状態を取得する
			public static uint CLBGetIndicator(){
				uint dwRt = 0;
				try{
					// A thrown call returns 0, which equals CLB_LED_OFF, so a missing library
					// reads as an indicator that is off.
					dwRt = dllApi.CLBGetIndicator();
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetIndicator() \n DirectClb.dll Nothing",e3.Message);
				}
				return(dwRt);
			}
			//充電器接続状態を取得する
			public static int CLBCheckCharger(uint time_out){
				int iRt = 0;
				try{
					// time_out and the int result are passed straight through. 0 is also the value
					// returned when the native call throws.
					iRt = dllApi.CLBCheckCharger(time_out);
				}catch(Exception e3){
					MessageBox.Show("Info CLBCheckCharger() \n DirectClb.dll Nothing",e3.Message);
				}
				return(iRt);
			}
			//WLAN使用しない
			public static bool CLBWLANDisable(){
				bool bRt = false;
				try{
					// This call and CLBWLANEnable form an on/off pair. CLBWLANGet reads the
					// current setting back as a bool.
					bRt = dllApi.CLBWLANDisable();
				}catch(Exception e3){
					MessageBox.Show("Info CLBWLANDisable() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//WLAN使用する
			public static bool CLBWLANEnable(){
				bool bRt = false;
				try{
					bRt = dllApi.CLBWLANEnable();
				}catch(Exception e3){
					MessageBox.Show("Info CLBWLANEnable() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//WLAN使用状況を取得する
			public static bool CLBWLANGet(){
				bool bRt = false;
				try{
					bRt = dllApi.CLBWLANGet();
				}catch(Exception e3){
					MessageBox.Show("Info CLBWLANGet() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//ファンクションボタンの定義変更を有効にする／無効にする
			public static bool CLBSetFnButtons(bool bFnButtons){
				bool bRt = false;
				try{
					// bFnButtons is marshalled as a 4-byte Win32 BOOL, the P/Invoke default for
					// bool parameters.
					bRt = dllApi.CLBSetFnButtons(bFnButtons);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetFnButtons() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//ファンクションボタンが定義変更されているかどうかを取得する
			public static bool CLBGetFnButtons(){
				bool bRt = false;
				try{
					// As with the other state getters, a false result also covers a thrown call.
					bRt = dllApi.CLBGetFnButtons();
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetFnButtons() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//モード変更の対象となるボタンを設定する
			public static bool CLBSetInputChangeButtons(uint dwInputChangeButtons){
				bool bRt = false;
				try{
					// The value should be one of the CLB_BUTTON_NORMAL..CLB_BUTTON_ALPHAS codes
					// (0..9). It is passed unchecked.
					bRt = dllApi.CLBSetInputChangeButtons(dwInputChangeButtons);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetInputChangeButtons() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//モード変更の対象となるボタンを取得する
			public static uint CLBGetInputChangeButtons(){
				uint dwRt = 0;
				try{
					// A thrown call returns 0, the same as CLB_BUTTON_NORMAL, so a failure reads
					// as the standard setting.
					dwRt = dllApi.CLBGetInputChangeButtons();
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetInputChangeButtons() \n DirectClb.dll Nothing",e3.Message);
				}
				return(dwRt);
			}
			//内蔵ブザーを音出しする
			public static bool CLBPlayBuzzer(uint dwType, uint dwHelz, uint dwTime){
				bool bRt = false;
				try{
					// dwType selects a B_* sound. dwHelz, with Def's range 64..8192, and dwTime
					// are passed without clamping.
					bRt = dllApi.CLBPlayBuzzer(dwType, dwHelz, dwTime);
				}catch(Exception e3){
					MessageBox.Show("Info CLBPlayBuzzer() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//内蔵ブザーを停止する
			public static bool CLBStopBuzzer(){
				bool bRt = false;
				try{
					// A stop request takes no arguments, so it applies to whatever the native side
					// is playing.
					bRt = dllApi.CLBStopBuzzer();
				}catch(Exception e3){
					MessageBox.Show("Info CLBStopBuzzer() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//内蔵ブザー音出し音量を設定する
			public static bool CLBSetBuzzerVolume(uint dwType, uint dwBuzzerVolume){
				bool bRt = false;
				try{
					// dwBuzzerVolume should be 1..3, and dwType one of the B_* types. Neither is
					// validated before the call.
					bRt = dllApi.CLBSetBuzzerVolume(dwType, dwBuzzerVolume);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetBuzzerVolume() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//内蔵ブザー音出し音量を取得する
			public static uint CLBGetBuzzerVolume(uint dwType){
				uint dwRt = 0;
				try{
					// 0 is not a volume level, so a 0 result points to a thrown call or a
					// native-side failure, not a volume.
					dwRt = dllApi.CLBGetBuzzerVolume(dwType);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetBuzzerVolume() \n DirectClb.dll Nothing",e3.Message);
				}
				return(dwRt);
			}
			//内蔵ブザーの消音を設定する
			public static bool CLBSetBuzzerMute(uint dwType, bool bMute){
				bool bRt = false;
				try{
					// Mute is set per sound type through dwType. bMute goes across as a 4-byte
					// BOOL.
					bRt = dllApi.CLBSetBuzzerMute(dwType, bMute);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetBuzzerMute() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//内蔵ブザーの消音状態を取得する
			public static bool CLBGetBuzzerMute(uint dwType){
				bool bRt = false;
				try{
					// The returned bool is the mute state for dwType. A thrown call also gives
					// false, which reads as "not muted".
					bRt = dllApi.CLBGetBuzzerMute(dwType);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetBuzzerMute() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//CPUモードを設定する
			public static bool CLBSetCPUMode(uint dwMode){
				bool bRt = false;
				try{
					// dwMode should be CLB_CPUMODE_LOW or CLB_CPUMODE_HIGH. Other values are
					// passed on unchanged.
					bRt = dllApi.CLBSetCPUMode(dwMode);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetCPUMode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//CPUモードを取得する
			public static bool CLBGetCPUMode(ref uint pdwMode){
				bool bRt = false;
				try{
					// The mode is written to pdwMode only by a successful native call. Check the
					// bool first.
					bRt = dllApi.CLBGetCPUMode(ref pdwMode);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetCPUMode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//装置IDを取得する
			public static bool CLBGetDeviceIDCode(char[] pdwDevID){
				bool bRt = false;
				try{
					// The char[] is passed as a buffer with no length argument. The caller must
					// allocate it large enough for whatever the driver writes, one ANSI byte per
					// char.
					bRt = dllApi.CLBGetDeviceIDCode(pdwDevID);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetDeviceIDCode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}

			//ユーザタグのユーザIDを取得する
			public static bool CLBGetUserIDCode(ref ushort pdwUserID){
				// pdwUserID is a 16-bit value. The native function receives a pointer to a 2-byte
				// ushort, not a 4-byte uint.
				bool bRt = false;

				try{
					bRt = dllApi.CLBGetUserIDCode(ref pdwUserID);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetUserIDCode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//バイブレータを開始する
			public static bool CLBPlayVibrator(uint dwType, uint dwCount, uint dwOnTime, uint dwOffTime){
				bool bRt = false;
				try{
					// Def's limits are 20 for dwCount, 16000 ms for dwOnTime and 1000 ms for
					// dwOffTime. This wrapper passes all four arguments unchecked.
					bRt = dllApi.CLBPlayVibrator(dwType, dwCount, dwOnTime, dwOffTime);
				}catch(Exception e3){
					MessageBox.Show("Info CLBPlayVibrator() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//バイブレータを停止する
			public static bool CLBStopVibrator(){
				bool bRt = false;
				try{
					bRt = dllApi.CLBStopVibrator();
				}catch(Exception e3){
					MessageBox.Show("Info CLBStopVibrator() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//バイブレータの消音設定を行う
			public static bool CLBSetVibratorMute(uint dwType, bool bMute){
				bool bRt = false;
				try{
					// Vibrator mute is set per type, mirroring the buzzer mute pair.
					bRt = dllApi.CLBSetVibratorMute(dwType, bMute);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetVibratorMute() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//バイブレータの消音設定を取得する
			public static bool CLBGetVibratorMute(uint dwType){
				bool bRt = false;
				try{
					// A false result means either "not muted" or a thrown call.
					bRt = dllApi.CLBGetVibratorMute(dwType);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetVibratorMute() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//キー変換処理をする／しない（Fnモード以外）
			public static bool CLBSetKeyConversionExceptFnMode(uint dwKeyID, uint dwKeyCode){
				bool bRt = false;
				try{
					// dwKeyID is a KEY_ID_* value (0..27), and dwKeyCode the code to map it to
					// outside Fn mode.
					bRt = dllApi.CLBSetKeyConversionExceptFnMode(dwKeyID, dwKeyCode);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetKeyConversionExceptFnMode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//キー変換処理をする／しない（Fnモード以外）
			public static bool CLBGetKeyConversionExceptFnMode(uint dwKeyID, ref uint pdwKeyCode){
				bool bRt = false;
				try{
					// The mapped code comes back through pdwKeyCode and is only meaningful after a
					// true return.
					bRt = dllApi.CLBGetKeyConversionExceptFnMode(dwKeyID, ref pdwKeyCode);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetKeyConversionExceptFnMode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}

			//キー変換処理をする／しない（Fnモード）
			public static bool CLBSetKeyConversionFnMode(uint dwKeyID, uint dwKeyCode){
				bool bRt = false;
				try{
					// This is the same call shape as the non-Fn variant, but the mapping applies
					// only in Fn mode, so one key can hold two mappings.
					bRt = dllApi.CLBSetKeyConversionFnMode(dwKeyID, dwKeyCode);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetKeyConversionFnMode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//キー変換処理をする／しない（Fnモード）
			public static bool CLBGetKeyConversionFnMode(uint dwKeyID, ref uint pdwKeyCode){
				bool bRt = false;
				try{
					// This reads the Fn-mode mapping for dwKeyID. It is separate from the value
					// CLBGetKeyConversionExceptFnMode returns.
					bRt = dllApi.CLBGetKeyConversionFnMode(dwKeyID, ref pdwKeyCode);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetKeyConversionFnMode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//繰り返しにするキーの設定する
			public static bool CLBSetKeyRepeat(uint[] pdwVirtualKeyCodes){
				bool bRt = false;
				try{
					// A uint[] is blittable, so the marshaller pins it and passes a pointer to its
					// first element. The native side reads the caller's array in place, with no
					// length given.
					bRt = dllApi.CLBSetKeyRepeat(pdwVirtualKeyCodes);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetKeyRepeat() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//繰り返しにするキーの設定を取得する
			public static bool CLBGetKeyRepeat(uint[] pdwVirtualKeyCodes){
				bool bRt = false;
				try{
					// Native writes land directly in the caller's array, because the pinned array
					// is not copied. Def gives 16 as the repeat-key element count for this pair.
					bRt = dllApi.CLBGetKeyRepeat(pdwVirtualKeyCodes);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetKeyRepeat() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//繰り返しにするFALSEKEYのキーの設定する
			public static bool CLBSetKeyRepeatFalsehood(uint[] pdwVirtualKeyCodes){
				bool bRt = false;
				try{
					// This follows the same pinned-array passing as CLBSetKeyRepeat, but Def's
					// element count for the falsehood list is 4.
					bRt = dllApi.CLBSetKeyRepeatFalsehood(pdwVirtualKeyCodes);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetKeyRepeatFalsehood() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//繰り返しにするFALSEKEYのキーの設定を取得する
			public static bool CLBGetKeyRepeatFalsehood(uint[] pdwVirtualKeyCodes){
				bool bRt = false;
				try{
					// Results are written straight into pdwVirtualKeyCodes. Def's element count
					// for this list is 4.
					bRt = dllApi.CLBGetKeyRepeatFalsehood(pdwVirtualKeyCodes);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetKeyRepeatFalsehood() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//キー返還を行うキーの設定と返還先の設定をする
			public static bool CLBSetKeyConversionTurningOver(ushort wMode, uint dwKeyID, uint[] pdwCodes){
				bool bRt = false;
				try{
					// The cast narrows dwKeyID without a range check. In the default unchecked
					// context 0x10005 becomes 5, so an out-of-range ID silently selects another
					// key, while KEY_ID 0..27 pass unchanged.
					bRt = dllApi.CLBSetKeyConversionTurningOver(wMode, (ushort)dwKeyID, pdwCodes);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetKeyConversionTurningOver() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//キー返還を行うキーの設定と返還先の設定を取得する
			public static bool CLBGetKeyConversionTurningOver(ushort wMode, uint dwKeyID, uint[] pdwCodes){
				bool bRt = false;
				try{
					// The same ushort narrowing applies here. pdwCodes receives the codes in
					// place, and Def's element count for it is 20.
					bRt = dllApi.CLBGetKeyConversionTurningOver(wMode, (ushort)dwKeyID, pdwCodes);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetKeyConversionTurningOver() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//リピートの場合、リピート以下の記号を出力する設定を行う
			public static bool CLBSetKeyNotRepeat(bool bNot){
				bool bRt = false;
				try{
					// bNot is sent as a 4-byte BOOL. CLBGetKeyNotRepeat reads the setting back.
					bRt = dllApi.CLBSetKeyNotRepeat(bNot);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetKeyNotRepeat() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//リピートの場合、リピート以下の記号を出力する設定を取得する
			public static bool CLBGetKeyNotRepeat(){
				bool bRt = false;
				try{
					bRt = dllApi.CLBGetKeyNotRepeat();
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetKeyNotRepeat() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//ユーザプログラムで無効にしたいキーの設定
			public static bool CLBSetKeyInputDisableEx(uint dwDisableBits){
				bool bRt = false;
				try{
					// dwDisableBits is an OR of KEY_DISABLE_* bits. For example, KEY_DISABLE_F1 |
					// KEY_DISABLE_ENTER = 0x100 | 0x08000000 = 0x08000100, and KEY_DISABLE_NONE
					// sends 0.
					bRt = dllApi.CLBSetKeyInputDisableEx(dwDisableBits);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetKeyInputDisableEx() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//ユーザプログラムで無効にしたいキーの取得
			public static uint CLBGetKeyInputDisableEx(){
				uint dwRt = 0;
				try{
					// A thrown call returns 0, equal to KEY_DISABLE_NONE, so a failure reads as
					// "no keys disabled".
					dwRt = dllApi.CLBGetKeyInputDisableEx();
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetKeyInputDisableEx() \n DirectClb.dll Nothing",e3.Message);
				}
				return(dwRt);
			}
			//バーチャルオフ 有効 / 無効
			public static bool CLBSetVirtualOffMode(uint dwVirtualOffMode){
				bool bRt = false;
				try{
					// dwVirtualOffMode takes CLB_VIRTUALOFF_ENABLE (1) or CLB_VIRTUALOFF_DISABLE
					// (0) and is not checked.
					bRt = dllApi.CLBSetVirtualOffMode(dwVirtualOffMode);
				}catch(Exception e3){
					MessageBox.Show("Info CLBSetVirtualOffMode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}
			//バーチャルオフ 有効 / 無効
			public static bool CLBGetVirtualOffMode(ref uint pdwVirtualOffMode){
				bool bRt = false;
				try{
					// The mode is written to pdwVirtualOffMode. Compare it with the two
					// CLB_VIRTUALOFF_* values after a true return.
					bRt = dllApi.CLBGetVirtualOffMode(ref pdwVirtualOffMode);
				}catch(Exception e3){
					MessageBox.Show("Info CLBGetVirtualOffMode() \n DirectClb.dll Nothing",e3.Message);
				}
				return(bRt);
			}


			//バックライト消灯
			public static void CLBDisplayOff(){
				try{
					// The backlight calls return void, so a caller sees no result whether or not
					// the change took effect.
					dllApi.CLBDisplayOff();
				}catch(Exception e3){
					MessageBox.Show("Info CLBDisplayOff () \n DirectClb.dll Nothing",e3.Message);
				}
			}
			//バックライト点灯
			public static void CLBDisplayOn(){
				try{
					// This is the counterpart to CLBDisplayOff. It also returns no status.
					dllApi.CLBDisplayOn();
				}catch(Exception e3){
					MessageBox.Show("Info CLBDisplayOn () \n DirectClb.dll Nothing",e3.Message);
				}
			}
		}
		//DLLインポートのクラス
		class dllApi{
			/// <summary>
			/// dllApi has no access modifier, so it is private to ClbSysCs and only Api can reach
			/// it. Each DllImport applies to the extern after it even with a comment in between,
			/// using default settings: ANSI charset, Winapi calling convention, and SetLastError
			/// off.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ポーリング/割り込みごとに一定回数のキーマスクを設定する
			public static extern bool CLBSetBootableButtons(uint dwBootableButtons);

			/// <summary>
			/// ref uint marshals as a pointer to a 4-byte value that the native function fills in.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ポーリング/割り込みごとに一定回数のキーマスクを取得する
			public static extern bool CLBGetBootableButtons(ref uint pdwBootableButtons);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ポーリング/割り込みごとにキーマスク時間を設定する
			public static extern bool CLBSetOffMaskTime( uint dwKey, uint dwCard);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ポーリング/割り込みごとにキーマスク時間を取得する
			public static extern bool CLBGetOffMaskTime( ref uint pdwKey, ref uint pdwCard);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//投入キータイマ時間を設定する
			public static extern bool CLBSetPowerOnKeySenseTime(uint dwTime);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//投入キータイマ時間を取得する
			public static extern bool CLBGetPowerOnKeySenseTime(ref uint pdwTime);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//遮断キータイマ時間を設定する
			public static extern bool CLBSetPowerOffKeySenseTime(uint dwTime);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//遮断キータイマ時間を取得する
			public static extern bool CLBGetPowerOffKeySenseTime(ref uint pdwTime);

			/// <summary>
			/// This extern is declared void, so any native result is discarded at the boundary.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//電源遮断
			public static extern void CLBPowerOff();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//遮断キーを無効にする
			public static extern bool CLBDisablePowerOff();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//遮断キーを有効にする
			public static extern bool CLBEnablePowerOff();

			/// <summary>
			/// bool returns from these externs are marshalled as a 4-byte Win32 BOOL, with any
			/// nonzero value becoming true.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//遮断キーの設定を取得する
			public static extern bool CLBGetPowerOff();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//自動電源オフしない
			public static extern bool CLBAPODisable();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//自動電源オフする
			public static extern bool CLBAPOEnable();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//自動電源オフの設定を取得する
			public static extern bool CLBAPOGet();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ソフトリセット
			public static extern void CLBSoftReset();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//インジケータの状態を設定する
			public static extern bool CLBSetIndicator(uint dwLedMode, uint dwTime, uint dwOnTime, uint dwOffTime);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//インジケータの状態を取得する
			public static extern uint CLBGetIndicator();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//充電器接続状態を取得する
			public static extern int CLBCheckCharger(uint time_out);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//WLAN使用しない
			public static extern bool CLBWLANDisable();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//WLAN使用する
			public static extern bool CLBWLANEnable();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//WLAN使用状況を取得する
			public static extern bool CLBWLANGet();

			/// <summary>
			/// bool parameters marshal as 4-byte BOOL values, 0 for false and 1 for true.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ファンクションボタンの定義変更を有効にする／無効にする
			public static extern bool CLBSetFnButtons(bool bFnButtons);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ファンクションボタンが定義変更されているかどうかを取得する
			public static extern bool CLBGetFnButtons();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//モード変更の対象となるボタンを設定する
			public static extern bool CLBSetInputChangeButtons(uint dwInputChangeButtons);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//モード変更の対象となるボタンを取得する
			public static extern uint CLBGetInputChangeButtons();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//内蔵ブザーを音出しする
			public static extern bool CLBPlayBuzzer( uint dwType, uint dwHelz, uint dwTime);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//内蔵ブザーを停止する
			public static extern bool CLBStopBuzzer();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//内蔵ブザー音出し音量を設定する
			public static extern bool CLBSetBuzzerVolume( uint dwType, uint dwBuzzerVolume);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//内蔵ブザー音出し音量を取得する
			public static extern uint CLBGetBuzzerVolume( uint dwType);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//内蔵ブザーの消音を設定する
			public static extern bool CLBSetBuzzerMute( uint dwType, bool bMute);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//内蔵ブザーの消音状態を取得する
			public static extern bool CLBGetBuzzerMute( uint dwType);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//CPUモードを設定する
			public static extern bool CLBSetCPUMode(uint dwMode);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//CPUモードを取得する
			public static extern bool CLBGetCPUMode( ref uint pdwMode);

			/// <summary>
			/// Under the default ANSI charset a char[] is not blittable, so it is copied. [Out]
			/// makes the marshaller copy the native result back into the caller's array after the
			/// call.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//装置IDを取得する
			public static extern bool CLBGetDeviceIDCode( [Out] char[] pdwDevID);

			/// <summary>
			/// ref ushort marshals as a pointer to a 2-byte value.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ユーザタグのユーザIDを取得する
			public static extern bool CLBGetUserIDCode( ref ushort pdwUserID);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//バイブレータを開始する
			public static extern bool CLBPlayVibrator(uint dwType, uint dwCount, uint dwOnTime, uint dwOffTime);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//バイブレータを停止する
			public static extern bool CLBStopVibrator();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//バイブレータの消音設定を行う
			public static extern bool CLBSetVibratorMute(uint dwType, bool bMute);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//バイブレータの消音設定を取得する
			public static extern bool CLBGetVibratorMute(uint dwType);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//キー変換処理をする／しない（Fnモード以外）
			public static extern bool CLBSetKeyConversionExceptFnMode(uint dwKeyID, uint dwKeyCode);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//キー変換処理をする／しない（Fnモード以外）
			public static extern bool CLBGetKeyConversionExceptFnMode(uint dwKeyID, ref uint pdwKeyCode);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//キー変換処理をする／しない（Fnモード）
			public static extern bool CLBSetKeyConversionFnMode(uint dwKeyID, uint dwKeyCode);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//キー変換処理をする／しない（Fnモード）
			public static extern bool CLBGetKeyConversionFnMode(uint dwKeyID, ref uint pdwKeyCode);

			/// <summary>
			/// No [Out] is needed on these uint[] parameters, because blittable arrays are pinned
			/// rather than copied and native writes reach the caller's array directly.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//繰り返しにするキーの設定する
			public static extern bool CLBSetKeyRepeat(uint[] pdwVirtualKeyCodes);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//繰り返しにするキーの設定を取得する
			public static extern bool CLBGetKeyRepeat(uint[] pdwVirtualKeyCodes);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//繰り返しにするFALSEKEYのキーの設定する
			public static extern bool CLBSetKeyRepeatFalsehood(uint[] pdwVirtualKeyCodes);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//繰り返しにするFALSEKEYのキーの設定を取得する
			public static extern bool CLBGetKeyRepeatFalsehood(uint[] pdwVirtualKeyCodes);

			/// <summary>
			/// The key ID is declared ushort here, which is why the Api wrapper narrows its uint
			/// argument before calling.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//キー返還を行うキーの設定と返還先の設定をする
			public static extern bool CLBSetKeyConversionTurningOver(ushort wMode, ushort wKeyID, uint[] pdwCodes);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//キー返還を行うキーの設定と返還先の設定を取得する
			public static extern bool CLBGetKeyConversionTurningOver(ushort wMode, ushort wKeyID, uint[] pdwCodes);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//リピートの場合、リピート以下の記号を出力する設定を行う
			public static extern bool CLBSetKeyNotRepeat(bool bNot);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//リピートの場合、リピート以下の記号を出力する設定を取得する
			public static extern bool CLBGetKeyNotRepeat();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ユーザプログラムで無効にしたいキーの設定
			public static extern bool CLBSetKeyInputDisableEx(uint dwDisableBits);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//ユーザプログラムで無効にしたいキーの取得
			public static extern uint CLBGetKeyInputDisableEx();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//バーチャルオフ 有効 / 無効
			public static extern bool CLBSetVirtualOffMode(uint dwVirtualOffMode);

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//バーチャルオフ 有効 / 無効
			public static extern bool CLBGetVirtualOffMode(ref uint pdwVirtualOffMode);

			/// <summary>
			/// The display externs take no arguments and return nothing, so there is no failure
			/// value to read back.
			/// </summary>
			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//バックライト消灯
			public static extern void CLBDisplayOff();

			[System.Runtime.InteropServices.DllImport("DirectClb.dll")]
			//バックライト点灯
			public static extern void CLBDisplayOn();
		}//ENDクラス
	}//ENDクラス
}
