/*
 * Runs MainForm as the application window on an STA thread.
 */
using System;
using System.Windows.Forms;

namespace Calbevio.F5E
{
	static class Program
	{
		[STAThread]
		static void Main()
		{
			Application.Run(new MainForm());
		}
	}
}
