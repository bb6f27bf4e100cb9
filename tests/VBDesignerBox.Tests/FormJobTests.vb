Imports System.IO
Imports System.Reflection
Imports HNet.Drawing
Imports HNet.Drawing.Printing
Imports HNet.Windows.Forms
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' One test a job, driving the VB frmMain's own controls and handlers as the program joins them.
''' </summary>
Public Class FormJobTests
    Implements IDisposable

    ''' <summary>
    ''' Combines instance, static, public and non-public lookups so reflection can reach the form's
    ''' private handlers and fields as well as the protected overrides on the canvas control.
    ''' </summary>
    Private Const ANY As BindingFlags = BindingFlags.Instance Or BindingFlags.Static Or BindingFlags.Public Or BindingFlags.NonPublic
    ''' <summary>
    ''' xUnit builds a new instance of the class for each test, so every test gets its own form, and
    ''' Dispose closes it afterwards.
    ''' </summary>
    Private ReadOnly m_Form As VBDesignerBox.frmMain

    Public Sub New()
        m_Form = New VBDesignerBox.frmMain()
        ' Showing the form and pumping queued messages with DoEvents lets it finish layout and
        ' painting before any test reads pixels from it.
        m_Form.Show()
        Application.DoEvents()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Form.Dispose()
    End Sub

    ''' <summary>
    ''' A member of the form by name: a WithEvents member is a property, any other a field.
    ''' </summary>
    Private Shared Function [Get](ByVal target As Object, ByVal name As String) As Object
        ' A WithEvents member compiles to a property over a hidden field, so the property lookup
        ' comes first.
        Dim prop As PropertyInfo = target.GetType().GetProperty(name, ANY)
        If prop IsNot Nothing Then
            Return prop.GetValue(target)
        End If
        ' If neither a property nor a field has this name, GetField returns Nothing and the call
        ' throws, which fails the test.
        Return target.GetType().GetField(name, ANY).GetValue(target)
    End Function

    Private Shared Sub [Set](ByVal target As Object, ByVal name As String, ByVal value As Object)
        ' Only fields are looked up here, so this suits plain fields such as m_Filename but not
        ' WithEvents members.
        target.GetType().GetField(name, ANY).SetValue(target, value)
    End Sub

    Private Shared Function [Call](ByVal target As Object, ByVal name As String, ByVal ParamArray args As Object()) As Object
        Dim type As Type = target.GetType()
        ' Private methods declared on a base class are not found from the derived type, so the
        ' loop climbs BaseType until the name resolves. If no type in the chain declares it, the
        ' type becomes Nothing and the loop throws.
        While type.GetMethod(name, ANY) Is Nothing
            type = type.BaseType
        End While
        Return type.GetMethod(name, ANY).Invoke(target, args)
    End Function

    Private ReadOnly Property Manager As DesignerBoxManager
        Get
            ' This is read fresh on each use, so after miNew or FileOpen swap in another manager,
            ' the tests see the current one.
            Return CType([Get](m_Form, "m_Manager"), DesignerBoxManager)
        End Get
    End Property

    Private ReadOnly Property Box As DesignerBox
        Get
            Return CType([Get](m_Form, "DBox"), DesignerBox)
        End Get
    End Property

    Private Sub Click(ByVal handler As String)
        ' Invokes a form handler directly, with the test as sender and empty event arguments, as
        ' if a menu or toolbar item had been clicked.
        [Call](m_Form, handler, Me, EventArgs.Empty)
    End Sub

    Private Shared Function Pixel(ByVal control As Control, ByVal x As Integer, ByVal y As Integer) As Integer
        Using bitmap As New Bitmap(control.Width, control.Height)
            ' Renders the whole control into a bitmap of its own size. x and y are therefore
            ' client coordinates and must lie within Width and Height.
            control.DrawToBitmap(bitmap, New Rectangle(Point.Empty, control.Size))
            Return bitmap.GetPixel(x, y).ToArgb()
        End Using
    End Function

    <Fact>
    Public Sub Start_ShowsAnEmptyWhiteCanvasAtHundredPercent()
        Assert.Same(Manager, Box.Manager)
        Assert.Empty(Manager.Layers)
        ' Pixel (5, 5) of an empty canvas must be the white background.
        Assert.Equal(Color.White.ToArgb(), Pixel(Box, 5, 5))
        Assert.Equal(100, CType([Get](m_Form, "f_Zoom_1"), TrackBar).Value)
        Assert.Equal(100D, CType([Get](m_Form, "f_Zoom_2"), NumericUpDown).Value)
    End Sub

    <Fact>
    Public Sub Start_OpensTheFileSaveBesideTheProgram()
        ' The form looks for this file beside the program when it is constructed. The Finally
        ' block deletes it so the other tests still start with an empty canvas.
        Dim path As String = System.IO.Path.Combine(Application.StartupPath, "file-save.hds")
        Dim saved As New DesignerBoxManager()
        saved.Layers.Add(New DesignerBoxLayer() With {.Text = "beside"})
        Using fs As FileStream = File.Create(path)
            saved.Save(fs)
        End Using
        Try
            ' The form is never shown here, so the loading must happen during construction.
            Using form As New VBDesignerBox.frmMain()
                Dim loaded As DesignerBoxManager = CType([Get](form, "m_Manager"), DesignerBoxManager)
                Assert.Equal("beside", Assert.Single(loaded.Layers).Text)
                Assert.Same(loaded, CType([Get](form, "DBox"), DesignerBox).Manager)
            End Using
        Finally
            File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub AddLayer_DrawsABlueHelloLayer()
        Click("tsb_Layer_Click")

        Dim layer As DesignerBoxLayer = Assert.Single(Manager.Layers)
        Assert.Equal(Color.Blue, layer.BackColor)
        Assert.Equal("Hello", layer.Text)
        ' Samples 5 px inside the new layer's top-left corner to prove the blue fill is actually
        ' painted on the canvas.
        Assert.Equal(Color.Blue.ToArgb(), Pixel(Box, layer.Location.X + 5, layer.Location.Y + 5))
    End Sub

    <Fact>
    Public Sub DragDrop_AddsTheDroppedLayerWhereItFalls()
        Dim layer As New DesignerBoxLayer()
        ' DragEventArgs carries screen coordinates, so canvas point (120, 80) is converted here
        ' and must map back to (120, 80) on drop.
        Dim screen As Point = Box.PointToScreen(New Point(120, 80))
        Dim e As New DragEventArgs(New DataObject(layer), 0, screen.X, screen.Y, DragDropEffects.Copy, DragDropEffects.None)

        ' Calls the overrides in the order the system uses, enter then drop. Enter must accept the
        ' drag by setting Effect to Copy.
        [Call](Box, "OnDragEnter", e)
        Assert.Equal(DragDropEffects.Copy, e.Effect)
        [Call](Box, "OnDragDrop", e)

        Assert.Same(layer, Assert.Single(Manager.Layers))
        Assert.Equal(New Point(120, 80), layer.Location)
    End Sub

    <Fact>
    Public Sub SelectMoveEdit_FillsTheGridMovesTheLayerAndRedrawsAChange()
        Dim grid As PropertyGrid = CType([Get](m_Form, "f_LayerProperty"), PropertyGrid)
        Click("tsb_Layer_Click")
        Dim layer As DesignerBoxLayer = Manager.Layers(0)
        Dim start As Point = layer.Location

        ' Press 5 px inside the layer, then move and release at 45, 25. The offset is (45 − 5, 25
        ' − 5) = (40, 20), so the layer must end at start + (40, 20).
        [Call](Box, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, start.X + 5, start.Y + 5, 0))
        Assert.Same(layer, Assert.Single(grid.SelectedObjects))
        [Call](Box, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 1, start.X + 45, start.Y + 25, 0))
        [Call](Box, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, start.X + 45, start.Y + 25, 0))
        Assert.Equal(start + New Size(40, 20), layer.Location)

        ' Sets the property through its PropertyDescriptor, the same way a PropertyGrid edit does,
        ' and expects the canvas to redraw red.
        System.ComponentModel.TypeDescriptor.GetProperties(layer)("BackColor").SetValue(layer, Color.Red)
        Assert.Equal(Color.Red.ToArgb(), Pixel(Box, layer.Location.X + 5, layer.Location.Y + 5))

        ' At 100% the canvas is 600×400, so (590, 390) is near its bottom-right corner, a spot the
        ' test expects to be empty. Clicking there must clear the selection.
        [Call](Box, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, 590, 390, 0))
        Assert.Empty(grid.SelectedObjects)
    End Sub

    <Fact>
    Public Sub Delete_RemovesTheSelectionAndEmptiesTheGrid()
        Dim opening As New System.ComponentModel.CancelEventArgs()
        ' With nothing selected, the context menu must refuse to open.
        [Call](m_Form, "miRightClick_Opening", Me, opening)
        Assert.True(opening.Cancel)

        Click("tsb_Layer_Click")
        Click("tsb_Layer_Click")
        Manager.SelectedLayers.Add(Manager.Layers(0))
        Manager.SelectedLayers.Add(Manager.Layers(1))
        ' Releasing Delete removes every selected layer and must also clear the selection and the
        ' grid.
        [Call](m_Form, "DBox_KeyUp", Me, New KeyEventArgs(Keys.Delete))

        Assert.Empty(Manager.Layers)
        Assert.Empty(Manager.SelectedLayers)
        Assert.Empty(CType([Get](m_Form, "f_LayerProperty"), PropertyGrid).SelectedObjects)
    End Sub

    <Fact>
    Public Sub BringToFrontAndSendToBack_ReorderTheSelection()
        Click("tsb_Layer_Click")
        Click("tsb_Layer_Click")
        Dim first As DesignerBoxLayer = Manager.Layers(0)
        Dim second As DesignerBoxLayer = Manager.Layers(1)
        Manager.SelectedLayers.Add(first)

        ' Bringing the first layer to front moves it to the end of Layers, and sending it to back
        ' returns it to index 0.
        Click("tsbBringToFront_Click")
        Assert.Equal(New DesignerBoxLayer() {second, first}, Manager.Layers)
        Click("tsbSendToBack_Click")
        Assert.Equal(New DesignerBoxLayer() {first, second}, Manager.Layers)
    End Sub

    <Fact>
    Public Sub Zoom_KeepsBothControlsInStepAndSizesTheCanvas()
        Dim slider As TrackBar = CType([Get](m_Form, "f_Zoom_1"), TrackBar)
        Dim number As NumericUpDown = CType([Get](m_Form, "f_Zoom_2"), NumericUpDown)

        ' Changing either control must update the other one and the manager. The canvas size
        ' scales from 600×400: at 200% it is 1200×800, at 50% it is 300×200.
        number.Value = 200
        Assert.Equal(200, slider.Value)
        Assert.Equal(200, Manager.Zoom)
        Assert.Equal(New Size(1200, 800), Box.Size)

        slider.Value = 50
        Assert.Equal(50D, number.Value)
        Assert.Equal(New Size(300, 200), Box.Size)
    End Sub

    <Fact>
    Public Sub New_GivesAnEmptyWhiteCanvasAndForgetsTheName()
        Click("tsb_Layer_Click")
        ' Gives the form a filename so the test can check that New clears it to Nothing.
        [Set](m_Form, "m_Filename", "old.hds")

        Click("miNew_Click")

        Assert.Empty(Manager.Layers)
        Assert.Equal(Color.White, Manager.BackColor)
        Assert.Same(Manager, Box.Manager)
        Assert.Null([Get](m_Form, "m_Filename"))
    End Sub

    <Fact>
    Public Sub SaveThenOpen_BringsTheDesignBack()
        ' Between save and open, New clears m_Filename, so the test sets the path again before
        ' calling FileOpen with no arguments.
        Dim path As String = System.IO.Path.GetTempFileName()
        Try
            Click("tsb_Layer_Click")
            [Set](m_Form, "m_Filename", path)
            Click("miSave_Click")
            Click("miNew_Click")
            [Set](m_Form, "m_Filename", path)

            [Call](m_Form, "FileOpen")

            Assert.Equal("Hello", Assert.Single(Manager.Layers).Text)
            Assert.Same(Manager, Box.Manager)
        Finally
            File.Delete(path)
        End Try
    End Sub

    <Fact>
    Public Sub Export_DrawsTheDesignAtTheProgramsDpi()
        Click("tsb_Layer_Click")
        ' The DPI is the form's own shared constant, read by reflection, so the expected image
        ' size follows from it and the canvas size.
        Dim dpi As SPoint = CType(GetType(VBDesignerBox.frmMain).GetField("EXPORT_DPI", ANY).GetValue(Nothing), SPoint)

        Using image As Bitmap = CType(Manager.Export(dpi, True), Bitmap)
            Assert.Equal(New Size(3125, 2084), image.Size)
            ' (100, 100) falls inside the scaled layer, while (3000, 2000) near the far corner
            ' must still be the white background.
            Assert.Equal(Color.Blue.ToArgb(), image.GetPixel(100, 100).ToArgb())
            Assert.Equal(Color.White.ToArgb(), image.GetPixel(3000, 2000).ToArgb())
        End Using
    End Sub

    <Fact>
    Public Sub Print_DrawsTheLayersOnThePage()
        Click("tsb_Layer_Click")
        ' The preview controller renders each page to an in-memory image instead of sending it to
        ' a printer.
        Dim preview As New System.Drawing.Printing.PreviewPrintController()
        Using doc As New DesignerBoxPrintDocument()
            doc.Manager = Manager
            doc.PrintController = preview
            doc.Print()
        End Using

        Dim page As System.Drawing.Printing.PreviewPageInfo = Assert.Single(preview.GetPreviewPageInfo())
        Dim found As Boolean = False
        Using bitmap As New Bitmap(page.Image)
            ' Samples every fourth pixel on both axes, enough to hit a filled layer. OrElse skips
            ' further GetPixel calls once blue is found.
            For y As Integer = 0 To bitmap.Height - 1 Step 4
                For x As Integer = 0 To bitmap.Width - 1 Step 4
                    found = found OrElse bitmap.GetPixel(x, y).ToArgb() = Color.Blue.ToArgb()
                Next
            Next
        End Using
        Assert.True(found)
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheWindow()
        ' The Exit handler must close the form, and closing a shown form disposes it.
        Click("miExit_Click")
        Assert.True(m_Form.IsDisposed)
    End Sub
End Class
