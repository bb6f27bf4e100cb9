using System;
using System.Drawing.Printing;

using HNet.Windows.Forms;
namespace HNet.Drawing.Printing {
	/// <summary>
	/// Prints its manager's design on one page, inside the margins, at its size on screen at
	/// 100 percent or smaller where it would not fit.
	/// </summary>
	public class DesignerBoxPrintDocument : PrintDocument {
		public DesignerBoxManager Manager { get; set; }

		protected override void OnPrintPage(PrintPageEventArgs e) {
			base.OnPrintPage(e);
			if (this.Manager == null) {
				return;
			}
			// The page is measured in hundredths of an inch.
			Single scale = Math.Min(100f / DesignerBoxManager.SCREEN_DPI, Math.Min(
				(Single)e.MarginBounds.Width / this.Manager.PageSize.Width,
				(Single)e.MarginBounds.Height / this.Manager.PageSize.Height));
			e.Graphics.TranslateTransform(e.MarginBounds.Left, e.MarginBounds.Top);
			e.Graphics.ScaleTransform(scale, scale);
			this.Manager.Draw(e.Graphics, true, false);
		}
	}
}
