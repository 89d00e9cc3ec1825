/*
 * Checks wp_CSharp03's window against long and float registers. The timer shows register 1 as a
 * long, register 3 as a float and register 5 as a timer count, and two buttons parse typed text
 * and write it to registers 1 and 3. Text that does not parse must show "Wrong value !" and write
 * nothing.
 */
using System.IO;
using Quicker;
using Xunit;
using wp_CSharp03;
using static FormDriver;

public class Form1Tests
{
    public Form1Tests()
    {
        File.Delete(Table);
    }

    [Fact]
    public void Tick_shows_long_float_and_timer()
    {
        using (Form1 form = Open<Form1>())
        {
            int number = -123456, timer = 777;
            float value = 3.25f;
            UserShare.UserSetReg_Long(1, out number);
            UserShare.UserSetReg_Float(3, out value);
            UserShare.UserSetReg_Long(5, out timer);
            Assert.Equal("-123456", Shown(form, "long_val", "-123456"));
            Assert.Equal("3.25", Shown(form, "float_val", "3.25"));
            Assert.Equal("777", Shown(form, "timer_val", "777"));
        }
    }

    [Fact]
    public void Reset_buttons_write_long_and_float()
    {
        using (Form1 form = Open<Form1>())
        {
            int number;
            float value;
            // 70000 lies past the 16-bit range, so this checks that the whole long is written.
            Assert.Null(Click(form, "new_long_val", "70000", "Button_long"));
            Assert.Null(Click(form, "new_float_val", "-1.5", "Button_float"));
            UserShare.UserGetReg_Long(1, out number);
            UserShare.UserGetReg_Float(3, out value);
            Assert.Equal(70000, number);
            Assert.Equal(-1.5f, value);
        }
    }

    [Theory]
    [InlineData("new_long_val", "1.5", "Button_long")]
    [InlineData("new_float_val", "abc", "Button_float")]
    public void Value_that_does_not_parse_shows_message_and_writes_nothing(string box, string text, string button)
    {
        using (Form1 form = Open<Form1>())
        {
            // Both registers are set and read back as longs holding 9, so finding 9 again shows
            // that neither button wrote.
            int number = 9, value = 9;
            UserShare.UserSetReg_Long(1, out number);
            UserShare.UserSetReg_Long(3, out value);
            // The long box rejects 1.5 as text that does not parse; it is not rounded.
            Assert.Equal("Wrong value !", Click(form, box, text, button));
            UserShare.UserGetReg_Long(1, out number);
            UserShare.UserGetReg_Long(3, out value);
            Assert.Equal(9, number);
            Assert.Equal(9, value);
        }
    }
}
