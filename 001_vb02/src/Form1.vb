Imports Quicker.UserShare

Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' set timer
        Timer1.Interval = 250
        ' A Windows Forms timer ticks on the UI thread, so ScanAI can write the text boxes
        ' directly.
        Timer1.Enabled = True

    End Sub

    ' input : val - Short int value.
    ' return : A float value.
    Private Function convert_8017(ByVal val As Short) As Single
        Dim result_val As Single

        ' scaling val, same as those in WP-8xx7_SSD_Tool
        If (val >= 0) Then
            ' Positive counts divide by 32767 and negative by 32768, so 32767 reads +10.0 V and
            ' -32768 reads -10.0 V; 16384 reads about 5.0002 V.
            result_val = Convert.ToSingle(val) * (10 - 0) / (32767 - 0)
        Else
            result_val = Convert.ToSingle(val) * (10 - 0) / ((32767 + 1) - 0)
        End If
        Return result_val
    End Function

    ' input : val - Short int value.
    ' return : A float value.
    Private Function convert_87024_1(ByVal val As Short) As Single
        Dim result_val As Single

        ' scaling val, same as those in WP-8xx7_SSD_Tool
        If (val >= 0) Then
            result_val = Convert.ToSingle(val) * (10 - 0) / (32767 - 0)
        Else
            result_val = Convert.ToSingle(val) * (10 - 0) / ((32767 + 1) - 0)
        End If
        Return result_val
    End Function

    ' input : float_val - a float value.
    ' return : Short value
    Private Function convert_87024(ByVal float_val As Single) As Short
        ' scaling val, same as those in WP-8xx7_SSD_Tool
        If float_val = 10.0 Then
            Return 32767
        ElseIf float_val = -10.0 Then
            Return -32768
        ElseIf float_val >= 0 And float_val < 10 Then
            ' Convert.ToInt16 rounds to nearest and ties go to even: 5.0 V gives 16383.5, which
            ' becomes 16384.
            Return Convert.ToInt16(float_val * (32767 / 10))
        ElseIf float_val < 0 And float_val > -10 Then
            ' Negative volts scale by 32768/10, so -5.0 gives -16384 and -10.0 would give -32768,
            ' the inverse of convert_8017.
            Return Convert.ToInt16(float_val * ((32767 + 1) / 10))
        Else
            MsgBox("Value should be between -10.0 to +10.0 !")
            Return 0
        End If

    End Function

    ' Set Analog Input value
    Private Sub ScanAI()
        Dim reg_val As Short = 0

        ' Registers 9 to 12 hold analog inputs 1 to 4; register 1 is read back as analog output 1
        ' with two decimals.
        UserGetReg_Short(9, reg_val)
        AI_Value1.Text = float_str1(convert_8017(reg_val), 3) ' change to float and display

        UserGetReg_Short(10, reg_val)
        AI_Value2.Text = float_str1(convert_8017(reg_val), 3) ' change to float and display

        UserGetReg_Short(11, reg_val)
        AI_Value3.Text = float_str1(convert_8017(reg_val), 3) ' change to float and display

        UserGetReg_Short(12, reg_val)
        AI_Value4.Text = float_str1(convert_8017(reg_val), 3) ' change to float and display

        UserGetReg_Short(1, reg_val)
        AO_Value1.Text = float_str1(convert_87024_1(reg_val), 2)

    End Sub

    ' convert single value to string
    Private Function float_str1(ByVal float_val As Single, ByVal dot_num As Byte) As String
        Dim i As Short
        Dim str_temp As String
        Dim len_temp As Short
        Dim dot_pos As Short
        Dim return_str As String

        ' protect the input value
        If (float_val > 0) And (float_val < 0.000001) Then float_val = 0
        If (float_val < 0) And (float_val > -0.000001) Then float_val = 0
        If (dot_num < 0) Then
            dot_num = 0
        ElseIf dot_num > 6 Then
            dot_num = 6
        End If

        str_temp = float_val.ToString
        len_temp = CShort(str_temp.Length)
        dot_pos = -1 ' -1 : not found 
        ' check the original contain dot('.') or not
        For i = 0 To len_temp - 1
            If str_temp.Substring(i, 1) = "." Then
                dot_pos = i
                Exit For
            End If
        Next i

        ' Adjust the length of string
        If dot_pos <> -1 Then
            ' This truncates rather than rounds: 1.23456 with 3 digits gives "1.234", while "2.5"
            ' is padded to "2.500".
            If dot_pos < (str_temp.Length - dot_num) Then ' original filed enought
                return_str = str_temp.Substring(0, dot_pos + 1 + dot_num) ' cut the un-need digital
            Else ' not enough, add 0
                len_temp = CShort(dot_pos + 1 + dot_num - str_temp.Length)
                return_str = str_temp
                For i = 0 To len_temp - 1
                    return_str = return_str + "0"
                Next i

            End If
        Else ' no dot('.') in original string
            ' Whole numbers print without a dot, so 3 with 3 digits becomes "3.000".
            return_str = float_val.ToString + "."
            For i = 0 To dot_num - 1
                return_str = return_str + "0" ' append 0
            Next i
        End If

        Return return_str
    End Function

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ScanAI()
    End Sub

    ' return 1 -> success(it's ok), 0 -> fail
    Private Function check_87024(ByVal float_val As Single) As Byte
        If (float_val > 10) Or (float_val < -10) Or Single.IsNaN(float_val) Then
            ' error
            MsgBox("Value should be between -10.0 to +10.0 !")
            Return 0
        Else
            Return 1
        End If
    End Function

    ' AO channel 4
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        is_try_ok = 1
        Try
            ' Empty or non-numeric text throws here and shows "Wrong value !"; parsing follows the
            ' current culture.
            temp_single = Convert.ToSingle(AO_Value4.Text)
        Catch
            is_try_ok = 0
            MsgBox("Wrong value !")
        End Try

        If (is_try_ok = 0) Then ' error already
            Exit Sub
        End If

        ' else

        If (check_87024(temp_single) = 0) Then ' value not good
            Exit Sub
        End If

        ' now, set the value
        UserSetReg_Short(4, convert_87024(temp_single))
    End Sub

    ' AO channel 3
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        is_try_ok = 1
        Try
            temp_single = Convert.ToSingle(AO_Value3.Text)
        Catch
            is_try_ok = 0
            MsgBox("Wrong value !")
        End Try

        If (is_try_ok = 0) Then ' error already
            Exit Sub
        End If

        ' else

        If (check_87024(temp_single) = 0) Then ' value not good
            Exit Sub
        End If

        ' now, set the value
        UserSetReg_Short(3, convert_87024(temp_single))
    End Sub

    ' AO channel 2
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        is_try_ok = 1
        Try
            temp_single = Convert.ToSingle(AO_Value2.Text)
        Catch
            is_try_ok = 0
            MsgBox("Wrong value !")
        End Try

        If (is_try_ok = 0) Then ' error already
            Exit Sub
        End If

        ' else

        If (check_87024(temp_single) = 0) Then ' value not good
            Exit Sub
        End If

        ' now, set the value
        UserSetReg_Short(2, convert_87024(temp_single))
    End Sub

    Dim is_try_ok As Byte
    Dim temp_int16 As Short
    Dim temp_int32 As Integer
    Dim temp_single As Single

End Class
