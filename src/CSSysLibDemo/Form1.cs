/*
 * Shows a small window whose PowerOff button calls Api.CLBPowerOff and whose Exit button closes
 * the form, ending the message loop started in Main. Focus is put on the PowerOff button when the
 * form loads, when it gets focus and after each power-off call, and pressing Delete on either
 * button also closes the form.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

using static CalibCs.ClbSysCs;

namespace CSSysLibDemo
{
	/// <summary>
	/// Form1 の概要の説明です。
	/// </summary>
	public class Form1 : System.Windows.Forms.Form
	{
		private System.Windows.Forms.Button btn_PowerOff;
		private System.Windows.Forms.Button btn_Exit;

		public Form1()
		{
			//
			// Windows フォーム デザイナ サポートに必要です。
			//
			InitializeComponent();
		}

		/// <summary>
		/// 使用されているすべてのリソースをクリーンアップします。
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			base.Dispose( disposing );
		}

		#region Windows フォーム デザイナで生成されたコード
		/// <summary>
		/// デザイナ サポートに必要なメソッドです。このメソッドの内容を
		/// コード エディタで変更しないでください。
		/// </summary>
		private void InitializeComponent()
		{
			this.btn_PowerOff = new System.Windows.Forms.Button();
			this.btn_Exit = new System.Windows.Forms.Button();
			// 
			// btn_PowerOff
			// 
			this.btn_PowerOff.Font = new System.Drawing.Font("MS UI Gothic", 8.25F, System.Drawing.FontStyle.Regular);
			this.btn_PowerOff.Location = new System.Drawing.Point(8, 8);
			this.btn_PowerOff.Size = new System.Drawing.Size(112, 16);
			this.btn_PowerOff.Text = "PowerOff";
			this.btn_PowerOff.Click += new System.EventHandler(this.btn_PowerOff_Click);
			this.btn_PowerOff.KeyDown += new System.Windows.Forms.KeyEventHandler(this.btn_PowerOff_KeyDown);
			// 
			// btn_Exit
			// 
			this.btn_Exit.Location = new System.Drawing.Point(8, 88);
			this.btn_Exit.Size = new System.Drawing.Size(112, 16);
			this.btn_Exit.Text = "Exit";
			this.btn_Exit.Click += new System.EventHandler(this.btn_Exit_Click);
			this.btn_Exit.KeyDown += new System.Windows.Forms.KeyEventHandler(this.btn_Exit_KeyDown);
			// 
			// Form1
			// 
			this.ClientSize = new System.Drawing.Size(126, 114);
			this.ControlBox = false;
			this.Controls.Add(this.btn_Exit);
			this.Controls.Add(this.btn_PowerOff);
			this.MaximizeBox = false;
			this.Text = "C#SysLib";
			this.Load += new System.EventHandler(this.Form1_Load);
			this.GotFocus += new System.EventHandler(this.Form1_GotFocus);
		}
		#endregion

		/// <summary>
		/// アプリケーションのメイン エントリ ポイントです。
		/// </summary>
		static void Main() 
		{
			System.Windows.Forms.Application.Run(new CSSysLibDemo.Form1());
		}

		private void Form1_Load(object sender, System.EventArgs e)
		{
			btn_PowerOff.Focus();
		}

		private void Form1_GotFocus(object sender, System.EventArgs e)
		{
			btn_PowerOff.Focus();
		}

		private void btn_PowerOff_Click(object sender, System.EventArgs e)
		{
			Api.CLBPowerOff();
			btn_PowerOff.Focus();
		}

		private void btn_PowerOff_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			// ControlBox is turned off, so the form has no title-bar close box, and this Delete
			// check gives a way to close it from the keyboard.
			if(e.KeyCode == Keys.Delete) {
				this.DialogResult = DialogResult.OK;
				this.Close();
			}
		}


		private void btn_Exit_Click(object sender, System.EventArgs e)
		{
			// Closing the form passed to Application.Run ends that call in Main, which ends the
			// program.
			this.DialogResult = DialogResult.OK;
			this.Close();
		}

		private void btn_Exit_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
		{
			if(e.KeyCode == Keys.Delete) {
				this.DialogResult = DialogResult.OK;
				this.Close();
			}
		}
	}
}
