/*
 * Wraps the entry points of the native CommonCTL.dll for managed callers: a message box, a file or
 * folder dialog, and a wait cursor that is shown and taken down by a pair of calls. Each public
 * static method passes its arguments straight to a matching extern in the private nested class.
 * String parameters go by ref with VBByRefStr marshaling, so native code gets a buffer it may
 * write to. Overloads differ only in how the window handle or the last dialog argument is typed.
 */
using System;
using System.Runtime.InteropServices;

namespace CommonCTLVB
{
	public class Api
	{
		/// <summary>
		/// Holds no state; every member is static, so no instance is needed to call them.
		/// </summary>
		public Api(){}

		public static int CTLMessageBox(IntPtr NullPtr, string lpText, string lpCaption, int uType)
		{
			return dllApi.CTLMessageBox(NullPtr, ref lpText, ref lpCaption, uType);
		}

		/// <summary>
		/// Overload for callers holding the window handle as an int rather than an IntPtr.
		/// </summary>
		public static int CTLMessageBox(int hWnd, string lpText, string lpCaption, int uType)	// for C++
		{
			return dllApi.CTLMessageBox(hWnd, ref lpText, ref lpCaption, uType);
		}

		/// <summary>
		/// Returns the native bool, and the chosen path comes back through pReturnFilePath. Native
		/// changes to pDefaultFolder and pMaskExtension land only in this method's own parameters
		/// and never reach the caller.
		/// </summary>
		public static bool CTLFileDialogControl(IntPtr NullPtr1, IntPtr NullPtr2, string pDefaultFolder, int dwOperateMode, ref string pReturnFilePath, string pMaskExtension)
		{
			return dllApi.CTLFileDialogControl(NullPtr1, NullPtr2, ref pDefaultFolder, dwOperateMode, ref pReturnFilePath, ref pMaskExtension);
		}

		/// <summary>
		/// Takes a pointer in place of the extension mask string, so no mask text has to be built.
		/// </summary>
		public static bool CTLFileDialogControl(IntPtr NullPtr1, IntPtr NullPtr2, string pDefaultFolder, int dwOperateMode, ref string pReturnFilePath, IntPtr NullPtr3)	// for IE or Shell
		{
			return dllApi.CTLFileDialogControl(NullPtr1, NullPtr2, ref pDefaultFolder, dwOperateMode, ref pReturnFilePath, NullPtr3);
		}

		/// <summary>
		/// Call CTLUndispWaitCursor afterwards to take the cursor down again.
		/// </summary>
		public static void CTLDispWaitCursor()
		{
			dllApi.CTLDispWaitCursor();
		}

		public static void CTLUndispWaitCursor()
		{
			dllApi.CTLUndispWaitCursor();
		}

		/// <summary>
		/// ExactSpelling stops the runtime from also trying A- or W-suffixed export names.
		/// CharSet.Ansi with VBByRefStr turns each string into an ANSI buffer the native side may
		/// modify.
		/// </summary>
		private class dllApi
		{
			[DllImport("CommonCTL.dll", ExactSpelling=true, CharSet=CharSet.Ansi, SetLastError=true)]
			public static extern int CTLMessageBox(IntPtr NullPtr, [MarshalAs (UnmanagedType.VBByRefStr)] ref string lpText, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpCaption, int uType);			// for VisualBasic.Net
			[DllImport("CommonCTL.dll", ExactSpelling=true, CharSet=CharSet.Ansi, SetLastError=true)]
			public static extern int CTLMessageBox(int hWnd, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpText, [MarshalAs(UnmanagedType.VBByRefStr)] ref string lpCaption, int uType);				// for VisualBasic.Net,C++
			[DllImport("CommonCTL.dll", ExactSpelling=true, CharSet=CharSet.Ansi, SetLastError=true)]
			public static extern void CTLDispWaitCursor();
			[DllImport("CommonCTL.dll", ExactSpelling=true, CharSet=CharSet.Ansi, SetLastError=true)]
			public static extern void CTLUndispWaitCursor();
			[DllImport("CommonCTL.dll", ExactSpelling=true, CharSet=CharSet.Ansi, SetLastError=true)]
			public static extern bool CTLFileDialogControl(IntPtr NullPtr1, IntPtr NullPtr2, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pDefaultFolder, int dwOperateMode, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pReturnFilePath, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pMaskExtension);		// for VisualBasic.Net
			[DllImport("CommonCTL.dll", ExactSpelling=true, CharSet=CharSet.Ansi, SetLastError=true)]
			public static extern bool CTLFileDialogControl(IntPtr NullPtr1, IntPtr NullPtr2, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pDefaultFolder, int dwOperateMode, [MarshalAs(UnmanagedType.VBByRefStr)] ref string pReturnFilePath, IntPtr NullPtr3);				// for VisualBasic.Net,C++
		}
	}
}
