/*
 * Entry point that runs Form1 as the application's main window.
 */
using System;
using System.Windows.Forms;

namespace wp_CSharp02
{
	internal static class Program
	{
		
		[MTAThread]
		private static void Main()
		{
			Application.Run(new global::wp_CSharp02.Form1());
		}
	}
}
