using System;
using System.Windows.Forms;

namespace wp_CSharp01
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [MTAThread]
        static void Main()
        {
            // Blocks in the form's message loop until Form1 closes, then exits.
            Application.Run(new Form1());
        }
    }
}
