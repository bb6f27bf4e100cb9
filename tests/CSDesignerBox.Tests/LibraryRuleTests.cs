/*
 * Tests of the HNet library alone, without the form: hit testing and dragging at different zooms,
 * selection events, saving and loading, refusing bad streams, and exporting at a given resolution.
 * Each test builds its own manager and layers, and the mouse helper is shared with FormJobTests.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Text;
using System.Windows.Forms;

using HNet.Drawing;
using HNet.Windows.Forms;
using Xunit;
namespace CSDesignerBox.Tests {
	/// <summary>
	/// The rules of the HNet library that the jobs rest on.
	/// </summary>
	public class LibraryRuleTests {
		/// <summary>
		/// Every layer here is 100 by 50, so its bounds run from (x, y) to (x + 100, y + 50).
		/// </summary>
		private static DesignerBoxLayer Layer(int x, int y, Color color, String text) {
			return new DesignerBoxLayer { Location = new Point(x, y), Size = new Size(100, 50), BackColor = color, Text = text };
		}

		[Fact]
		public void MouseDown_HitsTheTopmostLayerAtTheZoom() {
			DesignerBoxManager manager = new DesignerBoxManager();
			DesignerBoxLayer below = Layer(10, 10, Color.Red, "below"), above = Layer(60, 30, Color.Green, "above");
			manager.Layers.Add(below);
			manager.Layers.Add(above);
			DesignerBox box = new DesignerBox { Manager = manager };

			manager.Zoom = 200;
			// At 200 percent client (150, 90) is page (75, 45), inside both layers; HitTest scans
			// from the end of Layers, so the later "above" layer wins.
			FormJobTests.Mouse(box, "OnMouseDown", MouseButtons.Right, 150, 90);
			Assert.Same(above, Assert.Single(manager.SelectedLayers));
			// The right button selected but started no drag, so moving leaves the layer where it
			// was.
			FormJobTests.Mouse(box, "OnMouseMove", MouseButtons.Right, 170, 90);
			Assert.Equal(new Point(60, 30), above.Location);
			// Page (15, 15) lies only in "below"; it is not yet selected and Ctrl is not held, so
			// the selection is cleared and refilled with it.
			FormJobTests.Mouse(box, "OnMouseDown", MouseButtons.Left, 30, 30);
			Assert.Same(below, Assert.Single(manager.SelectedLayers));

			manager.Zoom = 50;
			// At 50 percent the same client point is page (300, 180), outside both layers, so the
			// selection empties.
			FormJobTests.Mouse(box, "OnMouseDown", MouseButtons.Left, 150, 90);
			Assert.Empty(manager.SelectedLayers);
		}

		[Fact]
		public void Selection_RaisesSelectionChangedAndSurvivesDispose() {
			DesignerBoxManager manager = new DesignerBoxManager();
			DesignerBoxLayer layer = Layer(0, 0, Color.Red, "");
			manager.Layers.Add(layer);
			int raised = 0;
			manager.SelectionChanged += (sender, e) => raised++;

			manager.SelectedLayers.Add(layer);
			// Dispose takes the layer out of Layers only; the selection keeps it, and since only
			// SelectedLayers raises SelectionChanged, the count is one for Add and one for Clear.
			layer.Dispose();
			Assert.Empty(manager.Layers);
			Assert.Same(layer, Assert.Single(manager.SelectedLayers));
			manager.SelectedLayers.Clear();
			Assert.Equal(2, raised);
		}

		[Fact]
		public void SaveAndLoad_KeepThePageAndTheLayersInOrderButNotTheZoom() {
			DesignerBoxManager manager = new DesignerBoxManager { BackColor = Color.Yellow, Zoom = 300 };
			manager.Layers.Add(Layer(5, 6, Color.Red, "one"));
			// A newline in the text must survive, which the length-prefixed strings of
			// BinaryWriter and BinaryReader allow.
			manager.Layers.Add(new DesignerBoxLayer { Location = new Point(7, 8), Size = new Size(9, 10), BackColor = Color.Green, Text = "two\nlines" });
			MemoryStream stream = new MemoryStream();
			manager.Save(stream);
			stream.Position = 0;

			DesignerBoxManager loaded = DesignerBoxManager.Load(stream);

			Assert.Equal(Color.Yellow.ToArgb(), loaded.BackColor.ToArgb());
			// Zoom is not written, so the loaded manager keeps its default of 100 rather than 300.
			Assert.Equal(100, loaded.Zoom);
			Assert.Equal(2, loaded.Layers.Count);
			for (int i = 0; i < 2; i++) {
				Assert.Equal(manager.Layers[i].Text, loaded.Layers[i].Text);
				Assert.Equal(manager.Layers[i].Location, loaded.Layers[i].Location);
				Assert.Equal(manager.Layers[i].Size, loaded.Layers[i].Size);
				Assert.Equal(manager.Layers[i].BackColor.ToArgb(), loaded.Layers[i].BackColor.ToArgb());
			}
		}

		[Fact]
		public void Load_RefusesAStreamThatHoldsNoDesign() {
			// The first four bytes read "just", not the signature, so Load throws before reading
			// anything else.
			Assert.Throws<InvalidDataException>(() => DesignerBoxManager.Load(new MemoryStream(Encoding.ASCII.GetBytes("just some text"))));
			// On an empty stream ReadBytes returns no bytes, the empty string fails the signature
			// check, and the result is InvalidDataException rather than an end-of-stream error.
			Assert.Throws<InvalidDataException>(() => DesignerBoxManager.Load(new MemoryStream()));
		}

		[Fact]
		public void Export_FollowsTheDpiAndLeavesTheBackgroundOutWhenAsked() {
			DesignerBoxManager manager = new DesignerBoxManager();
			manager.Layers.Add(Layer(10, 10, Color.Blue, ""));

			// 192 / 96 scales widths by 2 and 48 / 96 scales heights by 0.5, so the 600 by 400
			// page becomes 1200 by 200.
			using (Bitmap image = (Bitmap)manager.Export(new SPoint(192, 48), false)) {
				Assert.Equal(new Size(1200, 200), image.Size);
				Assert.Equal(0, image.GetPixel(600, 150).A);
				// Image pixel (30, 10) maps back to page (15, 20), inside the layer; pixel (10,
				// 10) maps to page (5, 20), left of it, where nothing was drawn and the pixel
				// stays transparent.
				Assert.Equal(Color.Blue.ToArgb(), image.GetPixel(30, 10).ToArgb());
				Assert.Equal(0, image.GetPixel(10, 10).A);
			}
		}
	}
}
