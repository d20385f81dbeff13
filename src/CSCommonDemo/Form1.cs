/*
 * A small Windows Forms demo window with two buttons: one shows a Yes/No/Cancel message box
 * through the statically imported CTLMessageBox API, and the other closes the form. Focus is kept
 * on the YesNoCancel button when the form loads and whenever the form gains focus. Pressing Delete
 * on the form or on either button sets DialogResult to OK and closes it.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using static CalibCs.CommonCTLCS;         // CommonCTLCS.dllを使用する宣言

namespace CSCommonDemo
{
	/// <summary>
	/// Form1 の概要の説明です。
	/// </summary>
	public class Form1 : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button btn_YNCancel;
		private System.Windows.Forms.Button btn_Exit;

		public Form1()
		{
			//
			// Windows フォーム デザイナ サポートに必要です。
			//
			InitializeComponent();
		}

		/// <summary>
		/// 使用されているリソースに後処理を実行します。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}

		#region Windows フォーム デザイナで生成されたコード
		/// <summary>
		/// デザイナ サポートに必要なメソッドです。コードエディタで変更したりしないでください。
		/// </summary>
		private void InitializeComponent()
		{
			this.btn_YNCancel = new System.Windows.Forms.Button();
			this.btn_Exit = new System.Windows.Forms.Button();
			// 
			// btn_YNCancel
			// 
			this.btn_YNCancel.Location = new System.Drawing.Point(8, 8);
			this.btn_YNCancel.Size = new System.Drawing.Size(104, 16);
			this.btn_YNCancel.Text = "YesNoCancel";
			this.btn_YNCancel.Click += new System.EventHandler(this.btn_YNCancel_Click);
			this.btn_YNCancel.KeyDown += new KeyEventHandler(this.btn_YNCancel_KeyDown);
			//
			// btn_Exit
			//
			this.btn_Exit.Location = new System.Drawing.Point(8, 88);
			this.btn_Exit.Size = new System.Drawing.Size(104, 16);
			this.btn_Exit.Text = "Exit";
			this.btn_Exit.Click += new System.EventHandler(this.btn_Exit_Click);
			this.btn_Exit.KeyDown += new KeyEventHandler(this.btn_Exit_KeyDown);
			//
			// Form1
			//
			this.ClientSize = new System.Drawing.Size(126, 114);
			this.ControlBox = false;
			this.Controls.Add(this.btn_Exit);
			this.Controls.Add(this.btn_YNCancel);
			this.Font = new Font("MS UI Gothic",8.25f,FontStyle.Regular);
			this.MaximizeBox = false;
			this.MinimizeBox = false;
			this.Text = "C#Common";
			this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.Form1_KeyDown);
			this.GotFocus += new EventHandler(this.Form1_GotFocus);
			this.Load += new System.EventHandler(this.Form1_Load);
		}
		#endregion

		/// <summary>
		/// アプリケーションのメイン エントリ ポイントです。
		/// </summary>
		static void Main() 
		{
			// Runs the message loop and returns once the form closes.
			Application.Run(new Form1());
		}

		/// <summary>
		/// YesNoCancelボタンが押された時の処理
		/// </summary>
		private void btn_YNCancel_Click(object sender, System.EventArgs e)
		{
			// Passes a zero window handle as the owner, and the returned choice is ignored.
			Api.CTLMessageBox(System.IntPtr.Zero, "YesNoCancel BOX", "DT-X5 Demo", Def.CTL_M_YESNOCANCEL);
			// Puts focus back on this button after the box closes, so its KeyDown handler receives
			// the next keys.
			btn_YNCancel.Focus();
		}
		private void btn_YNCancel_KeyDown(object sender, KeyEventArgs e)
		{
			if(e.KeyCode == Keys.Delete)
			{
				// Sets OK before Close, so a caller showing the form with ShowDialog sees OK.
				this.DialogResult = DialogResult.OK;
				Close();
			}
		}

		/// <summary>
		/// フォームロード時、フォーカス取得時、フォーカスをボタンにセット
		/// </summary>
		private void Form1_Load(object sender, System.EventArgs e)
		{
			btn_YNCancel.Focus();
		}
		private void Form1_GotFocus(object sender, EventArgs e)
		{
			btn_YNCancel.Focus();
		}

		/// <summary>
		/// Deleteキー押下でフォームを閉じる
		/// </summary>
		#region Form1_KeyDown
		private void Form1_KeyDown(object sender, KeyEventArgs e)
		{
			if(e.KeyCode == Keys.Delete)
			{
				this.DialogResult = DialogResult.OK ;
				Close();
			}
		}
		#endregion

		#region btn_Exit_Click
		private void btn_Exit_Click(object sender, System.EventArgs e)
		{
			this.DialogResult = DialogResult.OK ;
			Close();
		}
		#endregion
		#region btn_Exit_KeyDown
		private void btn_Exit_KeyDown(object sender, KeyEventArgs e)
		{
			if(e.KeyCode == Keys.Delete)
			{
				this.DialogResult = DialogResult.OK ;
				Close();
			}
		}
		#endregion
	}
}
