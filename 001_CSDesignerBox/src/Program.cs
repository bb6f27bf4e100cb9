/*
 * Starts the Windows Forms message loop on the main designer window, with visual styles enabled.
 */
using System;
using System.Windows.Forms;
namespace CSDesignerBox {
	internal static class Program {
		[STAThread]
		private static void Main() {
			Application.EnableVisualStyles();
			Application.SetCompatibleTextRenderingDefault(false);
			Application.Run(new frmMain());
		}
	}
}
