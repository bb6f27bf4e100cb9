/*
 * Hosts a layer designer whose single DesignerBoxManager is shared by the DBox canvas, the
 * property grid, the file commands and the toolbar commands. New and Open replace that manager
 * through SetManager, which moves the SelectionChanged subscription so the property grid always
 * shows the current manager's selected layers. Each replacement is followed by handing the manager
 * to DBox. The two zoom controls mirror each other and push the value into the manager. Pressing
 * and moving on the Base Layer button drags a fresh layer onto the canvas.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.Drawing.Printing;
using System.IO;
using System.Windows.Forms;

using HNet;
using HNet.Drawing;
using HNet.Drawing.Printing;
using HNet.Windows.Forms;
namespace CSDesignerBox {
	public partial class frmMain : Form {
		#region Constructor
		public frmMain() {
			// InitializeComponent must run first because it creates DBox; the startup file is then
			// opened if it exists next to the executable.
			this.InitializeComponent();
			this.DBox.Manager = this.m_Manager;
			this.m_Manager.SelectionChanged += this.m_Manager_SelectionChanged;

			string path = Path.Combine(Application.StartupPath, "file-save.hds");
			if (File.Exists(path)) {
				this.m_Filename = path;
				this.FileOpen();
			}
		}
		#endregion

		#region Event (this)

		private void miNew_Click(Object sender, EventArgs e) {
			this.SetManager(new DesignerBoxManager());
			this.m_Manager.BackColor = Color.White;
			this.DBox.Manager       = this.m_Manager;
			this.m_Filename = null;
		}
		private void miSave_Click(Object sender, EventArgs e) {
			if (String.IsNullOrEmpty(this.m_Filename)) {
				// With no file name yet, Save goes through Save As, which picks a name and then
				// saves.
				this.miSaveAs.PerformClick();
				return;
			}
			this.FileSave();
		}
		private void miSaveAs_Click(Object sender, EventArgs e) {
			// The filter is reset here because Export switches the same dialog to PNG.
			this.SFD.Filter = SAVE_FILTER_HDS;
			if (this.SFD.ShowDialog(this) != DialogResult.OK ||
				String.IsNullOrEmpty(this.SFD.FileName)) {
				return;
			}

			this.m_Filename = this.SFD.FileName;
			this.FileSave();
		}
		private void miOpen_Click(Object sender, EventArgs e) {
			if (this.OFD.ShowDialog(this) != DialogResult.OK ||
				String.IsNullOrEmpty(this.OFD.FileName)) {
				return;
			}
			this.m_Filename = this.OFD.FileName;
			this.FileOpen();
		}
		private void miPrint_Click(Object sender, EventArgs e) {
			using (DesignerBoxPrintDocument doc = new DesignerBoxPrintDocument()) {
				// The document is detached from the dialog on both paths, so the dialog keeps no
				// reference once the using block disposes it.
				this.PD.Document = doc;
				doc.Manager = this.m_Manager;

				if (this.PD.ShowDialog(this) != DialogResult.OK) {
					this.PD.Document = null;
					return;
				}
				this.PD.Document = null;

				doc.Print();
			}
		}
		private void miExport_Click(Object sender, EventArgs e) {
			try {
				this.SFD.Filter = SAVE_FILTER_PNG;
				if (this.SFD.ShowDialog(this) != DialogResult.OK ||
					String.IsNullOrEmpty(this.SFD.FileName)) {
					return;
				}

				String path = this.SFD.FileName;

				if (File.Exists(path)) {
					// An existing file is removed before the PNG is written to that path.
					File.Delete(path);
				}

				using (Image image = this.m_Manager.Export(EXPORT_DPI, true)) {
					image.Save(path, ImageFormat.Png);
				}
			} catch (Exception ex) {
				MessageBox.Show(this, ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Hand);
			}
		}
		private void miRightClick_Opening(Object sender, System.ComponentModel.CancelEventArgs e) {
			// Cancelling the menu when nothing is selected means Delete is offered only for a
			// selection.
			e.Cancel = (this.m_Manager.SelectedLayers.Count <= 0);
		}
		private void miRC_Delete_Click(Object sender, EventArgs e) {
			// Works on a copy, so the loop does not enumerate SelectedLayers while it disposes
			// layers.
			DesignerBoxLayer[] layers = this.m_Manager.SelectedLayers.ToArray();
			if (layers == null) {
				return;
			}
			foreach (DesignerBoxLayer layer in layers) {
				layer.Dispose();
			}
			this.m_Manager.Invalidate(false);
			this.m_Manager.SelectedLayers.Clear();
		}
		private void miExit_Click(Object sender, EventArgs e) {
			this.Close();
		}
		private void m_Manager_SelectionChanged(Object sender, EventArgs e) {
			this.f_LayerProperty.SelectedObjects = this.m_Manager.SelectedLayers.ToArray();
		}
		private void DBox_KeyUp(Object sender, KeyEventArgs e) {
			if (e.KeyCode == Keys.Delete) {
				// The Delete key takes the same path as the context-menu item.
				this.miRC_Delete.PerformClick();
			}
		}
		private void f_Zoom_1_Scroll(Object sender, EventArgs e) {
			// The inequality checks stop the two controls from feeding each other: scrolling to
			// 150 sets the box to 150, and its ValueChanged then sees equal values and does
			// nothing. Both controls share the 10–500 range.
			if (this.f_Zoom_2.Value != this.f_Zoom_1.Value) {
				this.f_Zoom_2.Value   = this.f_Zoom_1.Value;
				this.m_Manager.Zoom   = this.f_Zoom_1.Value;
			}
		}
		private void f_Zoom_2_ValueChanged(Object sender, EventArgs e) {
			if (this.f_Zoom_1.Value != this.f_Zoom_2.Value) {
				this.f_Zoom_1.Value = Decimal.ToInt32(this.f_Zoom_2.Value);
				this.m_Manager.Zoom = Decimal.ToInt32(this.f_Zoom_2.Value);
			}
		}
		private void tsb_Layer_Click(Object sender, EventArgs e) {
			DesignerBoxLayer layer = new DesignerBoxLayer();

			layer.BackColor = Color.Blue;
			layer.Text      = "Hello";

			this.m_Manager.Layers.Add(layer);
		}
		private void tsb_Layer_MouseDown(Object sender, MouseEventArgs e) {
			// Only a left-button press arms a drag.
			this.m_EnabledDragDrop = (e.Button == MouseButtons.Left);
		}
		private void tsb_Layer_MouseMove(Object sender, MouseEventArgs e) {
			// A press that moves on Base Layer drags a new layer, which DBox adds where it is dropped.
			if (!this.m_EnabledDragDrop) {
				return;
			}
			// Disarming before DoDragDrop makes one press start only one drag.
			this.m_EnabledDragDrop = false;
			DesignerBoxLayer layer = new DesignerBoxLayer();
			layer.BackColor = Color.Blue;
			layer.Text      = "Hello";
			this.ToolBox.DoDragDrop(layer, DragDropEffects.Copy);
		}
		private void tsb_Layer_MouseUp(Object sender, MouseEventArgs e) {
			// Releasing without moving leaves the flag cleared, so a plain click never starts a
			// later drag.
			this.m_EnabledDragDrop = false;
		}
		private void tsbBringToFront_Click(Object sender, EventArgs e) {
			foreach (DesignerBoxLayer layer in this.m_Manager.SelectedLayers) {
				layer.BringToFront();
			}
			// All selected layers are reordered first, then the canvas is redrawn once.
			this.m_Manager.Invalidate(false);
		}
		private void tsbSendToBack_Click(Object sender, EventArgs e) {
			foreach (DesignerBoxLayer layer in this.m_Manager.SelectedLayers) {
				layer.SendToBack();
			}
			this.m_Manager.Invalidate(false);
		}
		#endregion

		#region Static Field
		/// <summary>
		/// Horizontal and vertical resolution passed to Export for PNG output.
		/// </summary>
		private static readonly SPoint EXPORT_DPI = new SPoint(600, 600);
		#endregion

		#region Constant
		private const String SAVE_FILTER_HDS = "Designer File (*.hds)|*.hds";
		private const String SAVE_FILTER_PNG = "Picture File (*.png)|*.png";
		#endregion

		#region Field
		/// <summary>
		/// Shared with DBox; replaced only through SetManager so the selection handler follows it.
		/// </summary>
		private DesignerBoxManager m_Manager = new DesignerBoxManager();
		/// <summary>
		/// Null or empty means the design has no file yet, so Save falls back to Save As.
		/// </summary>
		private String m_Filename;
		private bool m_EnabledDragDrop;
		#endregion

		#region Method (support) (private)
		private void FileSave() {
			if (String.IsNullOrEmpty(this.m_Filename)) {
				return;
			}
			try {
				// FileMode.OpenOrCreate does not truncate, so a shorter save would keep old
				// trailing bytes unless the file is deleted first.
				if (File.Exists(this.m_Filename)) {
					File.Delete(this.m_Filename);
				}

				using (FileStream fs = new FileStream(this.m_Filename, FileMode.OpenOrCreate, FileAccess.Write)) {
					this.m_Manager.Save(fs);
				}
				this.DBox.Manager = this.m_Manager;
			} catch (Exception ex) {
				MessageBox.Show(this, ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Hand);
			}
		}
		private void FileOpen() {
			if (String.IsNullOrEmpty(this.m_Filename)) {
				return;
			}
			try {
				using (FileStream fs = new FileStream(this.m_Filename, FileMode.Open, FileAccess.Read)) {
					// If Load throws, SetManager is never reached, so the current manager and
					// canvas stay as they were.
					this.SetManager(DesignerBoxManager.Load(fs));
				}
				this.DBox.Manager = this.m_Manager;
			} catch (Exception ex) {
				MessageBox.Show(this, ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Hand);
			}
		}
		private void SetManager(DesignerBoxManager value) {
			// Re-setting the same manager would otherwise unsubscribe and resubscribe for nothing.
			if (this.m_Manager == value) {
				return;
			}
			if (this.m_Manager != null) {
				this.m_Manager.SelectionChanged -= this.m_Manager_SelectionChanged;
			}

			// DBox is not updated here; every caller assigns DBox.Manager itself afterwards.
			this.m_Manager = value;

			if (this.m_Manager != null) {
				this.m_Manager.SelectionChanged += this.m_Manager_SelectionChanged;
			}
		}
		#endregion
	}
}
