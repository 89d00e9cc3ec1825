using System;
using System.Windows.Forms;

namespace wp_CSharp03
{
    static class Program
    {
        /// <summary>
        /// The main entry point for the application.
        /// </summary>
        [MTAThread]
        static void Main()
        {
            // Blocks until Form1 is closed, and closing the form ends the program.
            Application.Run(new Form1());         
        }

    }
}
