Imports Microsoft.Reporting.WinForms
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.CCCRDLLibrary
Imports System.IO
Imports System.Xml
Imports System.Text

''' <summary>
''' A user control to preview indicator icons
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXIndicatorIconPreview
    Inherits UserControl

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

    End Sub

    ''' <summary>
    ''' Initialise the control and preview the report when it is loaded
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub OnLoad(e As EventArgs)
        ' Devel features are decided before the first preview is scheduled. The first preview
        ' appears only after the timer delay.
        MyBase.OnLoad(e)
        InitialiseDevelOnlyFeatures()
        UpdatePreviewWithDelay()
    End Sub

    ''' <summary>
    ''' prepare the local report for loading
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub PrepareReportViewer()

        ' Reset puts the viewer back to its defaults and discards the previous definition, so
        ' every setting below must come after it.
        ReportViewer.Reset()
        If ReportViewer.LocalReport IsNot Nothing Then
            ReportViewer.LocalReport.EnableExternalImages = True
        End If
        ReportViewer.ProcessingMode = ProcessingMode.Local

        ' Create a data source
        Dim MyDataTable As New DataTable
        ' The report definition binds its data by this name, so it must stay in step with the
        ' dataset name in the template resource. The table is empty because the preview shows
        ' icons, not data.
        Dim MyDataSource As New ReportDataSource("DataSet1", MyDataTable)
        ReportViewer.LocalReport.DataSources.Clear()
        ReportViewer.LocalReport.DataSources.Add(MyDataSource)
        ReportViewer.LocalReport.DisplayName = "Test"

    End Sub

    ''' <summary>
    ''' finalise the report viewer
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub FinaliseReportViewer()

        ' These settings and RefreshReport only take effect on a definition that is already
        ' loaded, so this must run after LoadReportDefinition.
        ReportViewer.SetDisplayMode(DisplayMode.PrintLayout)
        ReportViewer.ZoomMode = ZoomMode.FullPage
        ReportViewer.RefreshReport()

    End Sub

    ''' <summary>
    ''' update the preview by building the preview report and then loading report viewer with it
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdatePreview()

        ' Starts as Nothing so the Finally block can tell whether GetPreviewRDL returned before an
        ' exception.
        Dim objRDLTextReader As TextReader = Nothing

        Try
            'get the RDL to preview as a reader, or nothing if it could not be created
            objRDLTextReader = GetPreviewRDL()
            If objRDLTextReader IsNot Nothing Then
                PrepareReportViewer()
                'use the report viewer control to preview the report
                ReportViewer.LocalReport.LoadReportDefinition(objRDLTextReader)
                FinaliseReportViewer()
                ClearStatus()
            Else
                ' Len treats Nothing as 0, so an unset caption falls back to the plain message.
                If Len(CaptionWhenNoIndicatorIconsToPreview) > 0 Then
                    SetStatus("No preview available. " & Me.CaptionWhenNoIndicatorIconsToPreview, False)
                Else
                    SetStatus("No preview available", False)
                End If
            End If
        Catch ex As Exception
            ' Any failure while building or loading the preview is shown in red in the status
            ' label rather than escaping the timer tick.
            SetStatus(ex.Message, True)
        Finally
            ' The viewer has finished reading the definition by now, so the reader is closed on
            ' success, on failure and when there is nothing to preview.
            If objRDLTextReader IsNot Nothing Then objRDLTextReader.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Get or set the caption to use when there are no indicator icons to preview
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CaptionWhenNoIndicatorIconsToPreview() As String

    ''' <summary>
    ''' Get the RDL for the specified indicator icon
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetPreviewRDL_StateIndicator(ByVal IndicatorIcon As FENSALIXIndicatorIconToPreview, ByVal Count As Integer, _
                                                  ByVal LocationLeftCM As Single, ByVal LocationTopCM As Single, _
                                                  ByVal WidthCM As Single, ByVal HeightCM As Single) As String

        Dim objXMLBlock As New XMLBlock
        Dim objRDLWriter As XmlWriter = objXMLBlock.XmlWriter

        Dim objIndicatorIconRow As FENSALIX_Report_Column_IndicatorIconRow = _
            FENSALIXObjectFactory.CreateObject(Of FENSALIX_Report_Column_IndicatorIconDataTable)(Me).CreateReportIndicatorIconRowForPreview(IndicatorIcon.ReportIndicatorIconID, IndicatorIcon.Colour)
        ' With no row there is no gauge RDL, and the caller appends nothing for this icon. Its
        ' position and count still advance, though.
        If objIndicatorIconRow Is Nothing Then Return Nothing

        CCCRDLCTablix.WriteIndicatorGaugeForPreview(objRDLWriter, Count, {objIndicatorIconRow}, "0", LocationLeftCM, LocationTopCM, WidthCM, HeightCM)

        Return objXMLBlock.ToString

    End Function

    ''' <summary>
    ''' Get the specified string as a stream
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetStringAsStream(ByVal s As String) As Stream
        Dim objMemoryStream As MemoryStream = Nothing
        Dim objStreamWriter As StreamWriter = Nothing
        Try
            objMemoryStream = New MemoryStream()
            ' The writer is not closed on success, because closing a StreamWriter also closes the
            ' stream it wraps, and that stream is returned.
            objStreamWriter = New StreamWriter(objMemoryStream)
            objStreamWriter.Write(s)
            ' Flush pushes the buffered text into the stream. The position is then rewound so the
            ' reader starts at the first byte.
            objStreamWriter.Flush()
            objMemoryStream.Position = 0
            Return objMemoryStream
        Catch ex As Exception
            If objStreamWriter IsNot Nothing Then objStreamWriter.Close()
            If objMemoryStream IsNot Nothing Then objMemoryStream.Close()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Get the base template as XML
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetPreviewRDL_BaseTemplateAsXML() As CCCRDLCDocument
        Dim strResourceText As String = Encoding.UTF8.GetString(My.Resources.IndicatorPreviewTemplate)
        Dim objTextReader As Stream = Nothing
        Try
            objTextReader = GetStringAsStream(strResourceText)
            Dim strXML As CCCRDLCDocument = FENSALIXObjectFactory.CreateObject(Of CCCRDLCDocument)()
            strXML.Initialise(objTextReader)
            Return strXML
        Catch ex As Exception
            ' The stream is closed here only when initialisation fails.
            If objTextReader IsNot Nothing Then objTextReader.Close()
            Throw
        End Try
    End Function

    ''' <summary>
    ''' Find the ReportItems node from the specified XML document
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetPreviewRDL_FindReportItemsNodeFromXML(ByVal RDL As CCCRDLCDocument) As XmlNode
        If RDL IsNot Nothing Then
            Return RDL.GetNodeFromReportSection("/Body/ReportItems")
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Get the preview RDL as a text reader
    ''' </summary>
    ''' <remarks></remarks>
    Private Function GetPreviewRDL() As TextReader

        'If the icon is not set, return nothing
        If m_ReportIndicatorIcons Is Nothing OrElse m_ReportIndicatorIcons.Count = 0 Then Return Nothing

        'get the base template XML
        Dim objBaseRDLTemplate As CCCRDLCDocument = GetPreviewRDL_BaseTemplateAsXML()
        FENSALIXCheck.CheckCondition(objBaseRDLTemplate IsNot Nothing, "Could not load the template RDL document")

        'get the node to add the indicator features to
        Dim objReportItemsNode As XmlNode = GetPreviewRDL_FindReportItemsNodeFromXML(objBaseRDLTemplate)
        FENSALIXCheck.CheckCondition(objReportItemsNode IsNot Nothing, "Could not locate the XML State Indicators Node within the template RDL document")

        Dim objStateIndicatorsRDL As New StringBuilder
        Dim intCount As Integer = 1
        Dim sglMarginCM As Single = 0
        ' All icons are placed in one row at the top (top = 0), and all are the same size.
        For Each IndicatorIcon As FENSALIXIndicatorIconToPreview In m_ReportIndicatorIcons

            ' Strings for the icons are joined and then replace the whole contents of the
            ' template's ReportItems node, so anything the template had there is dropped.
            Dim strRDL As String = _
                GetPreviewRDL_StateIndicator(IndicatorIcon, intCount, sglMarginCM, 0, csglIndicatorIconWidthCM, csglIndicatorIconHeightCM)
            intCount += 1
            ' Each icon starts 0.5 cm after the previous one ends. For example, the second icon's
            ' left edge is 6.98147 + 0.5 = 7.48147 cm and the third's is 14.96294 cm.
            sglMarginCM = sglMarginCM + csglIndicatorIconWidthCM + 0.5F 'space between each indicator icon
            objStateIndicatorsRDL.Append(strRDL)

        Next

        'insert the state indicator icon RDL into the XML File within the node for the report items 
        objReportItemsNode.InnerXml = objStateIndicatorsRDL.ToString
        Dim objMemoryStream As New MemoryStream()
        objBaseRDLTemplate.Save(objMemoryStream)
        ' Rewound after Save so the returned reader reads the document from the start. Closing
        ' that reader also closes this stream.
        objMemoryStream.Position = 0
        Return New StreamReader(objMemoryStream)

    End Function

    Private Sub TimerPreviewReportDelay_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerPreviewReportDelay.Tick
        ' Stop the timer before rebuilding so each delayed request leads to exactly one
        ' UpdatePreview.
        TimerPreviewReportDelay.Enabled = False
        UpdatePreview()
    End Sub

    ''' <summary>
    ''' Set the preview after a delay
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub UpdatePreviewWithDelay()
        SetStatus("Updating Preview - Please Wait...", False)
        ' Turning the timer off and on again restarts its 1000 ms interval. Several calls in quick
        ' succession therefore produce only one rebuild, one second after the last call.
        TimerPreviewReportDelay.Enabled = False
        TimerPreviewReportDelay.Enabled = True
    End Sub

    ''' <summary>
    ''' Set the message on the user control
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetStatus(ByVal Message As String, ByVal IsError As Boolean)
        ' An empty or Nothing message hides the label and shows the viewer. Any other message
        ' covers the viewer, since the label fills the same area. The tooltip repeats the text
        ' because AutoEllipsis can cut off long messages.
        If Len(Message) > 0 Then
            lblStatus.Text = Message
            ToolTip1.SetToolTip(lblStatus, Message)
            If IsError Then
                lblStatus.ForeColor = Color.Red
            Else
                lblStatus.ForeColor = Color.Black
            End If
            lblStatus.Visible = True
            ReportViewer.Visible = False
        Else
            lblStatus.Visible = False
            ReportViewer.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Clear the status
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ClearStatus()
        SetStatus(Nothing, False)
    End Sub

    ''' <summary>
    ''' Set the indicator icon
    ''' </summary>
    ''' <param name="ReportIndicatorIconID"></param>
    ''' <remarks></remarks>
    Public Sub SetIndicatorIcon(ByVal ReportIndicatorIconID As Guid, ByVal Colour As Integer)
        ' Convenience for previewing a single icon. The preview is replaced, not added to.
        SetIndicatorIcons(New FENSALIXIndicatorIconToPreview(ReportIndicatorIconID, Colour))
    End Sub

    Private Const csglIndicatorIconWidthCM As Single = 6.98147
    Private Const csglIndicatorIconHeightCM As Single = 3.61328

    Private m_ReportIndicatorIcons As List(Of FENSALIXIndicatorIconToPreview)

    ''' <summary>
    ''' Set the indicator icons for the report to preview
    ''' </summary>
    ''' <param name="IndicatorIcons"></param>
    ''' <remarks></remarks>
    Public Sub SetIndicatorIcons(ByVal ParamArray IndicatorIcons() As FENSALIX_Report_Column_IndicatorIconRow)
        Dim objIndicatorIcons As New List(Of FENSALIXIndicatorIconToPreview)
        ' An empty or Nothing argument still reaches the overload below, which clears the list and
        ' refreshes to the "no preview" state.
        If IndicatorIcons IsNot Nothing AndAlso IndicatorIcons.Length > 0 Then
            For Each IndicatorIcon As FENSALIX_Report_Column_IndicatorIconRow In IndicatorIcons
                objIndicatorIcons.Add(New FENSALIXIndicatorIconToPreview(IndicatorIcon.ReportIndicatorIconID.Value, IndicatorIcon.Colour.Value))
            Next
        End If
        SetIndicatorIcons(objIndicatorIcons.ToArray)
    End Sub

    ''' <summary>
    ''' Set the indicator icons for the report to preview
    ''' </summary>
    ''' <param name="IndicatorIcons"></param>
    ''' <remarks></remarks>
    Public Sub SetIndicatorIcons(ByVal ParamArray IndicatorIcons() As FENSALIXIndicatorIconToPreview)
        ' The list is created on first use and then reused. Nothing entries are skipped, so the
        ' preview only ever holds real icons.
        If m_ReportIndicatorIcons Is Nothing Then m_ReportIndicatorIcons = New List(Of FENSALIXIndicatorIconToPreview)
        m_ReportIndicatorIcons.Clear()
        If IndicatorIcons IsNot Nothing AndAlso IndicatorIcons.Length > 0 Then
            For Each IndicatorIcon As FENSALIXIndicatorIconToPreview In IndicatorIcons
                If IndicatorIcon Is Nothing = False Then
                    m_ReportIndicatorIcons.Add(IndicatorIcon)
                End If
            Next
        End If
        ' Always refreshes, even when no icons remain, so a stale preview is replaced by the "no
        ' preview" message.
        UpdatePreviewWithDelay()
    End Sub

    ''' <summary>
    ''' Clear the indicator icons
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ClearIndicatorIcons()
        ' If icons were never set, no refresh is scheduled and the current status stays as it is.
        If m_ReportIndicatorIcons Is Nothing = False Then
            m_ReportIndicatorIcons.Clear()
            UpdatePreviewWithDelay()
        End If
    End Sub

    ''' <summary>
    ''' Determines whether or not a CAF Devel only feature is available to the user
    ''' </summary>
    ''' <remarks></remarks>
    Private m_blnCAFDevelOnlyFeaturesAreAvailable As Boolean = False

    ''' <summary>
    ''' Initialise whether or not a CAF Devel only feature is available
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitialiseDevelOnlyFeatures()
        ' In the designer the devel features are always off, so the options button stays hidden
        ' there.
        If FENSALIXEnvironmentLibrary.IsDesignTime Then
            'when component is loaded in the designer, do nothing
            m_blnCAFDevelOnlyFeaturesAreAvailable = False
        Else
            'when component is loaded at runtime, work out whether or not the devel-only features are available 
            m_blnCAFDevelOnlyFeaturesAreAvailable = _
                FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment AndAlso _
                FENSALIXEnvironmentLibrary.IsCAF
        End If
        btnCAFDevelOptions.Visible = m_blnCAFDevelOnlyFeaturesAreAvailable

    End Sub

    ''' <summary>
    ''' Determine whether or not the report viewer context menu is available
    ''' Note - it is only available for CAF devel, i.e. when it has been set to available
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ContextMenuStripCAFDevelOptions_Opening(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStripCAFDevelOptions.Opening
        ' The same menu is attached to the report viewer, so a right-click would open it.
        ' Cancelling here keeps it closed unless devel features are available.
        e.Cancel = Not m_blnCAFDevelOnlyFeaturesAreAvailable
    End Sub
    ''' <summary>
    ''' Open the context menu when the CAF Devel options button is clicked
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCAFDevelOptions_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCAFDevelOptions.Click
        If m_blnCAFDevelOnlyFeaturesAreAvailable Then
            ContextMenuStripCAFDevelOptions.Show(btnCAFDevelOptions, New System.Drawing.Point(0, btnCAFDevelOptions.Height), ToolStripDropDownDirection.BelowRight)
        End If
    End Sub

    ''' <summary>
    ''' Export RDL clicked from the report viewer context menu
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ExportRDLToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExportRDLToolStripMenuItem.Click
        ' The menu can only be opened when this flag is set, but the guard is repeated before
        ' writing a file.
        If m_blnCAFDevelOnlyFeaturesAreAvailable Then
            Dim objSaveFileDialog As New Windows.Forms.SaveFileDialog
            objSaveFileDialog.DefaultExt = "rdl"
            objSaveFileDialog.Filter = "RDL Files|*.rdl"
            objSaveFileDialog.SupportMultiDottedExtensions = True
            objSaveFileDialog.Title = "Export RDL"
            If objSaveFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim objRDLTextReader As TextReader = Nothing
                Try
                    ' The RDL is rebuilt from the current icon list. If a delayed refresh is still
                    ' pending, the export can differ from what is currently displayed.
                    objRDLTextReader = GetPreviewRDL()
                    If objRDLTextReader IsNot Nothing Then
                        File.WriteAllText(objSaveFileDialog.FileName, objRDLTextReader.ReadToEnd)
                    Else
                        FENSALIXMessagePresentation.ShowMessage("Could not get RDL to export", "Export RDL", FindForm, Me, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                    End If
                Catch ex As Exception
                    FENSALIXMessagePresentation.ShowMessage(ex.Message, "Export RDL", FindForm, Me, MessageIconType.ErrorMessage, MessageType.DialogMessage)
                End Try
            End If
        End If
    End Sub

End Class

''' <summary>
''' Defines an IndicatorIcon to preview
''' </summary>
''' <remarks></remarks>
Public Class FENSALIXIndicatorIconToPreview
    ''' <summary>
    ''' Set only in the constructor, so an instance never changes after creation.
    ''' </summary>
    Private m_ReportIndicatorIconID As Guid

    Private m_intColour As Integer = 0

    ''' <summary>
    ''' Create the indicator icon
    ''' </summary>
    ''' <param name="ReportIndicatorIconID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ReportIndicatorIconID As Guid, _
                   ByVal Colour As Integer)
        m_ReportIndicatorIconID = ReportIndicatorIconID
        m_intColour = Colour
    End Sub

    ''' <summary>
    ''' Get the Indicator Icon to preview
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ReportIndicatorIconID() As Guid
        Get
            Return m_ReportIndicatorIconID
        End Get
    End Property

    ''' <summary>
    ''' Get the Colour of the Indicator icon to preview
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Colour() As Integer
        Get
            Return m_intColour
        End Get
    End Property

End Class
