<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.DBox = New HNet.Windows.Forms.DesignerBox()
        Me.miRightClick = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.miRC_Delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.f_LayerProperty = New System.Windows.Forms.PropertyGrid()
        Me.f_LayerList = New System.Windows.Forms.ComboBox()
        Me.Control1 = New System.Windows.Forms.Control()
        Me.f_Zoom_2 = New System.Windows.Forms.NumericUpDown()
        Me.f_Zoom_1 = New System.Windows.Forms.TrackBar()
        Me.MenuBar = New System.Windows.Forms.MenuStrip()
        Me.miFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.miNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.miOpen = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSave = New System.Windows.Forms.ToolStripMenuItem()
        Me.miSaveAs = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExport = New System.Windows.Forms.ToolStripMenuItem()
        Me.miPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.miExit = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolBox = New System.Windows.Forms.ToolStrip()
        Me.tsb_Layer = New System.Windows.Forms.ToolStripButton()
        Me.OFD = New System.Windows.Forms.OpenFileDialog()
        Me.SFD = New System.Windows.Forms.SaveFileDialog()
        Me.PD = New System.Windows.Forms.PrintDialog()
        Me.ToolBar = New System.Windows.Forms.ToolStrip()
        Me.tsbBringToFront = New System.Windows.Forms.ToolStripButton()
        Me.tsbSendToBack = New System.Windows.Forms.ToolStripButton()
        ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.miRightClick.SuspendLayout()
        CType(Me.f_Zoom_2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.f_Zoom_1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuBar.SuspendLayout()
        Me.ToolBox.SuspendLayout()
        Me.ToolBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripMenuItem1
        '
        ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        ToolStripMenuItem1.Size = New System.Drawing.Size(155, 6)
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(83, 49)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.AutoScroll = True
        Me.SplitContainer1.Panel1.Controls.Add(Me.DBox)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.f_LayerProperty)
        Me.SplitContainer1.Panel2.Controls.Add(Me.f_LayerList)
        Me.SplitContainer1.Panel2.Controls.Add(Me.Control1)
        Me.SplitContainer1.Panel2.Controls.Add(Me.f_Zoom_2)
        Me.SplitContainer1.Panel2.Controls.Add(Me.f_Zoom_1)
        Me.SplitContainer1.Panel2.Padding = New System.Windows.Forms.Padding(4)
        Me.SplitContainer1.Size = New System.Drawing.Size(401, 215)
        Me.SplitContainer1.SplitterDistance = 238
        Me.SplitContainer1.TabIndex = 3
        '
        'DBox
        '
        Me.DBox.AllowDrop = True
        Me.DBox.AutoAddLayerByDragDrop = True
        Me.DBox.AutoSize = True
        Me.DBox.ContextMenuStrip = Me.miRightClick
        Me.DBox.Location = New System.Drawing.Point(2, 2)
        Me.DBox.Manager = Nothing
        Me.DBox.Name = "DBox"
        Me.DBox.Size = New System.Drawing.Size(100, 100)
        Me.DBox.TabIndex = 0
        '
        'miRightClick
        '
        Me.miRightClick.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miRC_Delete})
        Me.miRightClick.Name = "miRightClick"
        Me.miRightClick.Size = New System.Drawing.Size(108, 26)
        '
        'miRC_Delete
        '
        Me.miRC_Delete.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.miRC_Delete.Image = My.Resources.Resources.btnDelete
        Me.miRC_Delete.Name = "miRC_Delete"
        Me.miRC_Delete.Size = New System.Drawing.Size(107, 22)
        Me.miRC_Delete.Text = "Delete"
        '
        'f_LayerProperty
        '
        Me.f_LayerProperty.Dock = System.Windows.Forms.DockStyle.Fill
        Me.f_LayerProperty.Location = New System.Drawing.Point(4, 100)
        Me.f_LayerProperty.Name = "f_LayerProperty"
        Me.f_LayerProperty.Size = New System.Drawing.Size(151, 111)
        Me.f_LayerProperty.TabIndex = 1
        '
        'f_LayerList
        '
        Me.f_LayerList.Dock = System.Windows.Forms.DockStyle.Top
        Me.f_LayerList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.f_LayerList.FormattingEnabled = True
        Me.f_LayerList.Location = New System.Drawing.Point(4, 79)
        Me.f_LayerList.Name = "f_LayerList"
        Me.f_LayerList.Size = New System.Drawing.Size(151, 21)
        Me.f_LayerList.TabIndex = 2
        '
        'Control1
        '
        Me.Control1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Control1.Location = New System.Drawing.Point(4, 69)
        Me.Control1.Name = "Control1"
        Me.Control1.Size = New System.Drawing.Size(151, 10)
        Me.Control1.TabIndex = 6
        Me.Control1.Text = "Control1"
        '
        'f_Zoom_2
        '
        Me.f_Zoom_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.f_Zoom_2.Location = New System.Drawing.Point(4, 49)
        Me.f_Zoom_2.Maximum = New Decimal(New Integer() {500, 0, 0, 0})
        Me.f_Zoom_2.Minimum = New Decimal(New Integer() {10, 0, 0, 0})
        Me.f_Zoom_2.Name = "f_Zoom_2"
        Me.f_Zoom_2.Size = New System.Drawing.Size(151, 20)
        Me.f_Zoom_2.TabIndex = 5
        Me.f_Zoom_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'f_Zoom_1
        '
        Me.f_Zoom_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.f_Zoom_1.LargeChange = 25
        Me.f_Zoom_1.Location = New System.Drawing.Point(4, 4)
        Me.f_Zoom_1.Maximum = 500
        Me.f_Zoom_1.Minimum = 10
        Me.f_Zoom_1.Name = "f_Zoom_1"
        Me.f_Zoom_1.Size = New System.Drawing.Size(151, 45)
        Me.f_Zoom_1.SmallChange = 5
        Me.f_Zoom_1.TabIndex = 4
        Me.f_Zoom_1.TickFrequency = 10
        Me.f_Zoom_1.TickStyle = System.Windows.Forms.TickStyle.TopLeft
        Me.f_Zoom_1.Value = 100
        Me.f_Zoom_2.Value = New Decimal(New Integer() {100, 0, 0, 0})
        '
        'MenuBar
        '
        Me.MenuBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miFile})
        Me.MenuBar.Location = New System.Drawing.Point(0, 0)
        Me.MenuBar.Name = "MenuBar"
        Me.MenuBar.Size = New System.Drawing.Size(484, 24)
        Me.MenuBar.TabIndex = 0
        Me.MenuBar.Text = "MenuStrip1"
        '
        'miFile
        '
        Me.miFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.miNew, Me.miOpen, Me.miSave, Me.miSaveAs, Me.miExport, Me.miPrint, ToolStripMenuItem1, Me.miExit})
        Me.miFile.Name = "miFile"
        Me.miFile.Size = New System.Drawing.Size(55, 20)
        Me.miFile.Text = "   &File   "
        '
        'miNew
        '
        Me.miNew.Name = "miNew"
        Me.miNew.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.miNew.Size = New System.Drawing.Size(158, 22)
        Me.miNew.Text = "&New"
        '
        'miOpen
        '
        Me.miOpen.Image = My.Resources.Resources.btnOpen
        Me.miOpen.Name = "miOpen"
        Me.miOpen.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.miOpen.Size = New System.Drawing.Size(158, 22)
        Me.miOpen.Text = "&Open ..."
        '
        'miSave
        '
        Me.miSave.Image = My.Resources.Resources.btnSave
        Me.miSave.Name = "miSave"
        Me.miSave.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.miSave.Size = New System.Drawing.Size(158, 22)
        Me.miSave.Text = "&Save"
        '
        'miSaveAs
        '
        Me.miSaveAs.Name = "miSaveAs"
        Me.miSaveAs.Size = New System.Drawing.Size(158, 22)
        Me.miSaveAs.Text = "Save &As ..."
        '
        'miExport
        '
        Me.miExport.Name = "miExport"
        Me.miExport.Size = New System.Drawing.Size(158, 22)
        Me.miExport.Text = "Export..."
        '
        'miPrint
        '
        Me.miPrint.Name = "miPrint"
        Me.miPrint.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.miPrint.Size = New System.Drawing.Size(158, 22)
        Me.miPrint.Text = "Print"
        '
        'miExit
        '
        Me.miExit.Name = "miExit"
        Me.miExit.Size = New System.Drawing.Size(158, 22)
        Me.miExit.Text = "E&xit"
        '
        'ToolBox
        '
        Me.ToolBox.Dock = System.Windows.Forms.DockStyle.Left
        Me.ToolBox.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsb_Layer})
        Me.ToolBox.Location = New System.Drawing.Point(0, 49)
        Me.ToolBox.Name = "ToolBox"
        Me.ToolBox.Size = New System.Drawing.Size(83, 215)
        Me.ToolBox.TabIndex = 1
        '
        'tsb_Layer
        '
        Me.tsb_Layer.Image = My.Resources.Resources.btnNewLayer
        Me.tsb_Layer.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsb_Layer.Name = "tsb_Layer"
        Me.tsb_Layer.Size = New System.Drawing.Size(80, 20)
        Me.tsb_Layer.Text = "Base Layer"
        Me.tsb_Layer.ToolTipText = "Base Layer (Please DragDrop ...)"
        '
        'OFD
        '
        Me.OFD.Filter = "Designer File (*.hds)|*.hds"
        '
        'SFD
        '
        Me.SFD.Filter = "Designer File (*.hds)|*.hds"
        '
        'PD
        '
        Me.PD.AllowPrintToFile = False
        Me.PD.UseEXDialog = True
        '
        'ToolBar
        '
        Me.ToolBar.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbBringToFront, Me.tsbSendToBack})
        Me.ToolBar.Location = New System.Drawing.Point(0, 24)
        Me.ToolBar.Name = "ToolBar"
        Me.ToolBar.Size = New System.Drawing.Size(484, 25)
        Me.ToolBar.TabIndex = 1
        '
        'tsbBringToFront
        '
        Me.tsbBringToFront.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbBringToFront.Image = My.Resources.Resources.btnBringToFront
        Me.tsbBringToFront.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbBringToFront.Name = "tsbBringToFront"
        Me.tsbBringToFront.Size = New System.Drawing.Size(23, 22)
        Me.tsbBringToFront.Text = "Bring To Front"
        '
        'tsbSendToBack
        '
        Me.tsbSendToBack.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbSendToBack.Image = My.Resources.Resources.btnSendToBack
        Me.tsbSendToBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSendToBack.Name = "tsbSendToBack"
        Me.tsbSendToBack.Size = New System.Drawing.Size(23, 22)
        Me.tsbSendToBack.Text = "Send To Back"
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(484, 264)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.ToolBox)
        Me.Controls.Add(Me.ToolBar)
        Me.Controls.Add(Me.MenuBar)
        Me.MainMenuStrip = Me.MenuBar
        Me.Name = "frmMain"
        Me.Text = "HDesigner (80% Beta)"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel1.PerformLayout()
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.Panel2.PerformLayout()
        Me.SplitContainer1.ResumeLayout(False)
        Me.miRightClick.ResumeLayout(False)
        CType(Me.f_Zoom_2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.f_Zoom_1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuBar.ResumeLayout(False)
        Me.MenuBar.PerformLayout()
        Me.ToolBox.ResumeLayout(False)
        Me.ToolBox.PerformLayout()
        Me.ToolBar.ResumeLayout(False)
        Me.ToolBar.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Private WithEvents f_LayerProperty As System.Windows.Forms.PropertyGrid
    Private WithEvents f_LayerList As System.Windows.Forms.ComboBox
    Private WithEvents f_Zoom_2 As System.Windows.Forms.NumericUpDown
    Private WithEvents f_Zoom_1 As System.Windows.Forms.TrackBar
    Private WithEvents Control1 As System.Windows.Forms.Control
    Private WithEvents MenuBar As System.Windows.Forms.MenuStrip
    Private WithEvents miFile As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents miOpen As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents miSave As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents miSaveAs As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents DBox As HNet.Windows.Forms.DesignerBox
    Private WithEvents tsb_Layer As System.Windows.Forms.ToolStripButton
    Private WithEvents SFD As System.Windows.Forms.SaveFileDialog
    Private WithEvents PD As System.Windows.Forms.PrintDialog
    Private WithEvents miRC_Delete As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolBar As System.Windows.Forms.ToolStrip
    Private WithEvents miNew As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents miExit As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents ToolBox As System.Windows.Forms.ToolStrip
    Private WithEvents OFD As System.Windows.Forms.OpenFileDialog
    Private WithEvents miExport As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents miPrint As System.Windows.Forms.ToolStripMenuItem
    Private WithEvents miRightClick As System.Windows.Forms.ContextMenuStrip
    Private WithEvents tsbBringToFront As System.Windows.Forms.ToolStripButton
    Private WithEvents tsbSendToBack As System.Windows.Forms.ToolStripButton
    Private WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
End Class
