/*
 * End-to-end tests that build a frmMain, reach its private fields and handlers by reflection, and
 * check what the user would see: layers, selection, the property grid, zoom, file round trips,
 * export and print. Small static helpers read fields, call methods up the base-type chain, fake
 * mouse events and sample the canvas by rendering it to a bitmap. xUnit makes a fresh instance for
 * each test, so every test starts from its own shown form and disposes it afterwards. Parallel
 * runs are switched off for the assembly, so tests that build forms and files run one at a time.
 */
using System;
using System.Drawing;
using System.Drawing.Printing;
using System.IO;
using System.Reflection;
using System.Windows.Forms;

using CSDesignerBox;
using HNet.Drawing;
using HNet.Drawing.Printing;
using HNet.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]
namespace CSDesignerBox.Tests {
	/// <summary>
	/// One test a job, driving frmMain's own controls and handlers as the program joins them.
	/// </summary>
	public class FormJobTests : IDisposable {
		/// <summary>
		/// Lets one lookup find public, private, static and instance members alike, since most
		/// fields and handlers the tests touch are not public.
		/// </summary>
		private const BindingFlags ANY = BindingFlags.Instance | BindingFlags.Static | BindingFlags.Public | BindingFlags.NonPublic;
		private readonly frmMain m_Form;

		/// <summary>
		/// Showing the form and pumping pending messages creates the window handles and lets the
		/// first layout and paint happen before any pixel is read.
		/// </summary>
		public FormJobTests() {
			this.m_Form = new frmMain();
			this.m_Form.Show();
			Application.DoEvents();
		}
		public void Dispose() {
			this.m_Form.Dispose();
		}

		/// <summary>
		/// A Type as target reads a static field, hence the null instance; any other object reads
		/// its own instance field.
		/// </summary>
		internal static Object Get(Object target, String name) {
			Type type = target as Type ?? target.GetType();
			return type.GetField(name, ANY).GetValue(target is Type ? null : target);
		}
		private static void Set(Object target, String name, Object value) {
			target.GetType().GetField(name, ANY).SetValue(target, value);
		}
		/// <summary>
		/// Climbs from the runtime type through its base types until a method of that name turns
		/// up, then invokes it there, which reaches protected overrides such as OnMouseDown or
		/// OnDragEnter.
		/// </summary>
		internal static Object Call(Object target, String name, params Object[] args) {
			Type type = target.GetType();
			while (type.GetMethod(name, ANY) == null) {
				type = type.BaseType;
			}
			return type.GetMethod(name, ANY).Invoke(target, args);
		}
		private T Field<T>(String name) {
			return (T)Get(this.m_Form, name);
		}
		private DesignerBoxManager Manager {
			get { return this.Field<DesignerBoxManager>("m_Manager"); }
		}
		private void Click(String handler) {
			Call(this.m_Form, handler, this, EventArgs.Empty);
		}
		/// <summary>
		/// Fires the control's own mouse override directly with one click at client (x, y), with no
		/// real pointer involved.
		/// </summary>
		internal static void Mouse(Control box, String what, MouseButtons button, int x, int y) {
			Call(box, what, new MouseEventArgs(button, 1, x, y, 0));
		}
		/// <summary>
		/// Renders the control through its paint code into a bitmap of its client size and reads
		/// one pixel in client coordinates, so the result is what OnPaint drew at the current zoom.
		/// </summary>
		internal static Color Pixel(Control box, int x, int y) {
			using (Bitmap bitmap = new Bitmap(box.Width, box.Height)) {
				box.DrawToBitmap(bitmap, new Rectangle(Point.Empty, box.Size));
				return bitmap.GetPixel(x, y);
			}
		}

		[Fact]
		public void Start_ShowsAnEmptyWhiteCanvasAtHundredPercent() {
			DesignerBox box = this.Field<DesignerBox>("DBox");
			Assert.Same(this.Manager, box.Manager);
			Assert.Empty(this.Manager.Layers);
			Assert.Equal(Color.White.ToArgb(), Pixel(box, 5, 5).ToArgb());
			Assert.Equal(100, this.Field<TrackBar>("f_Zoom_1").Value);
			Assert.Equal(100m, this.Field<NumericUpDown>("f_Zoom_2").Value);
		}

		[Fact]
		public void Start_OpensTheFileSaveBesideTheProgram() {
			String path = Path.Combine(Application.StartupPath, "file-save.hds");
			DesignerBoxManager saved = new DesignerBoxManager();
			saved.Layers.Add(new DesignerBoxLayer { Text = "beside" });
			using (FileStream fs = File.Create(path)) {
				saved.Save(fs);
			}
			try {
				// The form is built but not shown; the assertions require its constructor alone to
				// load the file, wire the canvas and remember the path.
				using (frmMain form = new frmMain()) {
					DesignerBoxManager manager = (DesignerBoxManager)Get(form, "m_Manager");
					Assert.Equal("beside", Assert.Single(manager.Layers).Text);
					Assert.Same(manager, ((DesignerBox)Get(form, "DBox")).Manager);
					Assert.Equal(path, Get(form, "m_Filename"));
				}
			} finally {
				File.Delete(path);
			}
		}

		[Fact]
		public void AddLayer_DrawsABlueHelloLayer() {
			this.Click("tsb_Layer_Click");

			DesignerBoxLayer layer = Assert.Single(this.Manager.Layers);
			Assert.Equal(Color.Blue, layer.BackColor);
			Assert.Equal("Hello", layer.Text);
			// At 100 percent zoom page pixels equal client pixels, so five pixels in from the
			// corner lies inside the layer's fill.
			Point inside = layer.Location + new Size(5, 5);
			Assert.Equal(Color.Blue.ToArgb(), Pixel(this.Field<DesignerBox>("DBox"), inside.X, inside.Y).ToArgb());
		}

		[Fact]
		public void DragDrop_AddsTheDroppedLayerWhereItFalls() {
			DesignerBox box = this.Field<DesignerBox>("DBox");
			DesignerBoxLayer layer = new DesignerBoxLayer();
			// The drop event carries screen coordinates; OnDragDrop turns them back into client
			// (120, 80), which at 100 percent is also page (120, 80).
			Point screen = box.PointToScreen(new Point(120, 80));
			DragEventArgs e = new DragEventArgs(new DataObject(layer), 0, screen.X, screen.Y, DragDropEffects.Copy, DragDropEffects.None);

			Call(box, "OnDragEnter", e);
			Assert.Equal(DragDropEffects.Copy, e.Effect);
			Call(box, "OnDragDrop", e);

			Assert.Same(layer, Assert.Single(this.Manager.Layers));
			Assert.Equal(new Point(120, 80), layer.Location);
		}

		[Fact]
		public void SelectMoveEdit_FillsTheGridMovesTheLayerAndRedrawsAChange() {
			DesignerBox box = this.Field<DesignerBox>("DBox");
			PropertyGrid grid = this.Field<PropertyGrid>("f_LayerProperty");
			this.Click("tsb_Layer_Click");
			DesignerBoxLayer layer = this.Manager.Layers[0];
			Point start = layer.Location;

			// Presses inside the new layer, which selects it and, being the left button, starts a
			// drag from that page point.
			Mouse(box, "OnMouseDown", MouseButtons.Left, start.X + 5, start.Y + 5);
			Assert.Same(layer, Assert.Single(grid.SelectedObjects));
			// One move of 40 by 20 pixels: OnMouseMove rounds the difference to whole pixels,
			// shifts the selection by it and advances the drag point, so the layer ends 40 right
			// and 20 down.
			Mouse(box, "OnMouseMove", MouseButtons.Left, start.X + 45, start.Y + 25);
			Mouse(box, "OnMouseUp", MouseButtons.Left, start.X + 45, start.Y + 25);
			Assert.Equal(start + new Size(40, 20), layer.Location);

			// Setting the colour through the type descriptor, as the property grid does, must
			// reach the layer's setter, whose Invalidate redraws the canvas in red.
			System.ComponentModel.TypeDescriptor.GetProperties(layer)["BackColor"].SetValue(layer, Color.Red);
			Assert.Equal(Color.Red.ToArgb(), Pixel(box, layer.Location.X + 5, layer.Location.Y + 5).ToArgb());

			// A press near the bottom-right corner, where no layer is expected, clears the
			// selection, and the grid follows it to empty.
			Mouse(box, "OnMouseDown", MouseButtons.Left, 590, 390);
			Assert.Empty(grid.SelectedObjects);
		}

		[Fact]
		public void Delete_RemovesTheSelectionAndEmptiesTheGrid() {
			// With nothing selected the context menu must refuse to open; after two layers are
			// selected it must allow it.
			System.ComponentModel.CancelEventArgs opening = new System.ComponentModel.CancelEventArgs();
			Call(this.m_Form, "miRightClick_Opening", this, opening);
			Assert.True(opening.Cancel);

			this.Click("tsb_Layer_Click");
			this.Click("tsb_Layer_Click");
			this.Manager.SelectedLayers.Add(this.Manager.Layers[0]);
			this.Manager.SelectedLayers.Add(this.Manager.Layers[1]);
			opening = new System.ComponentModel.CancelEventArgs();
			Call(this.m_Form, "miRightClick_Opening", this, opening);
			Assert.False(opening.Cancel);

			// The Delete key on the canvas removes every selected layer and also empties the
			// selection, which disposing a layer alone leaves in place.
			Call(this.m_Form, "DBox_KeyUp", this, new KeyEventArgs(Keys.Delete));

			Assert.Empty(this.Manager.Layers);
			Assert.Empty(this.Manager.SelectedLayers);
			Assert.Empty(this.Field<PropertyGrid>("f_LayerProperty").SelectedObjects);
		}

		[Fact]
		public void BringToFrontAndSendToBack_ReorderTheSelection() {
			this.Click("tsb_Layer_Click");
			this.Click("tsb_Layer_Click");
			DesignerBoxLayer first = this.Manager.Layers[0], second = this.Manager.Layers[1];
			this.Manager.SelectedLayers.Add(first);

			// Layers start as [first, second]; moving first to the end gives [second, first], and
			// moving it to index 0 restores the order.
			this.Click("tsbBringToFront_Click");
			Assert.Equal(new[] { second, first }, this.Manager.Layers);
			this.Click("tsbSendToBack_Click");
			Assert.Equal(new[] { first, second }, this.Manager.Layers);
		}

		[Fact]
		public void Zoom_KeepsBothControlsInStepAndSizesTheCanvas() {
			TrackBar slider = this.Field<TrackBar>("f_Zoom_1");
			NumericUpDown number = this.Field<NumericUpDown>("f_Zoom_2");
			DesignerBox box = this.Field<DesignerBox>("DBox");

			// Setting the number box raises its change event, which the assertions show drives the
			// slider, the manager's zoom and the auto-sized canvas: 600 by 400 page times 2 gives
			// 1200 by 800.
			number.Value = 200;
			Assert.Equal(200, slider.Value);
			Assert.Equal(200, this.Manager.Zoom);
			Assert.Equal(new Size(1200, 800), box.Size);

			// Setting TrackBar.Value in code does not raise Scroll, so the handler is called by
			// hand; 50 percent gives 300 by 200.
			slider.Value = 50;
			this.Click("f_Zoom_1_Scroll");
			Assert.Equal(50m, number.Value);
			Assert.Equal(new Size(300, 200), box.Size);
		}

		[Fact]
		public void New_GivesAnEmptyWhiteCanvasAndForgetsTheName() {
			this.Click("tsb_Layer_Click");
			Set(this.m_Form, "m_Filename", "old.hds");

			this.Click("miNew_Click");

			Assert.Empty(this.Manager.Layers);
			Assert.Equal(Color.White, this.Manager.BackColor);
			Assert.Same(this.Manager, this.Field<DesignerBox>("DBox").Manager);
			Assert.Null(this.Field<String>("m_Filename"));
		}

		[Fact]
		public void SaveThenOpen_BringsTheDesignBack() {
			String path = Path.GetTempFileName();
			try {
				this.Click("tsb_Layer_Click");
				// Sets the name first so that saving and, after New clears it, opening both act on
				// the temporary file.
				Set(this.m_Form, "m_Filename", path);
				this.Click("miSave_Click");
				this.Click("miNew_Click");
				Set(this.m_Form, "m_Filename", path);

				Call(this.m_Form, "FileOpen");

				Assert.Equal("Hello", Assert.Single(this.Manager.Layers).Text);
				Assert.Same(this.Manager, this.Field<DesignerBox>("DBox").Manager);
			} finally {
				File.Delete(path);
			}
		}

		[Fact]
		public void Export_DrawsTheDesignAtTheProgramsDpi() {
			this.Click("tsb_Layer_Click");
			// Reads the form's static export resolution; 600 / 96 gives a scale of 6.25, so a 600
			// by 400 page becomes 3750 by 2500 pixels, and pixel (100, 100) maps back to page (16,
			// 16), inside the blue layer.
			SPoint dpi = (SPoint)Get(typeof(frmMain), "EXPORT_DPI");

			using (Bitmap image = (Bitmap)this.Manager.Export(dpi, true)) {
				Assert.Equal(new Size(3750, 2500), image.Size);
				Assert.Equal(600f, image.HorizontalResolution);
				Assert.Equal(Color.Blue.ToArgb(), image.GetPixel(100, 100).ToArgb());
				Assert.Equal(Color.White.ToArgb(), image.GetPixel(3000, 2000).ToArgb());
			}
		}

		[Fact]
		public void Print_DrawsTheLayersOnThePage() {
			this.Click("tsb_Layer_Click");
			PreviewPrintController preview = new PreviewPrintController();
			using (DesignerBoxPrintDocument doc = new DesignerBoxPrintDocument()) {
				doc.Manager = this.Manager;
				doc.PrintController = preview;
				doc.Print();
			}
			// PreviewPrintController renders each printed page into an image instead of sending it
			// to a printer; one page is expected.
			PreviewPageInfo page = Assert.Single(preview.GetPreviewPageInfo());
			using (Bitmap bitmap = new Bitmap(page.Image)) {
				Assert.Contains(Color.Blue.ToArgb(), Colours(bitmap));
			}
		}
		private static System.Collections.Generic.IEnumerable<int> Colours(Bitmap bitmap) {
			// Samples every fourth pixel in both directions, enough to catch a scaled layer that
			// spans many pixels while keeping the scan short.
			for (int y = 0; y < bitmap.Height; y += 4) {
				for (int x = 0; x < bitmap.Width; x += 4) {
					yield return bitmap.GetPixel(x, y).ToArgb();
				}
			}
		}

		[Fact]
		public void Exit_ClosesTheWindow() {
			// Closing a shown form disposes it, so IsDisposed shows the window is gone.
			this.Click("miExit_Click");
			Assert.True(this.m_Form.IsDisposed);
		}
	}
}
