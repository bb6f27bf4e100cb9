' Hosts a designer surface, DBox, that draws and edits the layers of the DesignerBoxManager held
' in m_Manager, and connects the menus, toolbar, context menu, zoom controls and property grid to
' that manager. m_Manager and m_Filename are shared by every handler. New and Open replace the
' manager, so each must assign the new one to DBox.Manager or the surface keeps drawing the old
' one. Save and Save As both write through FileSave to m_Filename. At startup a file named
' file-save.hds in the application folder is loaded if it exists.
Imports System.IO
Imports HNet.Collections.Generic
Imports HNet.Windows.Forms

Public Class frmMain

#Region " Constants "

    Private Const SAVE_FILTER_HDS As String = "Designer File (*.hds)|*.hds"

    Private Const SAVE_FILTER_PNG As String = "Picture File (*.png)|*.png"

    ''' <summary>
    ''' Passed as the first argument to Manager.Export when a PNG is exported.
    ''' </summary>
    Private Shared ReadOnly EXPORT_DPI As New HNet.Drawing.SPoint(500, 500)

#End Region

#Region " Constructors "
    ''' <summary>
    ''' The m_Manager field initializer has run before this body, so DBox gets a blank manager
    ''' first. A failed auto-load shows a message and keeps that blank manager.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Set DesignerBox's layer manager.
        Me.DBox.Manager = m_Manager

        ' Auto loading.
        Dim SaveFilename As String = Path.Combine(Application.StartupPath, "file-save.hds")
        ' For example, an application in C:\App looks for C:\App\file-save.hds.
        If File.Exists(SaveFilename) Then
            m_Filename = SaveFilename
            ' Open a designerbox file.
            FileOpen()
        End If
    End Sub
#End Region

#Region " Menu Click "
    ''' <summary>
    ''' Assigning a new manager to the WithEvents field moves the SelectionChanged handler to it.
    ''' Clearing the filename makes the next Save go through Save As.
    ''' </summary>
    Private Sub miNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miNew.Click
        ' Create new layer manager.
        m_Manager = New DesignerBoxManager()
        m_Manager.BackColor = Color.White
        Me.DBox.Manager = m_Manager

        ' Set filename as null.
        m_Filename = Nothing
    End Sub

    ''' <summary>
    ''' Save As sets m_Filename and then calls FileSave, so an unnamed document is named once and
    ''' saved directly afterwards.
    ''' </summary>
    Private Sub miSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSave.Click
        If (String.IsNullOrEmpty(m_Filename)) Then
            ' Invoke SaveAs first.
            Me.miSaveAs.PerformClick()
        Else
            FileSave()
        End If
    End Sub

    Private Sub miSaveAs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miSaveAs.Click
        ' The filter is set on each use because the same dialog is also used with the PNG filter
        ' for export.
        Me.SFD.Filter = SAVE_FILTER_HDS
        If Me.SFD.ShowDialog(Me) = DialogResult.OK Then
            If String.IsNullOrEmpty(SFD.FileName) Then
                Return
            End If
            ' A cancelled dialog leaves the current filename unchanged.
            m_Filename = SFD.FileName
            FileSave()
        End If
    End Sub

    Private Sub miOpen_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miOpen.Click
        If Me.OFD.ShowDialog(Me) = DialogResult.OK Then
            If (String.IsNullOrEmpty(OFD.FileName)) Then
                Return
            End If
            m_Filename = OFD.FileName
            FileOpen()
        End If
    End Sub

    Private Sub miPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miPrint.Click
        Using PrintDocument As New HNet.Drawing.Printing.DesignerBoxPrintDocument()
            ' Set manager.
            Me.PD.Document = PrintDocument
            ' PD.Document is cleared on both paths, so the dialog holds no reference to the
            ' document once the Using block disposes it.
            PrintDocument.Manager = Me.m_Manager
            ' Set printing dialog.
            If PD.ShowDialog(Me) <> Windows.Forms.DialogResult.OK Then
                PD.Document = Nothing
                Return
            End If
            PD.Document = Nothing
            PrintDocument.Print()
        End Using
    End Sub

    Private Sub miExport_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles miExport.Click
        Try
            Me.SFD.Filter = SAVE_FILTER_PNG
            ' OrElse skips the filename check when the dialog was cancelled.
            If (Me.SFD.ShowDialog(Me) <> Windows.Forms.DialogResult.OK OrElse _
                String.IsNullOrEmpty(Me.SFD.FileName)) Then
                Return
            End If

            Dim ExportFilename As String = Me.SFD.FileName

            ' Any existing file at the chosen path is removed first. A failure in the delete or
            ' the export is reported in a message box.
            If (File.Exists(ExportFilename)) Then
                File.Delete(ExportFilename)
            End If

            ' The image returned by Export is disposed once it is written.
            Using BMP As Image = Me.m_Manager.Export(EXPORT_DPI, True)
                BMP.Save(ExportFilename, System.Drawing.Imaging.ImageFormat.Png)
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " RightClick Control "
    Private Sub miRightClick_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles miRightClick.Opening
        ' With nothing selected the context menu does not open, so Delete is offered only when
        ' there is something to delete.
        e.Cancel = (Me.m_Manager.SelectedLayers.Count <= 0)
    End Sub

    ''' <summary>
    ''' Also reached from the Delete key through DBox_KeyUp. The selection is copied to an array, so
    ''' the selection collection itself is not enumerated while layers are disposed. The surface is
    ''' redrawn once after all disposals, and then the selection is cleared.
    ''' </summary>
    Private Sub miRC_Delete_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles miRC_Delete.Click
        ' Get selected layers.
        Dim LayerArray As DesignerBoxLayer() = Me.m_Manager.SelectedLayers.ToArray()

        If (LayerArray Is Nothing) Then
            Return
        End If

        ' Dispose the selected layers.
        For Each L As DesignerBoxLayer In LayerArray
            L.Dispose()
        Next

        ' Invalidate.
        Me.m_Manager.Invalidate(False)

        ' Clear the selection.
        Me.m_Manager.SelectedLayers.Clear()
    End Sub

    Private Sub miExit_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles miExit.Click
        Me.Close()
    End Sub

#End Region

#Region " Manager SelectChanged "
    Private Sub m_Manager_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles m_Manager.SelectionChanged
        ' The property grid edits all selected layers together. An empty selection gives an empty
        ' array.
        f_LayerProperty.SelectedObjects = Me.m_Manager.SelectedLayers.ToArray()
    End Sub
#End Region

#Region " KeyBoard KeyUp "
    Private Sub DBox_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DBox.KeyUp
        If e.KeyCode = Keys.Delete Then
            Me.miRC_Delete.PerformClick()
        End If
    End Sub

#End Region

#Region " Zoom Value Changed "
    ''' <summary>
    ''' The two zoom controls mirror each other. Setting f_Zoom_2 raises its own handler, which
    ''' finds the values equal and stops, so the manager's Zoom is set once per change. For example,
    ''' f_Zoom_1 set to 150 makes f_Zoom_2 150, and the second handler does nothing.
    ''' </summary>
    Private Sub f_Zoom_1_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles f_Zoom_1.ValueChanged
        If f_Zoom_2.Value <> f_Zoom_1.Value Then
            f_Zoom_2.Value = f_Zoom_1.Value
            Me.m_Manager.Zoom = f_Zoom_1.Value
        End If
    End Sub

    Private Sub f_Zoom_2_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles f_Zoom_2.ValueChanged
        If f_Zoom_1.Value <> f_Zoom_2.Value Then
            ' Decimal.ToInt32 truncates toward zero. A value of 120.7 becomes 120, and the
            ' f_Zoom_1 handler then finds 120 unequal to 120.7 and writes 120 back into f_Zoom_2.
            f_Zoom_1.Value = Decimal.ToInt32(f_Zoom_2.Value)
            Me.m_Manager.Zoom = Decimal.ToInt32(f_Zoom_2.Value)
        End If
    End Sub

#End Region

#Region " Layer Control "
    ''' <summary>
    ''' A plain click adds the layer straight to the manager, without a drag.
    ''' </summary>
    Private Sub tsb_Layer_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsb_Layer.Click
        Dim newLayer As New DesignerBoxLayer()
        newLayer.BackColor = Color.Blue
        newLayer.Text = "Hello"
        Me.m_Manager.Layers.Add(newLayer)
    End Sub

    Private Sub tsb_Layer_MouseDown(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tsb_Layer.MouseDown
        ' A left press arms a drag, which starts on the next mouse move.
        m_EnabledDragDrop = (e.Button = MouseButtons.Left)
    End Sub

    Private Sub tsb_Layer_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tsb_Layer.MouseMove
        ' A press that moves on Base Layer drags a new layer, which DBox adds where it is dropped.
        If Not m_EnabledDragDrop Then
            Return
        End If
        ' The flag is cleared before the drag so that each press starts at most one DoDragDrop.
        m_EnabledDragDrop = False
        Dim newLayer As New DesignerBoxLayer()
        newLayer.BackColor = Color.Blue
        newLayer.Text = "Hello"
        Me.ToolBox.DoDragDrop(newLayer, DragDropEffects.Copy)
    End Sub

    Private Sub tsb_Layer_MouseUp(ByVal sender As Object, ByVal e As MouseEventArgs) Handles tsb_Layer.MouseUp
        ' A press released without moving only disarms the drag, and the Click handler adds the
        ' layer instead.
        m_EnabledDragDrop = False
    End Sub

    Private Sub tsbBringToFront_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tsbBringToFront.Click
        For Each Layer As DesignerBoxLayer In Me.m_Manager.SelectedLayers
            Layer.BringToFront()
        Next
        ' Invalidate.
        Me.m_Manager.Invalidate(False)
    End Sub

    Private Sub tsbSendToBack_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles tsbSendToBack.Click
        For Each Layer As DesignerBoxLayer In Me.m_Manager.SelectedLayers
            Layer.SendToBack()
        Next
        ' Invalidate.
        Me.m_Manager.Invalidate(False)
    End Sub
#End Region

#Region " File Function "
    Private Sub FileSave()
        If String.IsNullOrEmpty(m_Filename) Then
            Return
        End If

        Try
            ' The old file is deleted because FileMode.OpenOrCreate does not truncate. Otherwise a
            ' shorter save would leave bytes from the previous, longer file at its end.
            If File.Exists(m_Filename) Then
                File.Delete(m_Filename)
            End If

            Using FS As New FileStream(m_Filename, FileMode.OpenOrCreate, FileAccess.Write)
                Me.m_Manager.Save(FS)
            End Using
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub FileOpen()
        If (String.IsNullOrEmpty(m_Filename)) Then
            Return
        End If

        Try
            Using FS As New FileStream(m_Filename, FileMode.Open, FileAccess.Read)
                ' m_Manager and DBox are changed only if Load succeeds. On an error the current
                ' manager stays in place.
                m_Manager = DesignerBoxManager.Load(FS)
            End Using
            ' Set manager.
            Me.DBox.Manager = m_Manager
        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, "Exception", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub
#End Region

#Region " Members "
    ''' <summary>
    ''' WithEvents lets m_Manager_SelectionChanged follow each manager assigned to this field.
    ''' </summary>
    Private WithEvents m_Manager As New DesignerBoxManager()
    Private m_Filename As String
    ''' <summary>
    ''' Set by a left press on the layer button and cleared by the first move or by mouse up.
    ''' </summary>
    Private m_EnabledDragDrop As Boolean

#End Region

#Region " Main Entry Point "

    ''' <summary>
    ''' Windows Forms and OLE drag-and-drop, used by DoDragDrop, need a single-threaded apartment.
    ''' </summary>
    <STAThread()> _
    Public Shared Sub Main()
        Application.EnableVisualStyles()
        Application.Run(New frmMain())
    End Sub

#End Region
End Class
