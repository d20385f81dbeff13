/*
 * Wraps the functions exported by the native CommonCTL.dll (message box, file or folder dialog,
 * wait cursor) in static C# methods. Def holds the integer codes that callers pass as uType or
 * dwOperateMode, or compare against the message box result. Each public Api method forwards its
 * arguments unchanged to the matching private dllApi import inside try/catch. On any exception it
 * shows the exception text in a Windows Forms message box and returns the default value (0 or
 * false) instead of throwing. No state is kept between calls.
 */
using System;
using System.Runtime.InteropServices;

namespace CalibCs
{
	/// \~japanese
	/// <summary>
	/// ã³ã¢ã³ã³ã¼ãã­ã¼ã«ã¯ã©ã¹
	/// </summary>
	/// \~english
	/// <summary>
	/// Common control class
	/// </summary>
	public class CommonCTLCS : System.Object
	{
		/// \~japanese
		/// <summary>
		/// ãã«ããã¿æå®å®ç¾©
		/// </summary>
		/// \~english
		/// <summary>
		/// Button specified definition
		/// </summary>
		#region  *** CommonCTL Definition Class (CommonCTLCS.Def) ***
		//*************************************************************************************
		//CommonCTL Definition class
		public class Def
		{
			#region  *** Define constant (MessageBox parameters) ***
			//*************************************************************************************
			//Define constant (MessageBox parameters)
			public const int CTL_M_OK					=0x00000001;
			public const int CTL_M_CANCEL				=0x00000002;
			public const int CTL_M_YESNOCANCEL			=0x00000003;
			public const int CTL_M_YESNO				=0x00000004;
			public const int CTL_M_RETRYCANCEL			=0x00000005;
			public const int CTL_M_CANCELTRYCONTINUE	=0x00000006;
			public const int CTL_M_NONE					=0x00000007;			
			public const int CTL_M_HELP					=0x00000008;
			public const int CTL_M_NONE_CLOSE			=0x00000009;
			public const int CTL_M_HELP_CLOSE			=0x0000000a;
			public const int CTL_M_YESNOCANCEL2			=0x0000000b;
			public const int CTL_M_YESNOCANCEL3			=0x0000000c;
			public const int CTL_M_YESNO2				=0x0000000d;
			public const int CTL_M_RETRYCANCEL2			=0x0000000e;
			public const int CTL_M_CANCELTRYCONTINUE2	=0x0000000f;
			public const int CTL_M_CANCELTRYCONTINUE3	=0x00000010;

			/// <summary>
			/// These flags sit above the 0x01–0x10 button-set range, so OR-ing one onto a button
			/// code keeps both parts distinct, e.g. CTL_M_YESNO | CTL_M_TOPMOST = 0x004 | 0x100 =
			/// 0x104.
			/// </summary>
			public const int CTL_M_TOPMOST				=0x00000100;
			public const int CTL_M_SETFOREGROUND		=0x00000200;

			/// <summary>
			/// Result codes run from 100 to 108, and none is 0, so a caller can tell any of them
			/// from the 0 that CTLMessageBox returns after a caught exception.
			/// </summary>
			public const int CTL_I_OK					=0x00000064;
			public const int CTL_I_CANCEL				=0x00000065;
			public const int CTL_I_YES					=0x00000066;
			public const int CTL_I_NO					=0x00000067;
			public const int CTL_I_CONTINUE				=0x00000068;
			public const int CTL_I_RETRY				=0x00000069;
			public const int CTL_I_TRYAGAIN				=0x0000006a;
			public const int CTL_I_LEFT					=0x0000006b;
			public const int CTL_I_RIGHT				=0x0000006c;
			#endregion

			#region  *** Define constant (FileDialog parameters) ***
			//*************************************************************************************
			//Define constant (FileDialog parameters)
			public const int CTL_FD_FILEOPEN			=0x00000001;
			public const int CTL_FD_FILESAVE			=0x00000002;
			public const int CTL_FD_FOLDERSELECT		=0x00000004;
			public const int CTL_FD_IEFAVORITE			=0x00000010;
			public const int CTL_FD_IEROOTDISP			=0x00000020;
			/// <summary>
			/// This is a combination of the single bits above: 0x36 = 0x20 | 0x10 | 0x04 | 0x02.
			/// </summary>
			public const int CTL_FD_IEFAVORITESADD		=0x00000036;
			/// <summary>
			/// 0x15 = 0x10 | 0x04 | 0x01.
			/// </summary>
			public const int CTL_FD_IEFAVORITESSEL		=0x00000015;
			/// <summary>
			/// 0x34 = 0x20 | 0x10 | 0x04.
			/// </summary>
			public const int CTL_FD_IEFAVORITESTO		=0x00000034;
			public const int CTL_FD_CHFOLDERROOT		=0x00000080;

			#endregion
		}
		#endregion

		/// \~japanese
		/// <summary>
		/// ãã«ããã¿æå®å¶å¾¡éæ°
		/// </summary>
		/// \~english
		/// <summary>
		/// Button specified control API
		/// </summary>
		#region  *** CommonCTL Management API Class (CommonCTLCS.Api) ***
		//*************************************************************************************
		//CommonCTL Management API class
		public class Api
		{
			#region  *** Information : MessageBox Information method ***
			//*************************************************************************************
			public static int CTLMessageBox(int hWnd,string lpText,string lpCaption,int uType)
			{
				//Information : MessageBox Information method
				int iRes= 0;

				// A missing DLL or entry point raises an exception only when this call runs, so it
				// is caught here rather than at load time.
				try{
					//OK
					iRes = dllApi.CTLMessageBox(hWnd,lpText,lpCaption,uType);
				}
				catch(Exception Ex){
					//NG
					System.Windows.Forms.MessageBox.Show(Ex.ToString(), "Info CTLMessageBox(int)");
				}
				// This is the native result, or 0 if the call threw.
				return	iRes;
			}

			/// <summary>
			/// This overload takes the handle as IntPtr, which matches pointer size in a 64-bit
			/// process, while the int overload passes only 32 bits; IntPtr.Zero can be given for no
			/// owner window.
			/// </summary>
			public static int CTLMessageBox(System.IntPtr NullPtr,string lpText,string lpCaption,int uType)
			{
				//Information : MessageBox Information method
				int iRes= 0;

				try{
					//OK
					iRes = dllApi.CTLMessageBox(NullPtr,lpText,lpCaption,uType);
				}
				catch(Exception Ex){
					//NG
					System.Windows.Forms.MessageBox.Show(Ex.ToString(), "Info CTLMessageBox(Null)");
				}
				return	iRes;
			}
			#endregion

			#region  *** Information : FileDialogControl Information method ***
			//*************************************************************************************
			public static bool CTLFileDialogControl(IntPtr NullPtr1, IntPtr NullPtr2, string pDefaultFolder, 
											int dwOperateMode, ref string pReturnFilePath, string pMaskExtension)
			{
				//Information : FileDialogControl Information method
				bool bRes = false;

				// If the call throws, bRes stays false, so false covers both a false native result
				// and a caught exception.
				try{
					//OK
					bRes = dllApi.CTLFileDialogControl(NullPtr1, NullPtr2, pDefaultFolder, dwOperateMode, ref pReturnFilePath, pMaskExtension);
				}
				catch(Exception Ex){
					//NG
					System.Windows.Forms.MessageBox.Show(Ex.ToString(), "Info CTLFileDialogControl(string)");
				}
				return	bRes;
			}

			/// <summary>
			/// This overload passes the mask as IntPtr, so IntPtr.Zero can stand in where the other
			/// overload takes an extension string.
			/// </summary>
			public static bool CTLFileDialogControl(IntPtr NullPtr1, IntPtr NullPtr2, string pDefaultFolder, 
											int dwOperateMode, ref string pReturnFilePath, IntPtr NullPtr3)
			{
				//Information : FileDialogControl Information method
				bool bRes = false;

				try{
					//OK
					bRes = dllApi.CTLFileDialogControl(NullPtr1, NullPtr2, pDefaultFolder, dwOperateMode, ref pReturnFilePath, NullPtr3);
				}
				catch(Exception Ex){
					//NG
					System.Windows.Forms.MessageBox.Show(Ex.ToString(), "Info CTLFileDialogControl(NULL)");
				}
				return	bRes;
			}
			#endregion

			#region  *** Control : WaitCursor control method ***
			//*************************************************************************************
			public static void CTLDispWaitCursor()
			{
				//Control : WaitCursor control method

				try{
					//OK
					dllApi.CTLDispWaitCursor();
				}
				catch(Exception Ex){
					//NG
					System.Windows.Forms.MessageBox.Show(Ex.ToString(), "Info CTLDispWaitCursor()");
				}
			}

			/// <summary>
			/// No count or flag is kept here, so pairing this call with CTLDispWaitCursor is left
			/// to the caller.
			/// </summary>
			public static void CTLUndispWaitCursor()
			{
				//Control : WaitCursor control method

				try{
					//OK
					dllApi.CTLUndispWaitCursor();
				}
				catch(Exception Ex){
					//NG
					System.Windows.Forms.MessageBox.Show(Ex.ToString(), "Info CTLUndispWaitCursor()");
				}
			}
			#endregion


			#region  *** Declare dll API ***
			//*************************************************************************************
			private class dllApi
			{
				//DLL Import define
				[DllImport("CommonCTL.dll")]public static extern int	CTLMessageBox(int hWnd, string lpText, string lpCaption, int uType);
				/// <summary>
				/// No CharSet is given, so strings go to the native side as ANSI by default, and
				/// the default platform calling convention applies.
				/// </summary>
				[DllImport("CommonCTL.dll")]public static extern int	CTLMessageBox(IntPtr NullPtr, string lpText, string lpCaption, int uType);
				/// <summary>
				/// pReturnFilePath is marshalled as a by-ref buffer, so the native side writes the
				/// chosen path into it, up to its current length, and the caller gets it back.
				/// </summary>
				[DllImport("CommonCTL.dll")]public static extern bool	CTLFileDialogControl(IntPtr NullPtr1, IntPtr NullPtr2, string pDefaultFolder, int dwOperateMode, 
														[MarshalAs(UnmanagedType.VBByRefStr)] ref string pReturnFilePath, string pMaskExtension);
				/// <summary>
				/// The bool result is marshalled by default as a 4-byte Win32 BOOL, where any
				/// nonzero value becomes true.
				/// </summary>
				[DllImport("CommonCTL.dll")]public static extern bool	CTLFileDialogControl(IntPtr NullPtr1, IntPtr NullPtr2, string pDefaultFolder, int dwOperateMode, 
														[MarshalAs(UnmanagedType.VBByRefStr)] ref string pReturnFilePath, IntPtr NullPtr3);
				/// <summary>
				/// The wait cursor imports take no arguments and return nothing, so the wrappers
				/// can report only an exception, not a native failure.
				/// </summary>
				[DllImport("CommonCTL.dll")]public static extern void	CTLDispWaitCursor();
				[DllImport("CommonCTL.dll")]public static extern void	CTLUndispWaitCursor();
			}
			#endregion

		}
		#endregion

	}
}
