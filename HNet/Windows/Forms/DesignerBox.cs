using System;
using System.Drawing;
using System.Windows.Forms;
namespace HNet.Windows.Forms {
	/// <summary>
	/// The canvas: draws its manager at the manager's zoom; a click selects, a drag moves the
	/// selection, and a DesignerBoxLayer dropped on it is added where it falls.
	/// </summary>
	public class DesignerBox : Control {
		#region Constructor
		public DesignerBox() {
			this.SetStyle(ControlStyles.UserPaint | ControlStyles.AllPaintingInWmPaint |
				ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
		}
		#endregion

		#region Field
		private DesignerBoxManager m_Manager;
		/// <summary>
		/// Where the last drag step ended, in page pixels; null while no drag runs.
		/// </summary>
		private PointF? m_DragPoint;
		#endregion

		#region Property
		public DesignerBoxManager Manager {
			get { return this.m_Manager; }
			set {
				if (this.m_Manager != null) {
					this.m_Manager.View = null;
				}
				this.m_Manager = value;
				if (this.m_Manager != null) {
					this.m_Manager.View = this;
				}
				this.UpdateSize();
				this.Invalidate();
			}
		}
		/// <summary>
		/// Adds each DesignerBoxLayer dropped on the canvas to the manager.
		/// </summary>
		public bool AutoAddLayerByDragDrop { get; set; }
		private Single ZoomScale {
			get { return this.m_Manager.Zoom / 100f; }
		}
		#endregion

		#region Method
		public override Size GetPreferredSize(Size proposedSize) {
			if (this.m_Manager == null) {
				return base.GetPreferredSize(proposedSize);
			}
			return new Size((int)Math.Ceiling(this.m_Manager.PageSize.Width * this.ZoomScale),
				(int)Math.Ceiling(this.m_Manager.PageSize.Height * this.ZoomScale));
		}
		/// <summary>
		/// With AutoSize, takes the manager's page size at its zoom.
		/// </summary>
		internal void UpdateSize() {
			if (this.AutoSize && this.m_Manager != null) {
				this.Size = this.GetPreferredSize(Size.Empty);
			}
		}
		private PointF ToPage(Point client) {
			return new PointF(client.X / this.ZoomScale, client.Y / this.ZoomScale);
		}

		protected override void OnPaint(PaintEventArgs e) {
			base.OnPaint(e);
			if (this.m_Manager == null) {
				return;
			}
			e.Graphics.ScaleTransform(this.ZoomScale, this.ZoomScale);
			this.m_Manager.Draw(e.Graphics, true, true);
		}
		/// <summary>
		/// Selects the layer under the pointer, with Ctrl added to the selection; a click on the
		/// empty page clears it. The left button then starts moving the selection.
		/// </summary>
		protected override void OnMouseDown(MouseEventArgs e) {
			this.Focus();
			if (this.m_Manager != null) {
				PointF point = this.ToPage(e.Location);
				DesignerBoxLayer layer = this.m_Manager.HitTest(point);
				if (layer == null) {
					this.m_Manager.SelectedLayers.Clear();
				} else if (!this.m_Manager.SelectedLayers.Contains(layer)) {
					if ((Control.ModifierKeys & Keys.Control) == 0) {
						this.m_Manager.SelectedLayers.Clear();
					}
					this.m_Manager.SelectedLayers.Add(layer);
				}
				if (layer != null && e.Button == MouseButtons.Left) {
					this.m_DragPoint = point;
				}
			}
			base.OnMouseDown(e);
		}
		protected override void OnMouseMove(MouseEventArgs e) {
			if (this.m_DragPoint.HasValue && this.m_Manager != null) {
				PointF point = this.ToPage(e.Location);
				int dx = (int)Math.Round(point.X - this.m_DragPoint.Value.X);
				int dy = (int)Math.Round(point.Y - this.m_DragPoint.Value.Y);
				if (dx != 0 || dy != 0) {
					foreach (DesignerBoxLayer layer in this.m_Manager.SelectedLayers) {
						layer.Location = new Point(layer.Location.X + dx, layer.Location.Y + dy);
					}
					this.m_DragPoint = new PointF(this.m_DragPoint.Value.X + dx, this.m_DragPoint.Value.Y + dy);
				}
			}
			base.OnMouseMove(e);
		}
		protected override void OnMouseUp(MouseEventArgs e) {
			this.m_DragPoint = null;
			base.OnMouseUp(e);
		}
		protected override void OnDragEnter(DragEventArgs e) {
			base.OnDragEnter(e);
			this.AcceptDrop(e);
		}
		protected override void OnDragOver(DragEventArgs e) {
			base.OnDragOver(e);
			this.AcceptDrop(e);
		}
		private void AcceptDrop(DragEventArgs e) {
			if (this.AutoAddLayerByDragDrop && this.m_Manager != null &&
				e.Data.GetDataPresent(typeof(DesignerBoxLayer))) {
				e.Effect = DragDropEffects.Copy;
			}
		}
		protected override void OnDragDrop(DragEventArgs e) {
			base.OnDragDrop(e);
			DesignerBoxLayer layer = e.Data.GetData(typeof(DesignerBoxLayer)) as DesignerBoxLayer;
			if (this.AutoAddLayerByDragDrop && this.m_Manager != null && layer != null) {
				PointF point = this.ToPage(this.PointToClient(new Point(e.X, e.Y)));
				layer.Location = Point.Round(point);
				this.m_Manager.Layers.Add(layer);
			}
		}
		#endregion
	}
}
