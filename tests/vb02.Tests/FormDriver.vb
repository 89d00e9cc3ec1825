' Runs vb02's real form for the tests, on a table file of its own, and closes the message
' boxes that the form opens.
Module FormDriver

    Public ReadOnly Table As String = IO.Path.GetTempFileName()

    Sub New()
        Environment.SetEnvironmentVariable("QUICKER_SHARE", Table)
    End Sub

    Function Open() As vb02.Form1
        Dim form As New vb02.Form1()
        form.Show()
        Application.DoEvents()
        Return form
    End Function

    Function [Get](ByVal form As Form, ByVal name As String) As Control
        Return form.Controls.Find(name, True)(0)
    End Function

    ' Lets the form's own timer tick until the control shows the text, for five seconds at most.
    Function Shown(ByVal form As Form, ByVal name As String, ByVal text As String) As String
        Dim watch As Stopwatch = Stopwatch.StartNew()
        While [Get](form, name).Text <> text And watch.ElapsedMilliseconds < 5000
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
        Return [Get](form, name).Text
    End Function

    ' Types the text, clicks the button, and returns the message that the click showed, if any.
    Function Click(ByVal form As Form, ByVal box As String, ByVal text As String, ByVal button As String) As String
        Dim message As String = Nothing
        Dim closer As New Timer With {.Interval = 50}
        AddHandler closer.Tick,
            Sub()
                For Each open As Form In Application.OpenForms
                    Dim field As FieldInfo = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                    If field Is Nothing Then Continue For
                    message = CStr(field.GetValue(open))
                    open.Close()
                    Exit For
                Next
            End Sub
        closer.Start()
        [Get](form, box).Text = text
        CType([Get](form, button), Button).PerformClick()
        closer.Dispose()
        Return message
    End Function

    Function [Call](ByVal form As Form, ByVal method As String, ByVal ParamArray args As Object()) As Object
        Return form.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, args)
    End Function

End Module
