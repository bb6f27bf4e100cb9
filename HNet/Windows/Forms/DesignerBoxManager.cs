using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using System.Text;

using HNet.Collections.Generic;
using HNet.Drawing;
namespace HNet.Windows.Forms {
	/// <summary>
	/// Holds a design: the page, its layers in drawing order (the last one on top) and the selection.
	/// </summary>
	public class DesignerBoxManager {
		#region Constructor
		public DesignerBoxManager() {
			this.Layers.Changed += this.Layers_Changed;
			this.SelectedLayers.Changed += this.SelectedLayers_Changed;
		}
		#endregion

		#region Constant
		/// <summary>
		/// The first bytes of every .hds file.
		/// </summary>
		private const String FILE_SIGNATURE = "HDS1";
		/// <summary>
		/// Page pixels are screen pixels at 100 percent zoom.
		/// </summary>
		internal const Single SCREEN_DPI = 96f;
		#endregion

		#region Field
		private Color m_BackColor = Color.White;
		private Size m_PageSize = new Size(600, 400);
		private int m_Zoom = 100;
		/// <summary>
		/// The canvas that shows this manager, if any.
		/// </summary>
		internal DesignerBox View;
		#endregion

		#region Property
		public Color BackColor {
			get { return this.m_BackColor; }
			set { this.m_BackColor = value; this.Invalidate(false); }
		}
		/// <summary>
		/// The page size in pixels at 100 percent zoom.
		/// </summary>
		public Size PageSize {
			get { return this.m_PageSize; }
			set { this.m_PageSize = value; this.OnViewChanged(); }
		}
		/// <summary>
		/// The zoom in percent; a view setting, not saved.
		/// </summary>
		public int Zoom {
			get { return this.m_Zoom; }
			set { this.m_Zoom = value; this.OnViewChanged(); }
		}
		public EventList<DesignerBoxLayer> Layers { get; } = new EventList<DesignerBoxLayer>();
		public EventList<DesignerBoxLayer> SelectedLayers { get; } = new EventList<DesignerBoxLayer>();
		#endregion

		#region Event
		public event EventHandler SelectionChanged;
		#endregion

		#region Method (public)
		public void Invalidate(bool invalidateChildren) {
			this.View?.Invalidate(invalidateChildren);
		}
		public void Save(Stream stream) {
			using (BinaryWriter writer = new BinaryWriter(stream, Encoding.UTF8, true)) {
				writer.Write(Encoding.ASCII.GetBytes(FILE_SIGNATURE));
				writer.Write(this.BackColor.ToArgb());
				writer.Write(this.PageSize.Width);
				writer.Write(this.PageSize.Height);
				writer.Write(this.Layers.Count);
				foreach (DesignerBoxLayer layer in this.Layers) {
					writer.Write(layer.Location.X);
					writer.Write(layer.Location.Y);
					writer.Write(layer.Size.Width);
					writer.Write(layer.Size.Height);
					writer.Write(layer.BackColor.ToArgb());
					writer.Write(layer.Text);
				}
			}
		}
		/// <summary>
		/// Reads a design written by Save; a stream that holds none throws.
		/// </summary>
		public static DesignerBoxManager Load(Stream stream) {
			using (BinaryReader reader = new BinaryReader(stream, Encoding.UTF8, true)) {
				if (Encoding.ASCII.GetString(reader.ReadBytes(FILE_SIGNATURE.Length)) != FILE_SIGNATURE) {
					throw new InvalidDataException("The file holds no design.");
				}
				DesignerBoxManager manager = new DesignerBoxManager();
				manager.BackColor = Color.FromArgb(reader.ReadInt32());
				manager.PageSize = new Size(reader.ReadInt32(), reader.ReadInt32());
				for (int count = reader.ReadInt32(); count > 0; count--) {
					DesignerBoxLayer layer = new DesignerBoxLayer();
					layer.Location = new Point(reader.ReadInt32(), reader.ReadInt32());
					layer.Size = new Size(reader.ReadInt32(), reader.ReadInt32());
					layer.BackColor = Color.FromArgb(reader.ReadInt32());
					layer.Text = reader.ReadString();
					manager.Layers.Add(layer);
				}
				return manager;
			}
		}
		/// <summary>
		/// Draws the design on a new bitmap of that resolution, the page background only when
		/// drawBackground is set.
		/// </summary>
		public Image Export(SPoint dpi, bool drawBackground) {
			Single scaleX = dpi.X / SCREEN_DPI;
			Single scaleY = dpi.Y / SCREEN_DPI;
			Bitmap bitmap = new Bitmap((int)Math.Ceiling(this.PageSize.Width * scaleX),
				(int)Math.Ceiling(this.PageSize.Height * scaleY), PixelFormat.Format32bppArgb);
			bitmap.SetResolution(dpi.X, dpi.Y);
			using (Graphics g = Graphics.FromImage(bitmap)) {
				g.ScaleTransform(scaleX, scaleY);
				this.Draw(g, drawBackground, false);
			}
			return bitmap;
		}
		#endregion

		#region Method (internal)
		/// <summary>
		/// The one drawing routine of the canvas, Export and the print page, in page pixels.
		/// </summary>
		internal void Draw(Graphics g, bool drawBackground, bool markSelection) {
			if (drawBackground) {
				using (Brush brush = new SolidBrush(this.BackColor)) {
					g.FillRectangle(brush, new Rectangle(Point.Empty, this.PageSize));
				}
			}
			foreach (DesignerBoxLayer layer in this.Layers) {
				layer.Draw(g, markSelection && this.SelectedLayers.Contains(layer));
			}
		}
		/// <summary>
		/// The topmost layer at a point in page pixels, or null.
		/// </summary>
		internal DesignerBoxLayer HitTest(PointF point) {
			for (int i = this.Layers.Count - 1; i >= 0; i--) {
				if (((RectangleF)this.Layers[i].Bounds).Contains(point)) {
					return this.Layers[i];
				}
			}
			return null;
		}
		#endregion

		#region Method (private)
		private void OnViewChanged() {
			this.View?.UpdateSize();
			this.Invalidate(false);
		}
		private void Layers_Changed(Object sender, EventArgs e) {
			foreach (DesignerBoxLayer layer in this.Layers) {
				layer.Manager = this;
			}
			this.Invalidate(false);
		}
		private void SelectedLayers_Changed(Object sender, EventArgs e) {
			this.SelectionChanged?.Invoke(this, EventArgs.Empty);
			this.Invalidate(false);
		}
		#endregion
	}
}
