/*
 * Runs wp_CSharp02's window against 16-bit registers. The timer shows registers 9 to 12 and
 * register 1 as volts, and the Go buttons turn typed volts into registers 2 to 4. The scale maps
 * -10 to +10 V onto -32768 to 32767, and the private float_str1 formats by cutting to a given
 * number of digits. Bad input must show a message and leave the register as it was.
 */
using Quicker;
using Xunit;
using wp_CSharp02;
using static FormDriver;

public class Form1Tests
{
    const string Range = "Value should be between -10.0 to +10.0 !";

    public Form1Tests()
    {
        System.IO.File.Delete(Table);
    }

    static int Reg(int no)
    {
        int val;
        UserShare.UserGetReg_Short((ushort)no, out val);
        return val;
    }

    static void SetReg(int no, int val)
    {
        UserShare.UserSetReg_Short((ushort)no, out val);
    }

    [Fact]
    public void Window_opens_with_its_label()
    {
        using (Form1 form = Open<Form1>())
        {
            Assert.Contains("Modbus No. 9 to 12", Get(form, "label1").Text);
        }
    }

    [Fact]
    public void Tick_shows_inputs_and_output_in_volts()
    {
        using (Form1 form = Open<Form1>())
        {
            // 32767 and -32768 give 10.000 and -10.000. 367 gives 3670/32767 = 0.11200, shown as
            // 0.112, while -367 gives -3670/32768 = -0.11199, shown as -0.111, so digits are cut
            // and not rounded.
            SetReg(9, 32767);
            SetReg(10, -32768);
            SetReg(11, 367);
            SetReg(12, -367);
            // -14090/32768 = -0.4299, which is shown cut to two digits as -0.42.
            SetReg(1, -1409);
            Assert.Equal("10.000", Shown(form, "AI_Value1", "10.000"));
            Assert.Equal("-10.000", Shown(form, "AI_Value2", "-10.000"));
            Assert.Equal("0.112", Shown(form, "AI_Value3", "0.112"));
            Assert.Equal("-0.111", Shown(form, "AI_Value4", "-0.111"));
            Assert.Equal("-0.42", Shown(form, "AO_Value1", "-0.42"));
        }
    }

    [Fact]
    public void Go_buttons_write_typed_volts()
    {
        using (Form1 form = Open<Form1>())
        {
            Assert.Null(Click(form, "AO_Value2", "2", "Button2"));
            Assert.Null(Click(form, "AO_Value3", "-2", "Button3"));
            Assert.Null(Click(form, "AO_Value4", "10", "Button4"));
            // 2 V gives 2 × 32767 / 10 = 6553.4, stored as 6553, and -2 V gives -2 × 32768 / 10 =
            // -6553.6, stored as -6554.
            Assert.Equal(6553, Reg(2));
            Assert.Equal(-6554, Reg(3));
            Assert.Equal(32767, Reg(4));
            // -10 V reaches the bottom of the signed 16-bit range.
            Click(form, "AO_Value4", "-10", "Button4");
            Assert.Equal(-32768, Reg(4));
        }
    }

    [Theory]
    [InlineData(1.23456f, 3, "1.234")]
    [InlineData(2.5f, 3, "2.500")]
    [InlineData(3f, 2, "3.00")]
    [InlineData(5E-07f, 3, "0.000")]
    [InlineData(-5E-07f, 3, "0.000")]
    public void Float_str1_cuts_and_pads(float value, byte digits, string text)
    {
        using (Form1 form = Open<Form1>())
        {
            // A value of -5E-07 comes out as 0.000, with no minus sign.
            Assert.Equal(text, Call(form, "float_str1", value, digits));
        }
    }

    [Theory]
    [InlineData("abc", "Wrong value !")]
    [InlineData("10.5", Range)]
    [InlineData("-10.5", Range)]
    [InlineData("NaN", Range)]
    public void Bad_value_shows_message_and_writes_nothing(string text, string message)
    {
        using (Form1 form = Open<Form1>())
        {
            // 1234 is a marker that must still be there after the rejected click.
            SetReg(2, 1234);
            Assert.Equal(message, Click(form, "AO_Value2", text, "Button2"));
            Assert.Equal(1234, Reg(2));
        }
    }
}
