/*
 * Mirrors coils and one register held by UserShare on a form. The ON and OFF buttons write 0x01 or
 * 0x00 to coils 1 to 4, and the mode combo box is tied to register 21. On load, the form reads
 * register 21 to preselect the mode and starts a 250 ms timer. Each tick reads coils 9 to 16 into
 * the DI panels and coils 1 to 8 into the DO panels, so a button press shows up on the DO panels
 * at the next tick. Clicks and Windows Forms timer ticks are both raised on the UI thread, so the
 * panels are painted there.
 */
using System;
using System.Windows.Forms;
using System.Drawing;
using Quicker;


namespace wp_CSharp01
{
    public partial class Form1 : Form
    {
        public Form1()
        {
            InitializeComponent();
        }

        /// <summary>
        /// The items "1", "2" and "3" sit at indexes 0 to 2, so adding one gives a mode from 1 to
        /// 3. For example, choosing "2" gives index 1 and val 2. This is the same range that
        /// Form1_Load accepts when it reads register 21 back.
        /// </summary>
        private void ComboBox1_SelectedIndexChanged(object sender, EventArgs e)
        {
            int val;
            val = ComboBox1.SelectedIndex+1;

            UserShare.UserSetReg_Long(21, out val);


        }

        /// <summary>
        /// Each ON and OFF handler writes one coil, 0x00 for off and 0x01 for on. Coils 1 to 4 are
        /// also the first four coils that ScanDO reads, so PanelDO1 to PanelDO4 reflect a click
        /// after the next timer tick.
        /// </summary>
        private void OFF_04_Click(object sender, EventArgs e)
        {

            UserShare.UserSetCoil(4, 0x00);

        }

        private void OFF_03_Click(object sender, EventArgs e)
        {
            UserShare.UserSetCoil(3, 0x00);
        }

        private void OFF_02_Click(object sender, EventArgs e)
        {
            UserShare.UserSetCoil(2, 0x00);
        }

        private void OFF_01_Click(object sender, EventArgs e)
        {
            UserShare.UserSetCoil(1, 0x00);
        }

        private void ON_04_Click(object sender, EventArgs e)
        {
            UserShare.UserSetCoil(4, 0x01);
        }

        private void ON_03_Click(object sender, EventArgs e)
        {
            UserShare.UserSetCoil(3, 0x01);
        }

        private void ON_02_Click(object sender, EventArgs e)
        {
            UserShare.UserSetCoil(2, 0x01);
        }

        private void ON_01_Click(object sender, EventArgs e)
        {
            UserShare.UserSetCoil(1, 0x01);
        }

        private void Form1_Load(object sender, EventArgs e)
        {
            // At 250 ms, the DI and DO panels are refreshed four times a second.
            timer1.Interval = 250;
            timer1.Enabled = true;

            int val;
            UserShare.UserGetReg_Long(21, out val);
            // A value outside 1 to 3 leaves the combo box unselected. Setting SelectedIndex raises
            // SelectedIndexChanged, so ComboBox1_SelectedIndexChanged also runs here with the same
            // mode; for val 3 the index becomes 2 and the handler computes 3 again.
            if ((val >= 1) && (val <= 3))
            {
                ComboBox1.SelectedIndex = val-1;
            }
        }

        private void timer1_Tick(object sender, EventArgs e)
        {
            // Inputs are read before outputs on each tick, and the two scans share no state.
            ScanDI();
            ScanDO();
        }
        /// <summary>
        /// Coils 1 to 8 map in order to PanelDO1 through PanelDO8. Only the exact byte 0x01 turns a
        /// panel LightGreen; any other value gives DarkGreen, the colour the designer starts with.
        /// The one-element array is reused as the out target for every read.
        /// </summary>
        private void ScanDO()
        {

            byte[] _Data={0x00};

            UserShare.UserGetCoil(1, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDO1.BackColor = Color.LightGreen;
            }
            else
            {
                PanelDO1.BackColor = Color.DarkGreen;
            }

            UserShare.UserGetCoil(2, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDO2.BackColor = Color.LightGreen;
            }
            else
            {
                PanelDO2.BackColor = Color.DarkGreen;
            }

            UserShare.UserGetCoil(3, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDO3.BackColor = Color.LightGreen;
            }
            else
            {
                PanelDO3.BackColor = Color.DarkGreen;
            }

            UserShare.UserGetCoil(4, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDO4.BackColor = Color.LightGreen;
            }
            else
            {
                PanelDO4.BackColor = Color.DarkGreen;
            }

            UserShare.UserGetCoil(5, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDO5.BackColor = Color.LightGreen;
            }
            else
            {
                PanelDO5.BackColor = Color.DarkGreen;
            }

            UserShare.UserGetCoil(6, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDO6.BackColor = Color.LightGreen;
            }
            else
            {
                PanelDO6.BackColor = Color.DarkGreen;
            }

            UserShare.UserGetCoil(7, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDO7.BackColor = Color.LightGreen;
            }
            else
            {
                PanelDO7.BackColor = Color.DarkGreen;
            }

            UserShare.UserGetCoil(8, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDO8.BackColor = Color.LightGreen;
            }
            else
            {
                PanelDO8.BackColor = Color.DarkGreen;
            }





        }
        /// <summary>
        /// This follows the same pattern as ScanDO, shifted by eight: coil 9 drives PanelDI1 and
        /// coil 16 drives PanelDI8. A value of 0x01 gives Red, and anything else gives DarkRed.
        /// </summary>
        private void ScanDI()
        {

            byte[] _Data = { 0x00 };

            UserShare.UserGetCoil(9, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDI1.BackColor = Color.Red;
            }
            else
            {
                PanelDI1.BackColor = Color.DarkRed;
            }

            UserShare.UserGetCoil(10, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDI2.BackColor = Color.Red;
            }
            else
            {
                PanelDI2.BackColor = Color.DarkRed;
            }

            UserShare.UserGetCoil(11, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDI3.BackColor = Color.Red;
            }
            else
            {
                PanelDI3.BackColor = Color.DarkRed;
            }

            UserShare.UserGetCoil(12, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDI4.BackColor = Color.Red;
            }
            else
            {
                PanelDI4.BackColor = Color.DarkRed;
            }

            UserShare.UserGetCoil(13, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDI5.BackColor = Color.Red;
            }
            else
            {
                PanelDI5.BackColor = Color.DarkRed;
            }

            UserShare.UserGetCoil(14, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDI6.BackColor = Color.Red;
            }
            else
            {
                PanelDI6.BackColor = Color.DarkRed;
            }

            UserShare.UserGetCoil(15, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDI7.BackColor = Color.Red;
            }
            else
            {
                PanelDI7.BackColor = Color.DarkRed;
            }

            // Coil 16 is the last read, so each tick polls 16 coils across the two scans.
            UserShare.UserGetCoil(16, out _Data[0]);
            if (_Data[0] == 0x01)
            {
                PanelDI8.BackColor = Color.Red;
            }
            else
            {
                PanelDI8.BackColor = Color.DarkRed;
            }

        }

   }
}
