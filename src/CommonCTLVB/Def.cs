/*
 * Integer codes shared with the native library: button layouts and display flags for the uType
 * argument of CTLMessageBox, the values it returns, and operation modes for the dwOperateMode
 * argument of CTLFileDialogControl.
 */
namespace CommonCTLVB
{
	public class Def
	{
		public const int  CTL_M_OK = 1;					// Buttons
		public const int  CTL_M_CANCEL = 2;
		public const int  CTL_M_YESNOCANCEL = 3;
		public const int  CTL_M_YESNO = 4;
		public const int  CTL_M_RETRYCANCEL = 5;
		public const int  CTL_M_CANCELTRYCONTINUE = 6;
		public const int  CTL_M_NONE = 7;
		public const int  CTL_M_HELP = 8;
		public const int  CTL_M_NONE_CLOSE = 9;
		public const int  CTL_M_HELP_CLOSE = 10;
		public const int  CTL_M_YESNOCANCEL2 = 11;
		public const int  CTL_M_YESNOCANCEL3 = 12;
		public const int  CTL_M_YESNO2 = 13;
		public const int  CTL_M_RETRYCANCEL2 = 14;
		public const int  CTL_M_CANCELTRYCONTINUE2 = 15;
		public const int  CTL_M_CANCELTRYCONTINUE3 = 16;

		/// <summary>
		/// 256 and 512 are bits above the button codes 1 to 16, so either can be OR-ed with a
		/// button code in one uType value without overlap.
		/// </summary>
		public const int  CTL_M_TOPMOST = 256;
		public const int  CTL_M_SETFOREGROUND = 512;

		/// <summary>
		/// Return codes start at 100, which keeps them apart from the button codes passed in.
		/// </summary>
		public const int  CTL_I_OK = 100;					// Return Code
		public const int  CTL_I_CANCEL = 101;
		public const int  CTL_I_YES = 102;
		public const int  CTL_I_NO = 103;
		public const int  CTL_I_CONTINUE = 104;
		public const int  CTL_I_RETRY = 105;
		public const int  CTL_I_TRYAGAIN = 106;
		public const int  CTL_I_LEFT = 107;
		public const int  CTL_I_RIGHT = 108;

		/// <summary>
		/// The single modes are distinct powers of two, and the favorites values below are unions
		/// of them, for example 54 = 2|4|16|32, 21 = 1|4|16 and 52 = 4|16|32.
		/// </summary>
		public const int  CTL_FD_FILEOPEN = (1);			// Operation Mode
		public const int  CTL_FD_FILESAVE = (2);
		public const int  CTL_FD_FOLDERSELECT = (4);
		public const int  CTL_FD_IEFAVORITE = (16);
		public const int  CTL_FD_IEROOTDISP = (32);
		public const int  CTL_FD_IEFAVORITESADD = (54);		// FavoriteAdd
		public const int  CTL_FD_IEFAVORITESSEL = (21);	// FavoriteSelect
		public const int  CTL_FD_IEFAVORITESTO = (52);		// FavoriteTo
		public const int  CTL_FD_CHFOLDERROOT = (128);
	}
}
