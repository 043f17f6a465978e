' Handles the main form's menu commands for an OLAP cube that is shown two ways, as a grid and as
' a chart, on the tcOLAP tab control. Offline cube files are loaded into TolapCube1 and bound to
' both TolapGrid1 and TolapChart1, or saved back out compressed or uncompressed. A report view is
' captured from whichever tab is selected as two cViewFields lists, hierarchies and measures.
' SaveCustomReport writes that view to XML and OpenCustomReport reads it back, rebuilding both
' views; SynchronizeView uses the same capture to copy one view's layout into the other.
' strCurrentActiveViewPath and the sbBar2 status panel track the last view file opened or saved.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Linq
Imports System.Windows.Forms
Imports Microsoft.Win32
Imports RadarSoft.WinForms
Imports RadarSoft.CommonChart
Imports RadarSoft.WinForms.Grid
Imports RadarSoft.WinForms.GridChart
Imports RadarSoft.Common
Imports RadarSoft.WinForms.Desktop

Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Variables Member"

    '0. strCurrentActiveViewPath

#End Region

#Region "Windows Form Designer generated code"
#End Region
    ''' <summary>
    ''' Docks tcOLAP just below the tsOLAP toolbar and fills the form down to the status bar. For
    ''' example, a form height of 600, toolbar top 24, toolbar height 25 and status bar 22 gives 600
    ''' - 24 - 25 - 32 - 22 = 497. The resize is skipped while the form is minimized, and any error
    ''' from the size assignments is ignored.
    ''' </summary>
    Private Sub frmMain_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        If Me.WindowState <> FormWindowState.Minimized Then
            On Error Resume Next
            tcOLAP.Top = Me.tsOLAP.Top + Me.tsOLAP.Height
            tcOLAP.Left = 0
            tcOLAP.Width = Me.Width - 6
            tcOLAP.Height = Me.Height - Me.tsOLAP.Top - Me.tsOLAP.Height - 32 - Me.sb.Height
            Err.Clear()
        End If

    End Sub

#Region "File Handler(s) & File Menu Handler(s)"
#Region "Load Cube Handler(s)"
    Private Sub LoadOfflineCubeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadOfflineCubeToolStripMenuItem.Click
        ShowOpenOfflineCubeFile()
    End Sub
    ''' <summary>
    ''' Returns True only when a path was chosen or passed in, the file exists, and loading and
    ''' binding both finished. A cancelled dialog, a missing file or any error leaves the result
    ''' False. A non-empty strCubeFilePath skips the dialog entirely. The cube is deactivated before
    ''' Load and reactivated after it, and only then assigned to the grid and chart.
    ''' </summary>
    Private Function ShowOpenOfflineCubeFile(Optional ByVal strCubeFilePath As String = "") As Boolean
        ' Erl gives the last numeric label reached, so the shared handler can report which step
        ' inside the method failed.
        On Error GoTo Err_Handler

10:     Dim strLoadCubePath As String = ""
        If strCubeFilePath = "" Then
20:         With OpenFileDialog1
30:             .Filter = "Offline Cube file (*.offlinecube)|*.offlinecube"
40:             .FilterIndex = 0
50:             .Multiselect = False
60:
70:             If .ShowDialog() = DialogResult.OK Then
80:                 strLoadCubePath = .FileName
                End If
            End With
        Else
81:         strLoadCubePath = strCubeFilePath
        End If

90:     ShowOpenOfflineCubeFile = False
100:    If strLoadCubePath <> "" Then
110:        If My.Computer.FileSystem.FileExists(strLoadCubePath) Then
150:            ResetGrid()
160:            ResetChart()

250:            TolapCube1.Active = False
240:            TolapCube1.Load(strLoadCubePath)
241:            TolapCube1.Active = True
260:            TolapGrid1.Cube = TolapCube1
270:            TolapGrid1.Refresh()

280:            TolapChart1.Cube = TolapCube1
290:            TolapChart1.Refresh()

310:            ShowOpenOfflineCubeFile = True
            End If
        End If
        ' Without this exit, a successful run would fall into the handler and call it with no
        ' error set.
        Exit Function
Err_Handler:
        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.ShowOpenOfflineCubeFile")
    End Function
#End Region
#Region "Load View Handler(s)"
    Private Sub LoadReportViewFromFileToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LoadReportViewFromFileToolStripMenuItem.Click
        ShowOpenReportViewFromFile()
    End Sub
    ''' <summary>
    ''' Lets the user pick a .olapreport file and passes it to OpenCustomReport. Cancelling, or
    ''' choosing a path that no longer exists, does nothing and shows no message.
    ''' </summary>
    Private Sub ShowOpenReportViewFromFile()
        On Error GoTo Err_Handler
10:     Dim strFileReportViewPath As String = ""

20:     With OpenFileDialog1
30:         .Filter = "OLAP Report View (*.olapreport)|*.olapreport"
40:         .FilterIndex = 0
50:         .Multiselect = False
60:
70:         If .ShowDialog() = DialogResult.OK Then
80:             strFileReportViewPath = .FileName
            End If
        End With
100:    If strFileReportViewPath <> "" Then
110:        If My.Computer.FileSystem.FileExists(strFileReportViewPath) Then
120:            Call OpenCustomReport(strFileReportViewPath)
130:
            End If
140:
        End If

        Exit Sub
Err_Handler:
        Call subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.ShowOpenReportViewFromFile")

    End Sub
    ''' <summary>
    ''' Reads a view file in the layout SaveCustomReport writes: a DIMENSIONS element and a MEASURES
    ''' element whose children each hold one cViewField as text, parsed by FromText. Only the first
    ''' element of each name is read. The grid and chart are rebuilt, and the file becomes the
    ''' current view, only when both lists end up with at least one field; otherwise the file is
    ''' read and then ignored. The chart flag passed on is always False here.
    ''' </summary>
    Public Sub OpenCustomReport(ByVal strFullReportPath As String)
        Dim colHierarchy As New cViewFields
        Dim colMeasure As New cViewFields
        Dim oXMLDoc As New System.Xml.XmlDocument

        Dim subNodeList As System.Xml.XmlNodeList
        Dim subNode As System.Xml.XmlNode

        Dim blnIsChartEnabled As Boolean = False
        Dim lCount As Integer

        On Error GoTo Err_Handler

30:     If My.Computer.FileSystem.FileExists(strFullReportPath) Then
40:         oXMLDoc.Load(strFullReportPath)

            Dim oViewField As cViewField

180:        subNodeList = oXMLDoc.GetElementsByTagName("DIMENSIONS")
190:        If Not subNodeList Is Nothing Then
200:            If subNodeList.Count > 0 Then
210:                lCount = subNodeList.Item(0).ChildNodes().Count
220:                For idx As Integer = 0 To lCount - 1
230:                    subNode = subNodeList.Item(0).ChildNodes.Item(idx)

240:                    oViewField = New cViewField
250:                    oViewField.FromText(subNode.InnerText)
260:                    If Trim(colHierarchy.dicList.Contains(oViewField.DisplayName)) <> "" Then
270:                        colHierarchy.dicList.Add(oViewField, oViewField.DisplayName)
280:
                        End If
290:
                    Next
300:
                End If
310:
            End If

320:        subNodeList = oXMLDoc.GetElementsByTagName("MEASURES")
330:        If Not subNodeList Is Nothing Then
340:            If subNodeList.Count > 0 Then
350:                lCount = subNodeList.Item(0).ChildNodes().Count
360:                For idx As Integer = 0 To lCount - 1
370:                    subNode = subNodeList.Item(0).ChildNodes.Item(idx)

380:                    oViewField = New cViewField
390:                    oViewField.FromText(subNode.InnerText())
400:                    If Trim(colMeasure.dicList.Contains(oViewField.DisplayName)) <> "" Then
420:                        colMeasure.dicList.Add(oViewField, oViewField.DisplayName)
430:
                        End If
                    Next
                End If
            End If

450:        oXMLDoc = Nothing
900:        If colHierarchy.dicList.Count > 0 And colMeasure.dicList.Count > 0 Then
                ' The path is recorded before the views are rebuilt, so it stays set even if a
                ' rebuild raises into the handler below.
                Me.strCurrentActiveViewPath = strFullReportPath
920:            Call ShowReportGridDynamic(colHierarchy, colMeasure, blnIsChartEnabled)
930:            Call ShowReportChartDynamic(colHierarchy, colMeasure, blnIsChartEnabled)
940:
            End If
950:
        End If
960:    colHierarchy = Nothing
970:    colMeasure = Nothing
        Exit Sub
Err_Handler:
990:    subGlobalErrorHandler(Err.Description, Err.Number, Erl, "frmMain.OpenCustomReport")
    End Sub
    ''' <summary>
    ''' Returns the chosen path, or "" when the user cancels, with OverwritePrompt asking before an
    ''' existing file is replaced. On an error the result stays Nothing, which VB string comparison
    ''' treats as equal to "", so callers that test &lt;&gt; "" see it as a cancel.
    ''' </summary>
    Private Function ShowSaveReportViewToFile() As String
        On Error GoTo Err_Handler
10:     Dim strFileSaveReportViewPath As String = ""

20:     With SaveFileDialog1
30:         .Filter = "OLAP Report View (*.olapreport)|*.olapreport"
40:         .FilterIndex = 0
50:
60:         .OverwritePrompt = True
70:         If .ShowDialog() = DialogResult.OK Then
80:             strFileSaveReportViewPath = .FileName
            End If
        End With

100:    ShowSaveReportViewToFile = strFileSaveReportViewPath
        Exit Function
Err_Handler:

        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.ShowSaveReportViewToFile")
    End Function
#End Region
#Region "Save View Handler(s)"
    ''' <summary>
    ''' Always opens the save dialog, because no current path is passed, even when a view file is
    ''' already current.
    ''' </summary>
    Private Sub SaveOLAPViewAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveOLAPViewAsToolStripMenuItem.Click
        Call SaveOLAPViewFile()
    End Sub
    ''' <summary>
    ''' Captures the layout of the selected tab, Chart or Grid, into cViewFields lists and saves it
    ''' via SaveCustomReport. A hierarchy is kept when its State is neither hsUnavailable nor
    ''' hsNone, and its axis and its position on that axis are recorded. Only active measures are
    ''' kept, each with the layout's shared measure position and its index in the owning control's
    ''' Measures collection. DisplayName is the key, so when two fields share a name the first one
    ''' seen wins. A non-empty strCurrentViewPath saves there without asking.
    ''' </summary>
    Private Sub SaveOLAPViewFile(Optional ByVal strCurrentViewPath As String = "")
        'Save report to selected file
        Dim colHierarchy As New cViewFields
        Dim colMeasure As New cViewFields
        Dim strReportFile As String = ""

        ' Both stay Nothing if the selected tab text is neither "Chart" nor "Grid"; the For Each
        ' over Nothing then raises, and control goes to Err_Handler.
        Dim clDimension As RadarSoft.WinForms.TDimensions = Nothing
        Dim clMeasure As RadarSoft.WinForms.TMeasures = Nothing

        Dim blnIsChartEnabled As Boolean = False

        On Error GoTo Err_Handler

10:     If Me.tcOLAP.SelectedTab.Text = "Chart" Then
20:         clDimension = Me.TolapChart1.Dimensions
30:         clMeasure = Me.TolapChart1.Measures
35:         blnIsChartEnabled = True
40:
        ElseIf Me.tcOLAP.SelectedTab.Text = "Grid" Then
50:         clDimension = Me.TolapGrid1.Dimensions
60:         clMeasure = Me.TolapGrid1.Measures
65:         blnIsChartEnabled = False
70:
        End If

        'Add Another Loop for CLGrid.Dimensions start
100:    For Each Dimension As RadarSoft.WinForms.TDimension In clDimension
110:        For Each hier As RadarSoft.WinForms.THierarchy In Dimension.Hierarchies

120:            If hier.State <> THierarchyState.hsUnavailable And hier.State <> THierarchyState.hsNone Then
121:                Dim ofield As New cViewField

122:                With ofield
123:                    .DisplayName = hier.DisplayName

124:                    If Dimension.Grid.AxesLayout.ColumnAxis.Contains(hier) Then
125:                        .IsColumnField = True
126:                        .IndexNumber = Dimension.Grid.AxesLayout.ColumnAxis.IndexOf(hier)
127:
                        ElseIf Dimension.Grid.AxesLayout.RowAxis.Contains(hier) Then
128:                        .IsColumnField = False
129:                        .IndexNumber = Dimension.Grid.AxesLayout.RowAxis.IndexOf(hier)
                        End If

                    End With
130:                If Not colHierarchy.dicList.Contains(ofield.DisplayName) Then
140:                    colHierarchy.dicList.Add(ofield, ofield.DisplayName)
150:
                    End If
170:
                End If
180:
            Next
190:
        Next

200:    For Each Mea As RadarSoft.WinForms.TMeasure In clMeasure
            Dim oField As cViewField

210:        If Mea.IsActive Then
211:            Dim iMeasurePosition As Int32 = Mea.Grid.AxesLayout.MeasurePosition

212:            oField = New cViewField
213:            With oField
214:                .DisplayName = Mea.DisplayName
215:                .MeasurePosition = iMeasurePosition
216:                If Not Mea.Visible Then
217:                    .IsColumnField = True
218:
                    Else
219:                    .IsColumnField = False
220:
                    End If
221:                If blnIsChartEnabled Then
222:                    .IndexNumber = Me.TolapChart1.Measures.IndexOf(Mea)
                    Else
224:                    .IndexNumber = Me.TolapGrid1.Measures.IndexOf(Mea)
                    End If

                End With

230:            If Not colMeasure.dicList.Contains(oField.DisplayName) Then
240:                colMeasure.dicList.Add(oField, oField.DisplayName)
250:
                End If
260:
            End If
270:
        Next


290:    If colHierarchy.dicList.Count > 0 And colMeasure.dicList.Count > 0 Then
            ' Reached only when both lists are non-empty, so an empty layout never opens the
            ' dialog or writes a file.
            If strCurrentViewPath <> "" Then
                strReportFile = strCurrentViewPath
            Else
292:            strReportFile = ShowSaveReportViewToFile()
            End If
            ' An empty path means the dialog was cancelled or failed; the current view path and
            ' the status bar then keep their old values.
            If strReportFile <> "" Then
338:            Call SaveCustomReport(strReportFile, colHierarchy, colMeasure, blnIsChartEnabled)

                ' The saved file becomes the current view and is shown in the sbBar2 status panel.
                Me.strCurrentActiveViewPath = strReportFile
                Me.sbBar2.Text = Me.strCurrentActiveViewPath
                Me.sbBar2.Visible = True

            End If
340:
        End If
350:    colHierarchy = Nothing
360:    colMeasure = Nothing
        Exit Sub
Err_Handler:

        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.SaveOLAPViewFile")
    End Sub
#End Region

    ''' <summary>
    ''' Writes an xml declaration and an OSAVIEW root carrying namespace and schema-location
    ''' attributes. A DIMENSIONS section follows with one DIMENSION per hierarchy, then a MEASURES
    ''' section with one MEASURE per measure, each holding cViewField.ToText(). A section is left
    ''' out when its list is empty, and OpenCustomReport ignores a file that lacks either section.
    ''' An empty path returns before anything is built, and errors are passed to
    ''' subGlobalErrorHandler.
    ''' </summary>
    Public Sub SaveCustomReport(ByVal strFullReportPath As String, ByRef colHierarchy As cViewFields, ByRef colMeasure As cViewFields, ByVal blnChartMode As Boolean)
        Dim oXMLDoc As New System.Xml.XmlDocument
        Dim currentNode As System.Xml.XmlNode

        Dim rootNode As System.Xml.XmlElement
        Dim rootNodeAttr1 As System.Xml.XmlAttribute
        Dim rootNodeAttr2 As System.Xml.XmlAttribute
        Dim rootNodeAttr3 As System.Xml.XmlAttribute

        If strFullReportPath = "" Then Exit Sub

        On Error GoTo Err_Handler

360:    oXMLDoc.AppendChild(oXMLDoc.CreateProcessingInstruction("xml", "version=""1.0"""))

440:    rootNode = oXMLDoc.CreateElement("OSAVIEW")
450:    rootNodeAttr1 = oXMLDoc.CreateAttribute("xmlns")
460:    rootNodeAttr2 = oXMLDoc.CreateAttribute("xmlns:xsi")
470:    rootNodeAttr3 = oXMLDoc.CreateAttribute("xsi:schemaLocation")

480:    rootNode.SetAttribute("xmlns", "http://www.peldenor.com/xml")
490:    rootNode.SetAttribute("xmlns:xsi", "http://www.w3.org/2001/XMLSchema-instance")
500:    rootNode.SetAttribute("xsi:schemaLocation", "http://www.peldenor.com/xml/SCOREPORTS.xsd")
510:    oXMLDoc.AppendChild(rootNode)
        ' rootNode is reused below. Once the OSAVIEW element is appended it stays reachable as
        ' DocumentElement, so the variable can point at each detached section, which is
        ' deep-cloned into the root after it is filled.
        Dim varItem As Object
        Dim oViewField As cViewField
730:    If colHierarchy.dicList.Count > 0 Then
740:        rootNode = oXMLDoc.CreateElement("DIMENSIONS")
750:        For Each varItem In colHierarchy.dicList
760:            oViewField = CType(varItem, cViewField)
770:            If Not oViewField Is Nothing Then
780:                currentNode = rootNode.AppendChild(oXMLDoc.CreateElement("DIMENSION"))
790:                currentNode.InnerText = oViewField.ToText()
800:
                End If
810:
            Next varItem
820:        oXMLDoc.DocumentElement.AppendChild(rootNode.CloneNode(True))
        End If

850:    If colMeasure.dicList.Count > 0 Then
860:        rootNode = oXMLDoc.CreateElement("MEASURES")
870:        For Each varItem In colMeasure.dicList
880:            oViewField = CType(varItem, cViewField)
890:            If Not oViewField Is Nothing Then
900:                currentNode = rootNode.AppendChild(oXMLDoc.CreateElement("MEASURE"))
910:                currentNode.InnerText = oViewField.ToText()
920:
                End If
930:
            Next varItem
940:        oXMLDoc.DocumentElement.AppendChild(rootNode.CloneNode(True))
950:
        End If
960:    oXMLDoc.Save(strFullReportPath)
970:    Exit Sub
Err_Handler:

        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.SaveCustomReport")
    End Sub

    ''' <summary>
    ''' The uncompressed menu item passes True; GenerateOfflineCube uses the default, which is
    ''' compressed.
    ''' </summary>
    Private Sub SaveCubeUncompressedToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveCubeUncompressedToolStripMenuItem.Click
        Call ShowSaveOfflineCubeToFile(True)
    End Sub
    ''' <summary>
    ''' Saves the loaded cube to a user-chosen .offlinecube file, compressed unless blnUnCompressed
    ''' is True. Both choices use the same extension and differ only in the filter caption. Returns
    ''' the chosen path, or "" when the user cancels or the cube is not active; in the inactive case
    ''' no dialog is shown.
    ''' </summary>
    Private Function ShowSaveOfflineCubeToFile(Optional ByVal blnUnCompressed As Boolean = False) As String
        On Error GoTo Err_Handler
        'Check if cube is active
        If Not Me.TolapCube1.Active Then
            Return ""
        End If
10:     Dim strSaveCubePath As String = ""
20:     With SaveFileDialog1
            If blnUnCompressed Then
30:             .Filter = "Offline Uncompressed Cube file (*.offlinecube)|*.offlinecube"
            Else
                .Filter = "Offline Compressed Cube file (*.offlinecube)|*.offlinecube"
            End If

40:         .FilterIndex = 0
50:
60:         .OverwritePrompt = True
70:         If .ShowDialog() = DialogResult.OK Then
80:             strSaveCubePath = .FileName
            End If
        End With

100:    ShowSaveOfflineCubeToFile = strSaveCubePath
120:    If strSaveCubePath <> "" Then
            If Not blnUnCompressed Then
130:            Call Me.TolapCube1.SaveCompressed(strSaveCubePath)
            Else
                Call Me.TolapCube1.SaveUncompressed(strSaveCubePath)
            End If
140:
        End If

        Exit Function
Err_Handler:

        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.ShowSaveOfflineCubeToFile")
    End Function

    Private Sub GenerateOfflineCubeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles GenerateOfflineCubeToolStripMenuItem.Click
        Call ShowSaveOfflineCubeToFile()
    End Sub
    ''' <summary>
    ''' Clears both views, detaches the cube's data source and deactivates the cube. Unlike
    ''' EmptyGridChartReset, it leaves strCurrentActiveViewPath and the status panel unchanged.
    ''' Errors are ignored, so each remaining step still runs.
    ''' </summary>
    Private Sub CloseCubeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseCubeToolStripMenuItem.Click
        On Error Resume Next
        ResetGrid()
        ResetChart()
        TolapCube1.DataSource = Nothing
        TolapCube1.Active = False
        Err.Clear()
    End Sub
    Private Sub ExitToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        Call SubEnd()
    End Sub
    ''' <summary>
    ''' Tears the form down in order. It drops the two dialog-form references, clears both views and
    ''' their cube-structure trees, and detaches the cube's data source. It then disposes the grid,
    ''' chart and cube before the form itself. With Resume Next each step is tried even if an
    ''' earlier one fails.
    ''' </summary>
    Private Sub SubEnd()
        On Error Resume Next
        If Not frmErrorReport Is Nothing Then frmErrorReport = Nothing
        If Not frmReportName Is Nothing Then frmReportName = Nothing
        'Disconnect from cube
        ResetGrid()
        ResetChart()
        Me.TolapChart1.CubeStructureTree.Nodes.Clear()
        Me.TolapGrid1.CubeStructureTree.Nodes.Clear()
        Me.TolapCube1.DataSource = Nothing

        'Release objects from memory
        Me.TolapGrid1.Dispose()
        Me.TolapChart1.Dispose()
        Me.TolapCube1.Dispose()

        Me.Dispose()
        Me.Finalize()
        Err.Clear()
    End Sub
#End Region
#Region "View Handler(s)"

#Region "Empty Grid & Chart Handler(s)"
    Private Sub EmptyChartGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EmptyChartGridToolStripMenuItem.Click
        Call EmptyGridChartReset()
    End Sub
    ''' <summary>
    ''' Clears both views and forgets the current view file, hiding the status panel that showed it.
    ''' The cube's Active and DataSource are not touched here.
    ''' </summary>
    Private Sub EmptyGridChartReset()
        On Error Resume Next
        Me.strCurrentActiveViewPath = ""
        Me.sbBar2.Text = ""
        Me.sbBar2.Visible = False
        ResetGrid()
        ResetChart()
        Err.Clear()
    End Sub
#End Region
#Region "Synchronize Grid & Chart Handler(s)"
    Private Sub SynchronizeChartGridToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SynchronizeChartGridToolStripMenuItem.Click
        Call SynchronizeView()
    End Sub
    ''' <summary>
    ''' Copies the selected tab's layout into the other view, capturing hierarchies and measures
    ''' exactly as SaveOLAPViewFile does. From the chart it rebuilds the grid and selects tab index
    ''' 0; from the grid it rebuilds the chart and selects index 1. Nothing changes unless both
    ''' lists have at least one field. The flag passed on is True when the source was the chart.
    ''' </summary>
    Private Sub SynchronizeView()
        'Reload view to another object
        Dim colHierarchy As New cViewFields
        Dim colMeasure As New cViewFields

        Dim clDimension As RadarSoft.WinForms.TDimensions = Nothing
        Dim clMeasure As RadarSoft.WinForms.TMeasures = Nothing

        Dim blnIsChartEnabled As Boolean = False

        On Error GoTo Err_Handler

10:     If Me.tcOLAP.SelectedTab.Text = "Chart" Then
20:         clDimension = Me.TolapChart1.Dimensions
30:         clMeasure = Me.TolapChart1.Measures
35:         blnIsChartEnabled = True
40:
        ElseIf Me.tcOLAP.SelectedTab.Text = "Grid" Then
50:         clDimension = Me.TolapGrid1.Dimensions
60:         clMeasure = Me.TolapGrid1.Measures
65:         blnIsChartEnabled = False
70:
        End If


        'Source DIM Add
        'Add Another Loop for CLGrid.Dimensions start
100:    For Each Dimension As RadarSoft.WinForms.TDimension In clDimension
110:        For Each hier As RadarSoft.WinForms.THierarchy In Dimension.Hierarchies

120:            If hier.State <> THierarchyState.hsUnavailable And hier.State <> THierarchyState.hsNone Then
121:                Dim ofield As New cViewField

122:                With ofield
123:                    .DisplayName = hier.DisplayName

124:                    If Dimension.Grid.AxesLayout.ColumnAxis.Contains(hier) Then
125:                        .IsColumnField = True
126:                        .IndexNumber = Dimension.Grid.AxesLayout.ColumnAxis.IndexOf(hier)
127:
                        ElseIf Dimension.Grid.AxesLayout.RowAxis.Contains(hier) Then
128:                        .IsColumnField = False
129:                        .IndexNumber = Dimension.Grid.AxesLayout.RowAxis.IndexOf(hier)
                        End If

                    End With
130:                If Not colHierarchy.dicList.Contains(ofield.DisplayName) Then
140:                    colHierarchy.dicList.Add(ofield, ofield.DisplayName)
150:
                    End If
170:
                End If
180:
            Next
190:
        Next

200:    For Each Mea As RadarSoft.WinForms.TMeasure In clMeasure
            Dim oField As cViewField

210:        If Mea.IsActive Then
211:            Dim iMeasurePosition As Int32 = Mea.Grid.AxesLayout.MeasurePosition

212:            oField = New cViewField
213:            With oField
214:                .DisplayName = Mea.DisplayName
215:                .MeasurePosition = iMeasurePosition
216:                If Not Mea.Visible Then
217:                    .IsColumnField = True
218:
                    Else
219:                    .IsColumnField = False
220:
                    End If
221:                If blnIsChartEnabled Then
222:                    .IndexNumber = Me.TolapChart1.Measures.IndexOf(Mea)
223:
                    Else
224:                    .IndexNumber = Me.TolapGrid1.Measures.IndexOf(Mea)
225:
                    End If
226:
                End With

230:            If Not colMeasure.dicList.Contains(oField.DisplayName) Then
240:                colMeasure.dicList.Add(oField, oField.DisplayName)
250:
                End If
260:
            End If
270:
        Next


400:    If colHierarchy.dicList.Count > 0 And colMeasure.dicList.Count > 0 Then
401:        If blnIsChartEnabled Then
402:            Call ShowReportGridDynamic(colHierarchy, colMeasure, blnIsChartEnabled)
403:            Me.tcOLAP.SelectedIndex = 0
            Else
410:            Call ShowReportChartDynamic(colHierarchy, colMeasure, blnIsChartEnabled)
411:            Me.tcOLAP.SelectedIndex = 1
            End If
420:
        End If
430:    colHierarchy = Nothing
440:    colMeasure = Nothing
        Exit Sub
Err_Handler:

        subGlobalErrorHandler(Err.Description, Err.Number, Erl, "fMain.SynchronizeView")
    End Sub

#End Region

#End Region
#Region "Public Defined User Interface Settings"
    ''' <summary>
    ''' Writes the grid and chart layouts as XML files in the settings folder; OpenUISettings reads
    ''' the same two paths back. Any error is ignored, so a failed save never reaches the caller.
    ''' </summary>
    Private Sub SaveUISettings()
        On Error Resume Next

1:      Dim strGridUIPath As String = fncClearEndSlash(GetSettingsFolder()) & "\" & CONT_GRID_UI_SETTINGS_FILE
2:      Dim strChartUIPath As String = fncClearEndSlash(GetSettingsFolder()) & "\" & CONT_CHART_UI_SETTINGS_FILE

3:      TolapGrid1.SaveAsXml(strGridUIPath)
4:      TolapChart1.SaveAsXml(strChartUIPath)
        Err.Clear()

    End Sub
    ''' <summary>
    ''' Restores each control's layout only when its file exists, so when no settings have been
    ''' saved yet the current layout is kept. Errors are ignored.
    ''' </summary>
    Private Sub OpenUISettings()
        On Error Resume Next
1:      Dim strGridUIPath As String = fncClearEndSlash(GetSettingsFolder()) & "\" & CONT_GRID_UI_SETTINGS_FILE
2:      Dim strChartUIPath As String = fncClearEndSlash(GetSettingsFolder()) & "\" & CONT_CHART_UI_SETTINGS_FILE

3:      If My.Computer.FileSystem.FileExists(strGridUIPath) Then
4:          TolapGrid1.LoadDockFrom(strGridUIPath)
5:
        End If
6:
7:      If My.Computer.FileSystem.FileExists(strChartUIPath) Then
8:          TolapChart1.LoadDockFrom(strChartUIPath)
9:
        End If
10:     Err.Clear()
    End Sub
    ''' <summary>
    ''' Comma-separated fields in this order: family name, size in points, style flags and unit.
    ''' GetFontFromString reads them back in the same order.
    ''' </summary>
    Private Function FontToString(ByVal oFont As Font) As String
        ' If oFont is Nothing or a property read fails, the error is skipped and the result is
        ' Nothing.
        On Error Resume Next
1:      FontToString = oFont.FontFamily.Name & "," & oFont.SizeInPoints & "," & CInt(oFont.Style) & "," & oFont.Unit
        Err.Clear()
    End Function
    ''' <summary>
    ''' Splits the four fields that FontToString writes and builds a Font from them; the size goes
    ''' through CInt and is rounded. For example, "Arial,9.75,1,3" gives Arial at size 10, style 1
    ''' (Bold), unit 3 (GraphicsUnit.Point). Fewer than four fields, or a non-numeric one, leaves
    ''' the result Nothing.
    ''' </summary>
    Private Function GetFontFromString(ByVal strFontString As String) As Font
        On Error Resume Next
        Dim strFontProperties As Object = Split(strFontString, ",")
        GetFontFromString = New Font(CStr(strFontProperties(0)), CInt(strFontProperties(1)), CInt(strFontProperties(2)), CInt(strFontProperties(3)))
        Err.Clear()
    End Function

    ''' <summary>
    ''' Stores one grid setting as a named string value under the current user's grid-settings key.
    ''' WriteChartSettings uses a sibling key, so the same name can hold separate values for the
    ''' grid and the chart. Failures are ignored.
    ''' </summary>
    Private Sub WriteGridSettings(ByVal strFieldName As String, ByVal strValue As String)
        On Error Resume Next

        mRegistry.WriteToRegistry(RegistryHive.CurrentUser, "Software\PeldeNor\OSS\GridSettings", strFieldName, strValue)
        Err.Clear()
    End Sub
    Private Sub WriteChartSettings(ByVal strFieldName As String, ByVal strValue As String)
        On Error Resume Next

        mRegistry.WriteToRegistry(RegistryHive.CurrentUser, "Software\PeldeNor\OSS\ChartSettings", strFieldName, strValue)
        Err.Clear()
    End Sub
#End Region
End Class
