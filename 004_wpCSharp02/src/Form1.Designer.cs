namespace wp_CSharp02
{
	partial class Form1 : global::System.Windows.Forms.Form
	{
		
		[global::System.Diagnostics.DebuggerNonUserCode]
		protected override void Dispose(bool disposing)
		{
			if (disposing && this.components != null)
			{
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}
		
		private void InitializeComponent()
		{
			global::System.ComponentModel.ComponentResourceManager resources = new global::System.ComponentModel.ComponentResourceManager(typeof(global::wp_CSharp02.Form1));
			this.label1 = new global::System.Windows.Forms.Label();
			this.AI_Value4 = new global::System.Windows.Forms.TextBox();
			this.AI_Value3 = new global::System.Windows.Forms.TextBox();
			this.AI_Value2 = new global::System.Windows.Forms.TextBox();
			this.AI_Value1 = new global::System.Windows.Forms.TextBox();
			this.Button4 = new global::System.Windows.Forms.Button();
			this.Button3 = new global::System.Windows.Forms.Button();
			this.Button2 = new global::System.Windows.Forms.Button();
			this.AO_Value4 = new global::System.Windows.Forms.TextBox();
			this.AO_Value3 = new global::System.Windows.Forms.TextBox();
			this.AO_Value2 = new global::System.Windows.Forms.TextBox();
			this.AO_Value1 = new global::System.Windows.Forms.TextBox();
			this.Label3 = new global::System.Windows.Forms.Label();
			this.Label2 = new global::System.Windows.Forms.Label();
			this.timer1 = new global::System.Windows.Forms.Timer();
			base.SuspendLayout();
			this.label1.Location = new global::System.Drawing.Point(40, 41);
			this.label1.Name = "label1";
			this.label1.Size = new global::System.Drawing.Size(558, 90);
			this.label1.Text = resources.GetString("label1.Text");
			this.AI_Value4.Location = new global::System.Drawing.Point(426, 339);
			this.AI_Value4.Name = "AI_Value4";
			this.AI_Value4.Size = new global::System.Drawing.Size(111, 23);
			this.AI_Value4.TabIndex = 31;
			this.AI_Value3.Location = new global::System.Drawing.Point(426, 298);
			this.AI_Value3.Name = "AI_Value3";
			this.AI_Value3.Size = new global::System.Drawing.Size(111, 23);
			this.AI_Value3.TabIndex = 30;
			this.AI_Value2.Location = new global::System.Drawing.Point(426, 254);
			this.AI_Value2.Name = "AI_Value2";
			this.AI_Value2.Size = new global::System.Drawing.Size(111, 23);
			this.AI_Value2.TabIndex = 29;
			this.AI_Value1.Location = new global::System.Drawing.Point(426, 209);
			this.AI_Value1.Name = "AI_Value1";
			this.AI_Value1.Size = new global::System.Drawing.Size(111, 23);
			this.AI_Value1.TabIndex = 28;
			this.Button4.Location = new global::System.Drawing.Point(232, 339);
			this.Button4.Name = "Button4";
			this.Button4.Size = new global::System.Drawing.Size(65, 25);
			this.Button4.TabIndex = 27;
			this.Button4.Text = "Go4";
			this.Button4.Click += new global::System.EventHandler(this.Button4_Click);
			this.Button3.Location = new global::System.Drawing.Point(232, 298);
			this.Button3.Name = "Button3";
			this.Button3.Size = new global::System.Drawing.Size(65, 25);
			this.Button3.TabIndex = 26;
			this.Button3.Text = "Go3";
			this.Button3.Click += new global::System.EventHandler(this.Button3_Click);
			this.Button2.Location = new global::System.Drawing.Point(232, 252);
			this.Button2.Name = "Button2";
			this.Button2.Size = new global::System.Drawing.Size(65, 25);
			this.Button2.TabIndex = 25;
			this.Button2.Text = "Go2";
			this.Button2.Click += new global::System.EventHandler(this.Button2_Click);
			this.AO_Value4.Location = new global::System.Drawing.Point(104, 341);
			this.AO_Value4.Name = "AO_Value4";
			this.AO_Value4.Size = new global::System.Drawing.Size(111, 23);
			this.AO_Value4.TabIndex = 24;
			this.AO_Value3.Location = new global::System.Drawing.Point(104, 298);
			this.AO_Value3.Name = "AO_Value3";
			this.AO_Value3.Size = new global::System.Drawing.Size(111, 23);
			this.AO_Value3.TabIndex = 23;
			this.AO_Value2.Location = new global::System.Drawing.Point(104, 254);
			this.AO_Value2.Name = "AO_Value2";
			this.AO_Value2.Size = new global::System.Drawing.Size(111, 23);
			this.AO_Value2.TabIndex = 22;
			this.AO_Value1.Location = new global::System.Drawing.Point(104, 209);
			this.AO_Value1.Name = "AO_Value1";
			this.AO_Value1.Size = new global::System.Drawing.Size(111, 23);
			this.AO_Value1.TabIndex = 21;
			this.Label3.ForeColor = global::System.Drawing.Color.Blue;
			this.Label3.Location = new global::System.Drawing.Point(404, 183);
			this.Label3.Name = "Label3";
			this.Label3.Size = new global::System.Drawing.Size(155, 23);
			this.Label3.Text = "A/I (-10.0 to +10.0 Volt)";
			this.Label3.TextAlign = global::System.Drawing.ContentAlignment.TopCenter;
			this.Label2.ForeColor = global::System.Drawing.Color.Blue;
			this.Label2.Location = new global::System.Drawing.Point(79, 183);
			this.Label2.Name = "Label2";
			this.Label2.Size = new global::System.Drawing.Size(161, 23);
			this.Label2.Text = "A/O (-10.0 to +10.0 Volt)";
			this.Label2.TextAlign = global::System.Drawing.ContentAlignment.TopCenter;
			this.timer1.Tick += new global::System.EventHandler(this.timer1_Tick);
			base.AutoScaleDimensions = new global::System.Drawing.SizeF(96f, 96f);
			base.AutoScaleMode = global::System.Windows.Forms.AutoScaleMode.Dpi;
			base.AutoScroll = true;
			this.ClientSize = new global::System.Drawing.Size(638, 455);
			base.Controls.Add(this.AI_Value4);
			base.Controls.Add(this.AI_Value3);
			base.Controls.Add(this.AI_Value2);
			base.Controls.Add(this.AI_Value1);
			base.Controls.Add(this.Button4);
			base.Controls.Add(this.Button3);
			base.Controls.Add(this.Button2);
			base.Controls.Add(this.AO_Value4);
			base.Controls.Add(this.AO_Value3);
			base.Controls.Add(this.AO_Value2);
			base.Controls.Add(this.AO_Value1);
			base.Controls.Add(this.Label3);
			base.Controls.Add(this.Label2);
			base.Controls.Add(this.label1);
			base.Name = "Form1";
			this.Text = "WinPAC-8xx7 C#.net 2008 Demo 2 - wp_CSharp02";
			base.Load += new global::System.EventHandler(this.Form1_Load);
			base.ResumeLayout(false);
		}
		
		private global::System.Windows.Forms.Label label1;
		
		internal global::System.Windows.Forms.TextBox AI_Value4;
		
		internal global::System.Windows.Forms.TextBox AI_Value3;
		
		internal global::System.Windows.Forms.TextBox AI_Value2;
		
		internal global::System.Windows.Forms.TextBox AI_Value1;
		
		internal global::System.Windows.Forms.Button Button4;
		
		internal global::System.Windows.Forms.Button Button3;
		
		internal global::System.Windows.Forms.Button Button2;
		
		internal global::System.Windows.Forms.TextBox AO_Value4;
		
		internal global::System.Windows.Forms.TextBox AO_Value3;
		
		internal global::System.Windows.Forms.TextBox AO_Value2;
		
		internal global::System.Windows.Forms.TextBox AO_Value1;
		
		internal global::System.Windows.Forms.Label Label3;
		
		internal global::System.Windows.Forms.Label Label2;
		
		private global::System.Windows.Forms.Timer timer1;
	}
}
