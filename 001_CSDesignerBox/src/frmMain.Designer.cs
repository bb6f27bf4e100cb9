namespace CSDesignerBox {
	partial class frmMain {
		/// <summary>
		/// 필수 디자이너 변수입니다.
		/// </summary>
		private System.ComponentModel.IContainer components = null;

		/// <summary>
		/// 사용 중인 모든 리소스를 정리합니다.
		/// </summary>
		/// <param name="disposing">관리되는 리소스를 삭제해야 하면 true이고, 그렇지 않으면 false입니다.</param>
		protected override void Dispose(bool disposing) {
			if (disposing && (this.components != null)) {
				this.components.Dispose();
			}
			base.Dispose(disposing);
		}

		#region Windows Form 디자이너에서 생성한 코드

		/// <summary>
		/// 디자이너 지원에 필요한 메서드입니다.
		/// 이 메서드의 내용을 코드 편집기로 수정하지 마십시오.
		/// </summary>
		private void InitializeComponent() {
			this.components = new System.ComponentModel.Container();
			this.SplitContainer1 = new System.Windows.Forms.SplitContainer();
			this.DBox = new HNet.Windows.Forms.DesignerBox();
			this.miRightClick = new System.Windows.Forms.ContextMenuStrip(this.components);
			this.miRC_Delete = new System.Windows.Forms.ToolStripMenuItem();
			this.f_LayerProperty = new System.Windows.Forms.PropertyGrid();
			this.f_LayerList = new System.Windows.Forms.ComboBox();
			this.Control1 = new System.Windows.Forms.Control();
			this.f_Zoom_2 = new System.Windows.Forms.NumericUpDown();
			this.f_Zoom_1 = new System.Windows.Forms.TrackBar();
			this.ToolBox = new System.Windows.Forms.ToolStrip();
			this.tsb_Layer = new System.Windows.Forms.ToolStripButton();
			this.miPrint = new System.Windows.Forms.ToolStripMenuItem();
			this.miExport = new System.Windows.Forms.ToolStripMenuItem();
			this.miSaveAs = new System.Windows.Forms.ToolStripMenuItem();
			this.OFD = new System.Windows.Forms.OpenFileDialog();
			this.tsbBringToFront = new System.Windows.Forms.ToolStripButton();
			this.ToolBar = new System.Windows.Forms.ToolStrip();
			this.tsbSendToBack = new System.Windows.Forms.ToolStripButton();
			this.PD = new System.Windows.Forms.PrintDialog();
			this.SFD = new System.Windows.Forms.SaveFileDialog();
			this.miSave = new System.Windows.Forms.ToolStripMenuItem();
			this.miOpen = new System.Windows.Forms.ToolStripMenuItem();
			this.miNew = new System.Windows.Forms.ToolStripMenuItem();
			this.MenuBar = new System.Windows.Forms.MenuStrip();
			this.miFile = new System.Windows.Forms.ToolStripMenuItem();
			this.miExit = new System.Windows.Forms.ToolStripMenuItem();
			System.Windows.Forms.ToolStripSeparator toolStripMenuItem1 = new System.Windows.Forms.ToolStripSeparator();
			this.SplitContainer1.Panel1.SuspendLayout();
			this.SplitContainer1.Panel2.SuspendLayout();
			this.SplitContainer1.SuspendLayout();
			this.miRightClick.SuspendLayout();
			((System.ComponentModel.ISupportInitialize)(this.f_Zoom_2)).BeginInit();
			((System.ComponentModel.ISupportInitialize)(this.f_Zoom_1)).BeginInit();
			this.ToolBox.SuspendLayout();
			this.ToolBar.SuspendLayout();
			this.MenuBar.SuspendLayout();
			this.SuspendLayout();
			// 
			// toolStripMenuItem1
			// 
			toolStripMenuItem1.Name = "toolStripMenuItem1";
			toolStripMenuItem1.Size = new System.Drawing.Size(155, 6);
			// 
			// SplitContainer1
			// 
			this.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
			this.SplitContainer1.Location = new System.Drawing.Point(83, 49);
			this.SplitContainer1.Name = "SplitContainer1";
			// 
			// SplitContainer1.Panel1
			// 
			this.SplitContainer1.Panel1.AutoScroll = true;
			this.SplitContainer1.Panel1.Controls.Add(this.DBox);
			// 
			// SplitContainer1.Panel2
			// 
			this.SplitContainer1.Panel2.Controls.Add(this.f_LayerProperty);
			this.SplitContainer1.Panel2.Controls.Add(this.f_LayerList);
			this.SplitContainer1.Panel2.Controls.Add(this.Control1);
			this.SplitContainer1.Panel2.Controls.Add(this.f_Zoom_2);
			this.SplitContainer1.Panel2.Controls.Add(this.f_Zoom_1);
			this.SplitContainer1.Panel2.Padding = new System.Windows.Forms.Padding(4);
			this.SplitContainer1.Size = new System.Drawing.Size(401, 215);
			this.SplitContainer1.SplitterDistance = 235;
			this.SplitContainer1.TabIndex = 7;
			// 
			// DBox
			// 
			this.DBox.AllowDrop = true;
			this.DBox.AutoAddLayerByDragDrop = true;
			this.DBox.AutoSize = true;
			this.DBox.ContextMenuStrip = this.miRightClick;
			this.DBox.Location = new System.Drawing.Point(2, 2);
			this.DBox.Manager = null;
			this.DBox.Name = "DBox";
			this.DBox.Size = new System.Drawing.Size(100, 100);
			this.DBox.TabIndex = 0;
			this.DBox.KeyUp += new System.Windows.Forms.KeyEventHandler(this.DBox_KeyUp);
			// 
			// miRightClick
			// 
			this.miRightClick.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miRC_Delete});
			this.miRightClick.Name = "miRightClick";
			this.miRightClick.Size = new System.Drawing.Size(108, 26);
			this.miRightClick.Opening += new System.ComponentModel.CancelEventHandler(this.miRightClick_Opening);
			// 
			// miRC_Delete
			// 
			this.miRC_Delete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center;
			this.miRC_Delete.Image = global::CSDesignerBox.Properties.Resources.btnDelete;
			this.miRC_Delete.Name = "miRC_Delete";
			this.miRC_Delete.Size = new System.Drawing.Size(107, 22);
			this.miRC_Delete.Text = "Delete";
			this.miRC_Delete.Click += new System.EventHandler(this.miRC_Delete_Click);
			// 
			// f_LayerProperty
			// 
			this.f_LayerProperty.Dock = System.Windows.Forms.DockStyle.Fill;
			this.f_LayerProperty.Location = new System.Drawing.Point(4, 100);
			this.f_LayerProperty.Name = "f_LayerProperty";
			this.f_LayerProperty.Size = new System.Drawing.Size(154, 111);
			this.f_LayerProperty.TabIndex = 1;
			// 
			// f_LayerList
			// 
			this.f_LayerList.Dock = System.Windows.Forms.DockStyle.Top;
			this.f_LayerList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
			this.f_LayerList.FormattingEnabled = true;
			this.f_LayerList.Location = new System.Drawing.Point(4, 79);
			this.f_LayerList.Name = "f_LayerList";
			this.f_LayerList.Size = new System.Drawing.Size(154, 21);
			this.f_LayerList.TabIndex = 2;
			// 
			// Control1
			// 
			this.Control1.Dock = System.Windows.Forms.DockStyle.Top;
			this.Control1.Location = new System.Drawing.Point(4, 69);
			this.Control1.Name = "Control1";
			this.Control1.Size = new System.Drawing.Size(154, 10);
			this.Control1.TabIndex = 6;
			this.Control1.Text = "Control1";
			// 
			// f_Zoom_2
			// 
			this.f_Zoom_2.Dock = System.Windows.Forms.DockStyle.Top;
			this.f_Zoom_2.Location = new System.Drawing.Point(4, 49);
			this.f_Zoom_2.Maximum = new decimal(new int[] {
            500,
            0,
            0,
            0});
			this.f_Zoom_2.Minimum = new decimal(new int[] {
            10,
            0,
            0,
            0});
			this.f_Zoom_2.Name = "f_Zoom_2";
			this.f_Zoom_2.Size = new System.Drawing.Size(154, 20);
			this.f_Zoom_2.TabIndex = 5;
			this.f_Zoom_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center;
			this.f_Zoom_2.Value = new decimal(new int[] {
            100,
            0,
            0,
            0});
			this.f_Zoom_2.ValueChanged += new System.EventHandler(this.f_Zoom_2_ValueChanged);
			// 
			// f_Zoom_1
			// 
			this.f_Zoom_1.Dock = System.Windows.Forms.DockStyle.Top;
			this.f_Zoom_1.LargeChange = 25;
			this.f_Zoom_1.Location = new System.Drawing.Point(4, 4);
			this.f_Zoom_1.Maximum = 500;
			this.f_Zoom_1.Minimum = 10;
			this.f_Zoom_1.Name = "f_Zoom_1";
			this.f_Zoom_1.Size = new System.Drawing.Size(154, 45);
			this.f_Zoom_1.SmallChange = 5;
			this.f_Zoom_1.TabIndex = 4;
			this.f_Zoom_1.TickFrequency = 10;
			this.f_Zoom_1.TickStyle = System.Windows.Forms.TickStyle.TopLeft;
			this.f_Zoom_1.Value = 100;
			this.f_Zoom_1.Scroll += new System.EventHandler(this.f_Zoom_1_Scroll);
			// 
			// ToolBox
			// 
			this.ToolBox.Dock = System.Windows.Forms.DockStyle.Left;
			this.ToolBox.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsb_Layer});
			this.ToolBox.Location = new System.Drawing.Point(0, 49);
			this.ToolBox.Name = "ToolBox";
			this.ToolBox.Size = new System.Drawing.Size(83, 215);
			this.ToolBox.TabIndex = 6;
			// 
			// tsb_Layer
			// 
			this.tsb_Layer.Image = global::CSDesignerBox.Properties.Resources.btnNewLayer;
			this.tsb_Layer.ImageTransparentColor = System.Drawing.Color.Magenta;
			this.tsb_Layer.Name = "tsb_Layer";
			this.tsb_Layer.Size = new System.Drawing.Size(80, 20);
			this.tsb_Layer.Text = "Base Layer";
			this.tsb_Layer.ToolTipText = "Base Layer (Please DragDrop ...)";
			this.tsb_Layer.Click += new System.EventHandler(this.tsb_Layer_Click);
			this.tsb_Layer.MouseDown += new System.Windows.Forms.MouseEventHandler(this.tsb_Layer_MouseDown);
			this.tsb_Layer.MouseMove += new System.Windows.Forms.MouseEventHandler(this.tsb_Layer_MouseMove);
			this.tsb_Layer.MouseUp += new System.Windows.Forms.MouseEventHandler(this.tsb_Layer_MouseUp);
			// 
			// miPrint
			// 
			this.miPrint.Name = "miPrint";
			this.miPrint.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.P)));
			this.miPrint.Size = new System.Drawing.Size(158, 22);
			this.miPrint.Text = "Print";
			this.miPrint.Click += new System.EventHandler(this.miPrint_Click);
			// 
			// miExport
			// 
			this.miExport.Name = "miExport";
			this.miExport.Size = new System.Drawing.Size(158, 22);
			this.miExport.Text = "Export...";
			this.miExport.Click += new System.EventHandler(this.miExport_Click);
			// 
			// miSaveAs
			// 
			this.miSaveAs.Name = "miSaveAs";
			this.miSaveAs.Size = new System.Drawing.Size(158, 22);
			this.miSaveAs.Text = "Save &As ...";
			this.miSaveAs.Click += new System.EventHandler(this.miSaveAs_Click);
			// 
			// OFD
			// 
			this.OFD.Filter = "Designer File (*.hds)|*.hds";
			// 
			// tsbBringToFront
			// 
			this.tsbBringToFront.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
			this.tsbBringToFront.Image = global::CSDesignerBox.Properties.Resources.btnBringToFront;
			this.tsbBringToFront.ImageTransparentColor = System.Drawing.Color.Magenta;
			this.tsbBringToFront.Name = "tsbBringToFront";
			this.tsbBringToFront.Size = new System.Drawing.Size(23, 22);
			this.tsbBringToFront.Text = "Bring To Front";
			this.tsbBringToFront.Click += new System.EventHandler(this.tsbBringToFront_Click);
			// 
			// ToolBar
			// 
			this.ToolBar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.tsbBringToFront,
            this.tsbSendToBack});
			this.ToolBar.Location = new System.Drawing.Point(0, 24);
			this.ToolBar.Name = "ToolBar";
			this.ToolBar.Size = new System.Drawing.Size(484, 25);
			this.ToolBar.TabIndex = 5;
			// 
			// tsbSendToBack
			// 
			this.tsbSendToBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image;
			this.tsbSendToBack.Image = global::CSDesignerBox.Properties.Resources.btnSendToBack;
			this.tsbSendToBack.ImageTransparentColor = System.Drawing.Color.Magenta;
			this.tsbSendToBack.Name = "tsbSendToBack";
			this.tsbSendToBack.Size = new System.Drawing.Size(23, 22);
			this.tsbSendToBack.Text = "Send To Back";
			this.tsbSendToBack.Click += new System.EventHandler(this.tsbSendToBack_Click);
			// 
			// PD
			// 
			this.PD.AllowPrintToFile = false;
			this.PD.UseEXDialog = true;
			// 
			// SFD
			// 
			this.SFD.Filter = "Designer File (*.hds)|*.hds";
			// 
			// miSave
			// 
			this.miSave.Image = global::CSDesignerBox.Properties.Resources.btnSave;
			this.miSave.Name = "miSave";
			this.miSave.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.S)));
			this.miSave.Size = new System.Drawing.Size(158, 22);
			this.miSave.Text = "&Save";
			this.miSave.Click += new System.EventHandler(this.miSave_Click);
			// 
			// miOpen
			// 
			this.miOpen.Image = global::CSDesignerBox.Properties.Resources.btnOpen;
			this.miOpen.Name = "miOpen";
			this.miOpen.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.O)));
			this.miOpen.Size = new System.Drawing.Size(158, 22);
			this.miOpen.Text = "&Open ...";
			this.miOpen.Click += new System.EventHandler(this.miOpen_Click);
			// 
			// miNew
			// 
			this.miNew.Name = "miNew";
			this.miNew.ShortcutKeys = ((System.Windows.Forms.Keys)((System.Windows.Forms.Keys.Control | System.Windows.Forms.Keys.N)));
			this.miNew.Size = new System.Drawing.Size(158, 22);
			this.miNew.Text = "&New";
			this.miNew.Click += new System.EventHandler(this.miNew_Click);
			// 
			// MenuBar
			// 
			this.MenuBar.Items.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miFile});
			this.MenuBar.Location = new System.Drawing.Point(0, 0);
			this.MenuBar.Name = "MenuBar";
			this.MenuBar.Size = new System.Drawing.Size(484, 24);
			this.MenuBar.TabIndex = 4;
			this.MenuBar.Text = "MenuStrip1";
			// 
			// miFile
			// 
			this.miFile.DropDownItems.AddRange(new System.Windows.Forms.ToolStripItem[] {
            this.miNew,
            this.miOpen,
            this.miSave,
            this.miSaveAs,
            this.miExport,
            this.miPrint,
            toolStripMenuItem1,
            this.miExit});
			this.miFile.Name = "miFile";
			this.miFile.Size = new System.Drawing.Size(55, 20);
			this.miFile.Text = "   &File   ";
			// 
			// miExit
			// 
			this.miExit.Name = "miExit";
			this.miExit.Size = new System.Drawing.Size(158, 22);
			this.miExit.Text = "E&xit";
			this.miExit.Click += new System.EventHandler(this.miExit_Click);
			// 
			// frmMain
			// 
			this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(484, 264);
			this.Controls.Add(this.SplitContainer1);
			this.Controls.Add(this.ToolBox);
			this.Controls.Add(this.ToolBar);
			this.Controls.Add(this.MenuBar);
			this.Name = "frmMain";
			this.Text = "HDesigner (80% Beta)";
			this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
			this.SplitContainer1.Panel1.ResumeLayout(false);
			this.SplitContainer1.Panel1.PerformLayout();
			this.SplitContainer1.Panel2.ResumeLayout(false);
			this.SplitContainer1.Panel2.PerformLayout();
			this.SplitContainer1.ResumeLayout(false);
			this.miRightClick.ResumeLayout(false);
			((System.ComponentModel.ISupportInitialize)(this.f_Zoom_2)).EndInit();
			((System.ComponentModel.ISupportInitialize)(this.f_Zoom_1)).EndInit();
			this.ToolBox.ResumeLayout(false);
			this.ToolBox.PerformLayout();
			this.ToolBar.ResumeLayout(false);
			this.ToolBar.PerformLayout();
			this.MenuBar.ResumeLayout(false);
			this.MenuBar.PerformLayout();
			this.ResumeLayout(false);
			this.PerformLayout();

		}

		#endregion

		private HNet.Windows.Forms.DesignerBox DBox;
		private System.Windows.Forms.ContextMenuStrip miRightClick;
		private System.Windows.Forms.ToolStripMenuItem miRC_Delete;
		private System.Windows.Forms.SplitContainer SplitContainer1;
		private System.Windows.Forms.PropertyGrid f_LayerProperty;
		private System.Windows.Forms.ComboBox f_LayerList;
		internal System.Windows.Forms.ToolStripMenuItem miPrint;
		private System.Windows.Forms.ToolStripMenuItem miSaveAs;
		internal System.Windows.Forms.ToolStripMenuItem miExport;
		private System.Windows.Forms.ToolStrip ToolBox;
		private System.Windows.Forms.ToolStripButton tsb_Layer;
		private System.Windows.Forms.NumericUpDown f_Zoom_2;
		private System.Windows.Forms.TrackBar f_Zoom_1;
		private System.Windows.Forms.Control Control1;
		internal System.Windows.Forms.ToolStripButton tsbBringToFront;
		internal System.Windows.Forms.ToolStripButton tsbSendToBack;
		private System.Windows.Forms.ToolStrip ToolBar;
		private System.Windows.Forms.OpenFileDialog OFD;
		private System.Windows.Forms.PrintDialog PD;
		private System.Windows.Forms.SaveFileDialog SFD;
		private System.Windows.Forms.ToolStripMenuItem miSave;
		private System.Windows.Forms.ToolStripMenuItem miOpen;
		private System.Windows.Forms.ToolStripMenuItem miNew;
		private System.Windows.Forms.MenuStrip MenuBar;
		private System.Windows.Forms.ToolStripMenuItem miFile;
		private System.Windows.Forms.ToolStripMenuItem miExit;
	}
}
