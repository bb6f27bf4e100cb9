using System;
using System.Drawing;
using System.Drawing.Drawing2D;
namespace HNet.Windows.Forms {
	/// <summary>
	/// A coloured box with a text, placed on its manager's page; each change is redrawn.
	/// </summary>
	public class DesignerBoxLayer : IDisposable {
		#region Constant
		/// <summary>
		/// The text height in page pixels, so that it scales with the zoom, the export and the print page.
		/// </summary>
		private const Single TEXT_SIZE = 12f;
		#endregion

		#region Field
		private Color m_BackColor = Color.Gray;
		private String m_Text = String.Empty;
		private Point m_Location = new Point(10, 10);
		private Size m_Size = new Size(100, 50);
		#endregion

		#region Property
		public Color BackColor {
			get { return this.m_BackColor; }
			set { this.m_BackColor = value; this.Invalidate(); }
		}
		public String Text {
			get { return this.m_Text; }
			set { this.m_Text = value; this.Invalidate(); }
		}
		/// <summary>
		/// The top left corner in page pixels.
		/// </summary>
		public Point Location {
			get { return this.m_Location; }
			set { this.m_Location = value; this.Invalidate(); }
		}
		public Size Size {
			get { return this.m_Size; }
			set { this.m_Size = value; this.Invalidate(); }
		}
		/// <summary>
		/// Whether the back colour is dark enough for white text, by its perceived luminance.
		/// </summary>
		private bool IsDark {
			get { return 299 * this.BackColor.R + 587 * this.BackColor.G + 114 * this.BackColor.B < 128000; }
		}
		internal Rectangle Bounds {
			get { return new Rectangle(this.Location, this.Size); }
		}
		/// <summary>
		/// The manager whose Layers hold this layer.
		/// </summary>
		internal DesignerBoxManager Manager { get; set; }
		#endregion

		#region Method
		/// <summary>
		/// Moves this layer to the end of its manager's Layers, which is drawn last, on top.
		/// </summary>
		public void BringToFront() {
			DesignerBoxManager manager = this.Manager;
			if (manager != null && manager.Layers.Remove(this)) {
				manager.Layers.Add(this);
			}
		}
		public void SendToBack() {
			DesignerBoxManager manager = this.Manager;
			if (manager != null && manager.Layers.Remove(this)) {
				manager.Layers.Insert(0, this);
			}
		}
		/// <summary>
		/// Takes this layer out of its manager's Layers; the selection is left to the caller.
		/// </summary>
		public void Dispose() {
			if (this.Manager != null) {
				this.Manager.Layers.Remove(this);
				this.Manager = null;
			}
		}
		internal void Draw(Graphics g, bool selected) {
			Rectangle bounds = this.Bounds;
			// The text goes in as a path, which every surface transforms alike; Mono's print
			// surface would place text drawn with DrawString apart from the layer.
			using (Brush back = new SolidBrush(this.BackColor))
			using (Brush fore = new SolidBrush(this.IsDark ? Color.White : Color.Black))
			using (StringFormat format = new StringFormat())
			using (GraphicsPath text = new GraphicsPath()) {
				format.Alignment = StringAlignment.Center;
				format.LineAlignment = StringAlignment.Center;
				text.AddString(this.Text, FontFamily.GenericSansSerif, (int)FontStyle.Regular, TEXT_SIZE, bounds, format);
				g.FillRectangle(back, bounds);
				SmoothingMode smoothing = g.SmoothingMode;
				g.SmoothingMode = SmoothingMode.AntiAlias;
				g.FillPath(fore, text);
				g.SmoothingMode = smoothing;
			}
			if (selected) {
				using (Pen pen = new Pen(Color.Red, 2f)) {
					pen.DashStyle = DashStyle.Dash;
					g.DrawRectangle(pen, bounds);
				}
			}
		}
		private void Invalidate() {
			this.Manager?.Invalidate(false);
		}
		#endregion
	}
}
