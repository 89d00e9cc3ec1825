/*
 * Polls registers through Quicker.UserShare on a timer, shows them as voltages, and writes typed
 * voltages back as signed 16-bit counts. timer1 runs ScanAI, which reads registers 9–12 into the
 * A/I boxes and register 1 into AO_Value1, scaling each to volts and formatting it with
 * float_str1. Each Go button parses its A/O box, checks the range, converts it to counts and
 * writes it to register 2, 3 or 4, passing the value between steps through is_try_ok and
 * temp_single.
 */
using System;
using System.ComponentModel;
using System.Windows.Forms;

namespace wp_CSharp02
{
	public partial class Form1 : global::System.Windows.Forms.Form
	{
		
		public Form1()
		{
			this.InitializeComponent();
		}

		
		/// <summary>
		/// Maps a raw count to volts with a separate scale for each sign so both ends reach ±10:
		/// 32767 gives 10.0, -32768 gives -10.0, and 16384 gives about 5.0.
		/// </summary>
		private float convert_8017(short val)
		{
			float result;
			if (val >= 0)
			{
				result = Convert.ToSingle(val) * 10f / 32767f;
			}
			else
			{
				result = Convert.ToSingle(val) * 10f / 32768f;
			}
			return result;
		}

		
		private float convert_87024_1(short val)
		{
			float result;
			if (val >= 0)
			{
				result = Convert.ToSingle(val) * 10f / 32767f;
			}
			else
			{
				result = Convert.ToSingle(val) * 10f / 32768f;
			}
			return result;
		}
		
		/// <summary>
		/// Reverses the count-to-volt scaling. Exactly ±10 are handled first so they land on the
		/// full-scale ends. In-range values are rounded by Convert.ToInt16: for example, 2.5 ×
		/// 3276.7 = 8191.75 becomes 8192. Any other value shows a message and yields 0.
		/// </summary>
		private short convert_87024(float float_val)
		{
			short result;
			if (float_val == 10f)
			{
				result = 32767;
			}
			else
			{
				if (float_val == -10f)
				{
					result = -32768;
				}
				else
				{
					if (float_val >= 0f && float_val < 10f)
					{
						result = Convert.ToInt16(float_val * 3276.7);
					}
					else
					{
						if (float_val < 0f && float_val > -10f)
						{
							result = Convert.ToInt16(float_val * 3276.8);
						}
						else
						{
							MessageBox.Show("Value should be between -10.0 to +10.0 !");
							result = 0;
						}
					}
				}
			}
			return result;
		}

		
		private void ScanAI()
		{
			int val;
			global::Quicker.UserShare.UserGetReg_Short(9, out val);
			this.AI_Value1.Text = this.float_str1(this.convert_8017((short)val), 3);
			global::Quicker.UserShare.UserGetReg_Short(10, out val);
			this.AI_Value2.Text = this.float_str1(this.convert_8017((short)val), 3);
			global::Quicker.UserShare.UserGetReg_Short(11, out val);
			this.AI_Value3.Text = this.float_str1(this.convert_8017((short)val), 3);
			global::Quicker.UserShare.UserGetReg_Short(12, out val);
			this.AI_Value4.Text = this.float_str1(this.convert_8017((short)val), 3);
			global::Quicker.UserShare.UserGetReg_Short(1, out val);
			// Register 1 is read back so AO_Value1 mirrors the value held there, shown with two
			// decimals.
			this.AO_Value1.Text = this.float_str1(this.convert_87024_1((short)val), 2);
		}

		
		/// <summary>
		/// Cuts the ToString text to dot_num decimals without rounding, and pads with zeros when
		/// there are too few: 3.14159 with 3 gives 3.141, 2.5 gives 2.500, and 5 gives 5.000.
		/// </summary>
		private string float_str1(float float_val, byte dot_num)
		{
			// Magnitudes below one millionth are forced to zero so near-zero readings print as 0.
			if ((float_val > 0f) && (float_val < 1E-06)) { float_val = 0f; }
			if ((float_val < 0f) && (float_val > -1E-06)) { float_val = 0f; }
			if (dot_num < 0) { dot_num = 0; }
			if (dot_num > 6) { dot_num = 6; }
			string text = float_val.ToString();
			string result;
			short len_temp = (short)text.Length;
			short dot_pos = -1;
			for (int i = 0; i < len_temp; i++)
			{
				if (text.Substring(i, 1) == ".")
				{
					dot_pos = (short)i;
				}
			}
			if (dot_pos != -1)
			{
				if (dot_pos < text.Length - dot_num)
				{
					result = text.Substring(0, dot_pos + 1 + dot_num);
				}
				else
				{
					len_temp = (short)(dot_pos + 1 + dot_num - text.Length);
					result = text;
					for (int i = 0; i < len_temp; i++)
					{
						result += "0";
					}
				}
			}
			else
			{
				result = float_val.ToString() + ".";
				for (int i = 0; i < dot_num; i++)
				{
					result += "0";
				}
			}
			return result;
		}

		
		private byte check_87024(float float_val)
		{
			byte result;
			// NaN fails every comparison, so it needs its own test.
			if (float_val > 10f || float_val < -10f || float.IsNaN(float_val))
			{
				MessageBox.Show("Value should be between -10.0 to +10.0 !");
				result = 0;
			}
			else
			{
				result = 1;
			}
			return result;
		}

		
		private void Button4_Click(object sender, global::System.EventArgs e)
		{
			// A parse failure clears this flag, so the range check and the register write are
			// skipped.
			this.is_try_ok = 1;
			try
			{
				this.temp_single = float.Parse(this.AO_Value4.Text);
			}
			catch
			{
				this.is_try_ok = 0;
				MessageBox.Show("Wrong value !");
			}
			if (this.is_try_ok != 0)
			{
				if (0 != this.check_87024(this.temp_single))
				{
					int val = this.convert_87024(this.temp_single);
					global::Quicker.UserShare.UserSetReg_Short(4, out val);
				}
			}
		}

		
		private void Button3_Click(object sender, global::System.EventArgs e)
		{
			this.is_try_ok = 1;
			try
			{
				this.temp_single = float.Parse(this.AO_Value3.Text);
			}
			catch
			{
				this.is_try_ok = 0;
				MessageBox.Show("Wrong value !");
			}
			if (this.is_try_ok != 0)
			{
				if (0 != this.check_87024(this.temp_single))
				{
					int val = this.convert_87024(this.temp_single);
					global::Quicker.UserShare.UserSetReg_Short(3, out val);
				}
			}
		}

		
		private void Button2_Click(object sender, global::System.EventArgs e)
		{
			this.is_try_ok = 1;
			try
			{
				this.temp_single = float.Parse(this.AO_Value2.Text);
			}
			catch
			{
				this.is_try_ok = 0;
				MessageBox.Show("Wrong value !");
			}
			if (this.is_try_ok != 0)
			{
				if (0 != this.check_87024(this.temp_single))
				{
					int val = this.convert_87024(this.temp_single);
					global::Quicker.UserShare.UserSetReg_Short(2, out val);
				}
			}
		}

		
		/// <summary>
		/// Starts polling every 250 ms. A Windows Forms timer ticks on the UI thread, so ScanAI can
		/// set the text boxes directly.
		/// </summary>
		private void Form1_Load(object sender, global::System.EventArgs e)
		{
			this.timer1.Interval = 250;
			this.timer1.Enabled = true;
		}

		
		private void timer1_Tick(object sender, global::System.EventArgs e)
		{
			this.ScanAI();
		}

		
		private global::System.ComponentModel.IContainer components;
		
		private byte is_try_ok;
		
		private float temp_single;
	}
}
