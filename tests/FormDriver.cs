using System;
using System.Diagnostics;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

// Runs a program's real form for the tests, on a table file of its own, and closes the
// message boxes that the form opens.
static class FormDriver
{
    public static readonly string Table = Path.GetTempFileName();

    static FormDriver()
    {
        Environment.SetEnvironmentVariable("QUICKER_SHARE", Table);
    }

    public static T Open<T>() where T : Form, new()
    {
        T form = new T();
        form.Show();
        Application.DoEvents();
        return form;
    }

    public static Control Get(Form form, string name)
    {
        return form.Controls.Find(name, true)[0];
    }

    // Lets the form's own timer tick until the check holds, for five seconds at most.
    public static bool Ticks(Func<bool> check)
    {
        Stopwatch watch = Stopwatch.StartNew();
        while (!check() && watch.ElapsedMilliseconds < 5000)
        {
            Application.DoEvents();
            System.Threading.Thread.Sleep(10);
        }
        return check();
    }

    public static string Shown(Form form, string name, string text)
    {
        Ticks(() => Get(form, name).Text == text);
        return Get(form, name).Text;
    }

    // Types the text, clicks the button, and returns the message that the click showed, if any.
    public static string Click(Form form, string box, string text, string button)
    {
        string message = null;
        Timer closer = new Timer { Interval = 50 };
        closer.Tick += delegate
        {
            foreach (Form open in Application.OpenForms)
            {
                FieldInfo field = open.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                if (field == null) continue;
                message = (string)field.GetValue(open);
                open.Close();
                break;
            }
        };
        closer.Start();
        if (box != null) Get(form, box).Text = text;
        ((Button)Get(form, button)).PerformClick();
        closer.Dispose();
        return message;
    }

    public static object Call(Form form, string method, params object[] args)
    {
        return form.GetType().GetMethod(method, BindingFlags.NonPublic | BindingFlags.Instance).Invoke(form, args);
    }
}
