''' <summary>
''' Drives vb02's real Form1 through FormDriver and checks it against the UserShare table file,
''' setting or reading registers directly with the Short calls while observing the form's timer, Go
''' buttons and float_str1. Each test starts from a deleted table, so a register reads 0 unless the
''' test writes it.
''' </summary>
Public Class Form1Tests

    Const Range As String = "Value should be between -10.0 to +10.0 !"

    Public Sub New()
        ' xUnit makes a new instance per test, so each test starts with no table file, and
        ' UserShare reads zeros until a write recreates it.
        IO.File.Delete(Table)
    End Sub

    Private Shared Function Reg(ByVal no As UShort) As Integer
        Dim val As Integer
        UserShare.UserGetReg_Short(no, val)
        Return val
    End Function

    Private Shared Sub SetReg(ByVal no As UShort, ByVal val As Integer)
        UserShare.UserSetReg_Short(no, val)
    End Sub

    <Fact>
    Public Sub Window_opens_with_its_label()
        Using form As vb02.Form1 = Open()
            Assert.Contains("Modbus No. 9 to 12", [Get](form, "Label1").Text)
        End Using
    End Sub

    <Fact>
    Public Sub Tick_shows_inputs_and_output_in_volts()
        Using form As vb02.Form1 = Open()
            ' The expected texts follow count×10/32767 for positive and count×10/32768 for
            ' negative counts, cut rather than rounded: -367 gives -0.11199, shown as -0.111, and
            ' register 1 at -1409 gives -0.42999, shown as -0.42.
            SetReg(9, 32767)
            SetReg(10, -32768)
            SetReg(11, 367)
            SetReg(12, -367)
            SetReg(1, -1409)
            Assert.Equal("10.000", Shown(form, "AI_Value1", "10.000"))
            Assert.Equal("-10.000", Shown(form, "AI_Value2", "-10.000"))
            Assert.Equal("0.112", Shown(form, "AI_Value3", "0.112"))
            Assert.Equal("-0.111", Shown(form, "AI_Value4", "-0.111"))
            Assert.Equal("-0.42", Shown(form, "AO_Value1", "-0.42"))
        End Using
    End Sub

    <Fact>
    Public Sub Go_buttons_write_typed_volts()
        Using form As vb02.Form1 = Open()
            Assert.Null(Click(form, "AO_Value2", "2", "Button2"))
            Assert.Null(Click(form, "AO_Value3", "-2", "Button3"))
            Assert.Null(Click(form, "AO_Value4", "10", "Button4"))
            ' Volts go back to counts at 3276.7 per volt when positive and 3276.8 when negative,
            ' so 2 gives 6553.4, stored as 6553, and -2 gives -6553.6, stored as -6554.
            Assert.Equal(6553, Reg(2))
            Assert.Equal(-6554, Reg(3))
            Assert.Equal(32767, Reg(4))
            Click(form, "AO_Value4", "-10", "Button4")
            Assert.Equal(-32768, Reg(4))
        End Using
    End Sub

    <Theory>
    <InlineData(1.23456F, 3, "1.234")>
    <InlineData(2.5F, 3, "2.500")>
    <InlineData(3.0F, 2, "3.00")>
    <InlineData(5.0E-07F, 3, "0.000")>
    <InlineData(-5.0E-07F, 3, "0.000")>
    Public Sub Float_str1_cuts_and_pads(ByVal value As Single, ByVal digits As Byte, ByVal text As String)
        Using form As vb02.Form1 = Open()
            Assert.Equal(text, [Call](form, "float_str1", value, digits))
        End Using
    End Sub

    <Theory>
    <InlineData("abc", "Wrong value !")>
    <InlineData("10.5", Range)>
    <InlineData("-10.5", Range)>
    <InlineData("NaN", Range)>
    Public Sub Bad_value_shows_message_and_writes_nothing(ByVal text As String, ByVal message As String)
        Using form As vb02.Form1 = Open()
            ' A nonzero seed shows that a rejected value leaves the register untouched rather than
            ' writing 0.
            SetReg(2, 1234)
            Assert.Equal(message, Click(form, "AO_Value2", text, "Button2"))
            Assert.Equal(1234, Reg(2))
        End Using
    End Sub

End Class
