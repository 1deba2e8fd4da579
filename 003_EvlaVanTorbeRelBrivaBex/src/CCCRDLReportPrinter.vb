' Renders a LocalReport to EMF page images when the object is constructed, then prints those
' images to the default printer. The constructor maps the template name to an orientation. Export
' then renders through CreateStream, which opens one temp FileStream per page and collects it in
' m_streams. Print drives a PrintDocument whose PrintPage handler draws those streams in order.
' Print resets m_currentPageIndex so it can run again, and Dispose closes the streams, so it
' belongs after printing.
Imports Microsoft.Reporting.WinForms
Imports System.IO
Imports System.Drawing.Printing
Imports System.Drawing.Imaging
Imports System.Text
Imports EvlaVan.TorbeRel.VallaDor
Public Class CCCRDLReportPrinter
    Implements IDisposable
    Private m_currentPageIndex As Integer
    Private m_streams As IList(Of Stream)
    Dim m_strReportName As String
    Dim m_blnIsLandscape As Boolean

    Sub New(ByVal report As LocalReport, ByVal PaperOrientation As String)
        m_strReportName = report.DisplayName
        ' Only the exact string StdA4LandscapeTemplate selects landscape; any other value,
        ' including an unrecognised one, falls back to portrait.
        Select Case PaperOrientation
            Case "StdA4PortraitTemplate"
                m_blnIsLandscape = False
            Case "StdA4LandscapeTemplate"
                m_blnIsLandscape = True
            Case Else
                m_blnIsLandscape = False
        End Select
        Export(report)

    End Sub

    Private Function LoadSalesData() As DataTable
        Dim ds As DataSet = New DataSet()
        ds.ReadXml("data.xml")
        Return ds.Tables(0)
    End Function

    ' Routine to provide to the report renderer, in order to save an image for each page of the report.
    Private Function CreateStream(ByVal name As String, ByVal fileNameExtension As String,
                                  ByVal encoding As Encoding, ByVal mimeType As String,
                                  ByVal willSeek As Boolean) As Stream

        Dim strFileName As String = FENSALIXTempFilesLibrary.GetTempFilePath(name, fileNameExtension)

        ' The renderer calls this once per page, and each page gets its own file; adding the
        ' stream to m_streams is what lets PrintPage find page n at index n.
        Dim stream As Stream = New FileStream(strFileName, FileMode.Create)
        m_streams.Add(stream)
        Return stream
    End Function

    Private Sub Export(ByVal report As LocalReport)
        Dim strDeviceInfo As String = ""
        If m_blnIsLandscape Then
            ' Landscape swaps A4's 8.26 by 11.69 inch sides, so the width becomes 11.69in; margins
            ' stay 0.59in on every side in both layouts.
            strDeviceInfo = "<DeviceInfo>  <OutputFormat>EMF</OutputFormat>  <PageWidth>11.69in</PageWidth>  <PageHeight>8.26in</PageHeight>  <MarginTop>0.59in</MarginTop>  <MarginLeft>0.59in</MarginLeft>  <MarginRight>0.59in</MarginRight>  <MarginBottom>0.59in</MarginBottom></DeviceInfo>"
        Else
            strDeviceInfo = "<DeviceInfo>  <OutputFormat>EMF</OutputFormat>  <PageWidth>8.26in</PageWidth>  <PageHeight>11.69in</PageHeight>  <MarginTop>0.59in</MarginTop>  <MarginLeft>0.59in</MarginLeft>  <MarginRight>0.59in</MarginRight>  <MarginBottom>0.59in</MarginBottom></DeviceInfo>"

        End If
        Dim warnings As Warning() = Nothing
        m_streams = New List(Of Stream)()

        report.Render("Image", strDeviceInfo, AddressOf CreateStream, warnings)
        For Each stream As Stream In Me.m_streams
            ' Rewinds each stream after writing so it can be read back as a Metafile.
            stream.Position = 0
        Next
    End Sub

    Private Sub PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs)
        ' Each call draws one page stretched to the full page bounds and advances the index; with
        ' 3 streams, HasMorePages is true after pages 0 and 1 and false after page 2.
        m_streams(m_currentPageIndex).Position = 0
        Dim pageImage As New Metafile(m_streams(m_currentPageIndex))
        ev.Graphics.DrawImage(pageImage, ev.PageBounds)
        pageImage.Dispose()
        m_currentPageIndex += 1
        ev.HasMorePages = (m_currentPageIndex < m_streams.Count)
    End Sub

    Public Sub Print()

        Dim printDoc As PrintDocument
        m_currentPageIndex = 0
        If Not (m_streams Is Nothing Or m_streams.Count = 0) Then
            printDoc = New PrintDocument With {.DocumentName = "Report - " & m_strReportName}
            With printDoc
                .DefaultPageSettings.Landscape = m_blnIsLandscape

                If Not .PrinterSettings.IsValid Then
                    Throw New FENSALIXBusinessException("Default printer settings are not valid.", Nothing)
                End If
                AddHandler .PrintPage, AddressOf PrintPage
                .Print()
            End With
        End If
    End Sub

    ''' <summary>
    ''' Setting m_streams to Nothing keeps a second Dispose from closing the streams again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If Not (m_streams Is Nothing) Then
            For Each stream As Stream In m_streams
                stream.Close()
            Next stream
            m_streams = Nothing
        End If
    End Sub
End Class
