/*
 * A Windows Forms panel reads and writes numbered registers through Quicker.UserShare. Once the
 * form loads, a 250 ms timer reads the long at 1, the float at 3 and the long at 5 and shows them
 * in read-only text boxes. The two buttons parse the user's text and, only if parsing succeeds,
 * write it to register 1 or 3. The next tick then displays the value as read back.
 */
using System;
using System.Drawing;
using System.ComponentModel;
using System.Windows.Forms;


using Quicker; // to call WinPAC-8xx7 .NET API library

namespace wp_CSharp03
{
	/// <summary>
	/// Description of Form1.
	/// </summary>
	public class Form1 : System.Windows.Forms.Form
	{
		private System.ComponentModel.IContainer components=null;
		
		public Form1()
		{
			//
			// The InitializeComponent() call is required for Windows Forms designer support.
			//
			InitializeComponent();
		}
		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose(bool disposing)
		{
			if (disposing)
			{
				if (components != null)
				{
					components.Dispose();
				}
			}
			base.Dispose(disposing);
		}
		#region Windows Forms Controls -  Declarations
		private System.Windows.Forms.Timer timer1;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		internal System.Windows.Forms.Label Label3;
		internal System.Windows.Forms.TextBox new_float_val;
		internal System.Windows.Forms.Button Button_float;
		internal System.Windows.Forms.TextBox float_val;
		internal System.Windows.Forms.Label Label4;
		internal System.Windows.Forms.TextBox new_long_val;
		internal System.Windows.Forms.Button Button_long;
		internal System.Windows.Forms.TextBox long_val;
		internal System.Windows.Forms.Label Label5;
		internal System.Windows.Forms.TextBox timer_val;
		#endregion
		#region Windows Forms Code 
		/// <summary>
		/// This method is required for Windows Forms designer support.
		/// Do not change the method contents inside the source code editor. The Forms designer might
		///  not be able to load this method if it was changed manually.
		/// </summary>
		private void InitializeComponent()
		{
			this.timer1 = new System.Windows.Forms.Timer();
			this.label1 = new System.Windows.Forms.Label();
			this.new_float_val = new System.Windows.Forms.TextBox();
			this.Button_float = new System.Windows.Forms.Button();
			this.float_val = new System.Windows.Forms.TextBox();
			this.Label4 = new System.Windows.Forms.Label();
			this.new_long_val = new System.Windows.Forms.TextBox();
			this.Button_long = new System.Windows.Forms.Button();
			this.long_val = new System.Windows.Forms.TextBox();
			this.Label3 = new System.Windows.Forms.Label();
			this.Label5 = new System.Windows.Forms.Label();
			this.timer_val = new System.Windows.Forms.TextBox();
			this.label2 = new System.Windows.Forms.Label();
			this.SuspendLayout();
			// 
			// timer1
			// 
			this.timer1.Tick += new System.EventHandler(this.timer1_Tick);
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(10, 16);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(618, 74);
			this.label1.Text = "Please download ISaGRAF project \"wp_vb03\" to the WinPAC-8xx7. Then copy this C# e" +
			"xecution program - \"wp_CSharp03.exe\" to the WinPAC-8xx7 \'s \"\\System_Disk\\ISaGRAF" +
			"\\\" directory to run it";
			// 
			// new_float_val
			// 
			this.new_float_val.BackColor = System.Drawing.Color.LightYellow;
			this.new_float_val.Location = new System.Drawing.Point(415, 257);
			this.new_float_val.Name = "new_float_val";
			this.new_float_val.Size = new System.Drawing.Size(120, 27);
			this.new_float_val.TabIndex = 24;
			this.new_float_val.Text = "0";
			// 
			// Button_float
			// 
			this.Button_float.Location = new System.Drawing.Point(103, 257);
			this.Button_float.Name = "Button_float";
			this.Button_float.Size = new System.Drawing.Size(288, 24);
			this.Button_float.TabIndex = 25;
			this.Button_float.Text = "Reset float val to a new value";
			this.Button_float.Click += new System.EventHandler(this.Button_float_Click);
			// 
			// float_val
			// 
			this.float_val.BackColor = System.Drawing.Color.LightYellow;
			this.float_val.Location = new System.Drawing.Point(415, 214);
			this.float_val.Name = "float_val";
			this.float_val.ReadOnly = true;
			this.float_val.Size = new System.Drawing.Size(120, 27);
			this.float_val.TabIndex = 26;
			this.float_val.Text = "0";
			// 
			// Label4
			// 
			this.Label4.Location = new System.Drawing.Point(103, 214);
			this.Label4.Name = "Label4";
			this.Label4.Size = new System.Drawing.Size(264, 24);
			this.Label4.Text = "Float val at Modbu No. = 3";
			// 
			// new_long_val
			// 
			this.new_long_val.BackColor = System.Drawing.Color.LightYellow;
			this.new_long_val.Location = new System.Drawing.Point(415, 171);
			this.new_long_val.Name = "new_long_val";
			this.new_long_val.Size = new System.Drawing.Size(120, 27);
			this.new_long_val.TabIndex = 28;
			this.new_long_val.Text = "0";
			// 
			// Button_long
			// 
			this.Button_long.Location = new System.Drawing.Point(103, 171);
			this.Button_long.Name = "Button_long";
			this.Button_long.Size = new System.Drawing.Size(288, 24);
			this.Button_long.TabIndex = 29;
			this.Button_long.Text = "Reset long val to a new value";
			this.Button_long.Click += new System.EventHandler(this.Button_long_Click);
			// 
			// long_val
			// 
			this.long_val.BackColor = System.Drawing.Color.LightYellow;
			this.long_val.Location = new System.Drawing.Point(415, 128);
			this.long_val.Name = "long_val";
			this.long_val.ReadOnly = true;
			this.long_val.Size = new System.Drawing.Size(120, 27);
			this.long_val.TabIndex = 30;
			this.long_val.Text = "0";
			// 
			// Label3
			// 
			this.Label3.Location = new System.Drawing.Point(103, 128);
			this.Label3.Name = "Label3";
			this.Label3.Size = new System.Drawing.Size(264, 24);
			this.Label3.Text = "Long val at Modbu No.=1";
			// 
			// Label5
			// 
			this.Label5.Location = new System.Drawing.Point(103, 309);
			this.Label5.Name = "Label5";
			this.Label5.Size = new System.Drawing.Size(240, 24);
			this.Label5.Text = "Timer at Modbus No.=5";
			// 
			// timer_val
			// 
			this.timer_val.BackColor = System.Drawing.Color.LightYellow;
			this.timer_val.Location = new System.Drawing.Point(415, 306);
			this.timer_val.Name = "timer_val";
			this.timer_val.ReadOnly = true;
			this.timer_val.Size = new System.Drawing.Size(120, 27);
			this.timer_val.TabIndex = 37;
			this.timer_val.Text = "0";
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(90, 90);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(501, 20);
			this.label2.Text = "This program can R/W internal variables of ISaGRAF project";
			// 
			// Form1
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
			this.AutoScroll = true;
			this.BackColor = System.Drawing.Color.Cyan;
			this.ClientSize = new System.Drawing.Size(634, 348);
			this.Controls.Add(this.timer_val);
			this.Controls.Add(this.new_float_val);
			this.Controls.Add(this.Button_float);
			this.Controls.Add(this.float_val);
			this.Controls.Add(this.Label4);
			this.Controls.Add(this.new_long_val);
			this.Controls.Add(this.Button_long);
			this.Controls.Add(this.long_val);
			this.Controls.Add(this.Label5);
			this.Controls.Add(this.Label3);
			this.Controls.Add(this.label2);
			this.Controls.Add(this.label1);
			this.Name = "Form1";
			this.Text = "WinPAC-8xx7 C#.net 2008 Demo 3 - wp_CSharp03";
			this.Load += new System.EventHandler(this.Form1_Load);
			this.ResumeLayout(false);

		}
		#endregion
		
		/// <summary>
		/// Set to 1 before each parse and cleared by the catch block. Both button handlers share
		/// it, so it holds only the outcome of the latest click.
		/// </summary>
		byte	is_try_ok=0; // 0: fail; 1: pass
		int		temp_int32=0;
		float	temp_single=0f;
		
		/// <summary>
		/// A text that int.Parse rejects, such as "12.5" or an empty box, shows a message and
		/// returns before the write, leaving register 1 unchanged.
		/// </summary>
		void Button_long_Click(object sender, System.EventArgs e)
		{
			is_try_ok=1;
			try{
				temp_int32 = int.Parse(new_long_val.Text);
			}catch{
				is_try_ok=0;
				MessageBox.Show("Wrong value !");
			}//try
			if (is_try_ok==0) return;
			/* Modbus No. is starting from 1 */
			Quicker.UserShare.UserSetReg_Long( 1, out temp_int32);
		}
		
		void Button_float_Click(object sender, System.EventArgs e)
		{
			is_try_ok=1;
			try{
				temp_single = float.Parse(new_float_val.Text);
			}catch{
				is_try_ok=0;
				MessageBox.Show("Wrong value !");
			}//try
			if (is_try_ok==0) return;
			/* Modbus No. is starting from 1 */
			Quicker.UserShare.UserSetReg_Float( 3, out temp_single);
		}
		
		
		
		void Form1_Load(object sender, System.EventArgs e)
		{
			// At 250 ms the registers are polled four times a second.
			timer1.Interval=250;
			timer1.Enabled=true;
		}
		
		void timer1_Tick(object sender, System.EventArgs e)
		{
			int local_int;
			float local_flt;
			/* Modbus No. is starting from 1 */
			Quicker.UserShare.UserGetReg_Long( 1, out local_int);
			long_val.Text = local_int.ToString();
			Quicker.UserShare.UserGetReg_Float( 3, out local_flt);
			float_val.Text = local_flt.ToString();
			// local_int is reused here after its register-1 value was already shown.
			Quicker.UserShare.UserGetReg_Long( 5, out local_int);
			timer_val.Text = local_int.ToString();
		}	
		
	}
}
