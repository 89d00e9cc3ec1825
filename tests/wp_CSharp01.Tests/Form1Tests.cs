/*
 * Drives the real wp_CSharp01 window through FormDriver and checks it against the coils and
 * register that UserShare reads and writes. The window's timer lights the DO and DI panels from
 * coils, its ON and OFF buttons write coils 1 to 4, and its combo box stores a mode in register 21
 * and reads it back when the window loads.
 */
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using Quicker;
using Xunit;
using wp_CSharp01;
using static FormDriver;

public class Form1Tests
{
    /// <summary>
    /// Deleting the table file that FormDriver points the share at keeps a test from starting on
    /// values an earlier test left there.
    /// </summary>
    public Form1Tests()
    {
        File.Delete(Table);
    }

    static byte Coil(int no)
    {
        byte val;
        UserShare.UserGetCoil((ushort)no, out val);
        return val;
    }

    static int Mode()
    {
        int val;
        UserShare.UserGetReg_Long(21, out val);
        return val;
    }

    static void SetMode(int val)
    {
        UserShare.UserSetReg_Long(21, out val);
    }

    [Fact]
    public void Tick_lights_only_panels_whose_coil_is_exactly_1()
    {
        using (Form1 form = Open<Form1>())
        {
            for (int round = 0; round < 2; round++)
            {
                // Coils whose number plus round is even hold 1, the others 2.
                for (int no = 1; no <= 16; no++)
                {
                    // Round 0 sets even coils to 1 and odd coils to 2, and round 1 swaps them.
                    // Value 2 is nonzero but not 1, so it must leave its panel dark.
                    UserShare.UserSetCoil((ushort)no, (byte)((no + round) % 2 + 1));
                }
                // Panel i is expected lit when i + round is even, which is the same parity as both
                // coil i and coil i + 8.
                Assert.True(Ticks(() => Enumerable.Range(1, 8).All(i =>
                    Get(form, "PanelDO" + i).BackColor == ((i + round) % 2 == 0 ? Color.LightGreen : Color.DarkGreen)
                    && Get(form, "PanelDI" + i).BackColor == ((i + round) % 2 == 0 ? Color.Red : Color.DarkRed))));
            }
        }
    }

    [Fact]
    public void Buttons_set_coils_1_to_4()
    {
        using (Form1 form = Open<Form1>())
        {
            for (int no = 1; no <= 4; no++)
            {
                // No box is typed into, and any message the click shows is ignored.
                Click(form, null, null, "ON_0" + no);
                Assert.Equal(1, Coil(no));
                Click(form, null, null, "OFF_0" + no);
                Assert.Equal(0, Coil(no));
            }
        }
    }

    [Fact]
    public void Mode_is_written_to_No_21_and_restored_at_load()
    {
        using (Form1 form = Open<Form1>())
        {
            ((ComboBox)Get(form, "ComboBox1")).SelectedIndex = 2;
            // Index 2 is stored as 3, the index plus one.
            Assert.Equal(3, Mode());
        }
        SetMode(2);
        using (Form1 form = Open<Form1>())
        {
            // Stored 2 comes back as index 1.
            Assert.Equal(1, ((ComboBox)Get(form, "ComboBox1")).SelectedIndex);
        }
    }

    [Theory]
    [InlineData(0)]
    [InlineData(4)]
    public void Stored_mode_outside_1_to_3_leaves_combo_empty(int mode)
    {
        SetMode(mode);
        using (Form1 form = Open<Form1>())
        {
            // Index -1 means no item is selected.
            Assert.Equal(-1, ((ComboBox)Get(form, "ComboBox1")).SelectedIndex);
        }
    }
}
