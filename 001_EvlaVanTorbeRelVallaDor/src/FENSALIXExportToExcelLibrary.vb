Imports System.IO

''' <summary>
''' Writes a data view to an Excel file or stream; the file overload picks the writer by file
''' extension.
''' </summary>
Public Class FENSALIXExportToExcelLibrary
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXExportToExcelLibrary)

#Region "Constructors"

    Public Sub New()
        MyBase.New(False)
    End Sub

#End Region

#Region "Shared Methods"


    Public Shared Sub ExportTableToExcel(ByVal View As DataView, ByVal ViewSettings As FENSALIXDataViewDataSet, ByVal IncludeColumnHeadings As Boolean, _
                                         ByVal Filename As String)

        ' Only a name ending in .xlsx, in any case, uses the instance generator; every other name
        ' goes to the older writer.
        Dim isNewXlsxFormat As Boolean = Filename.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase)

        ' First, delete the file if one already exists (for export methods we assume a one off action for downloading rather than appending to existing workbooks)
        If File.Exists(Filename) Then
            ' This delete is needed because FileMode.CreateNew below throws if the file already
            ' exists.
            File.Delete(Filename)
        Else
            ' Second, create the folder if it doesn't exist
            If Not String.IsNullOrEmpty(Path.GetDirectoryName(Filename)) AndAlso Not Directory.Exists(Path.GetDirectoryName(Filename)) Then
                ' Reached only when no file existed, since an existing file implies its folder
                ' exists.
                Directory.CreateDirectory(Path.GetDirectoryName(Filename))
            End If
        End If

        'Fix for broken XML file introduced in CP-5974
        'The nature of Excel open XML format is a compressed zip folder 
        'and the open stream provided needed to be closed in order to be usable
        'The old format Excel isn't a zipped file so this action resolves writing an extended stream

        If isNewXlsxFormat Then
            Using fileStream As Stream = New FileStream(Filename, FileMode.CreateNew)
                ExportTableToExcel(View, ViewSettings, IncludeColumnHeadings, fileStream)
                fileStream.Flush()
            End Using
        Else
            Using fileStream As Stream = New FileStream(Filename, FileMode.CreateNew)
                ' This path bypasses GetInstance, so an overridden ExportTableToExcelCore is not
                ' used, and no report definition is passed.
                FENSALIXExportToExcelLibraryOld.ExportTableToExcel(View, ViewSettings, IncludeColumnHeadings, fileStream, Nothing)
                fileStream.Flush()
            End Using
        End If


    End Sub

    Public Shared Sub ExportTableToExcel(ByVal View As DataView, ByVal ViewSettings As FENSALIXDataViewDataSet, ByVal IncludeColumnHeadings As Boolean, _
                                     ByVal ExportStream As IO.Stream)
        ' No report definition is passed on this overload.
        ExportTableToExcel(View, ViewSettings, IncludeColumnHeadings, ExportStream, Nothing)
    End Sub

    Public Shared Sub ExportTableToExcel(ByVal View As DataView, ByVal ViewSettings As FENSALIXDataViewDataSet, ByVal IncludeColumnHeadings As Boolean, _
                                         ByVal ExportStream As IO.Stream, ByVal ReportDefinition As FENSALIXReportDataSet)
        GetInstance().ExportTableToExcelCore(View, ViewSettings, IncludeColumnHeadings, ExportStream, ReportDefinition)
    End Sub

    ''' <summary>
    ''' Overridable hook reached through GetInstance; the default always writes through
    ''' CCCXLSXGenerator.
    ''' </summary>
    Protected Overridable Sub ExportTableToExcelCore(ByVal View As DataView, ByVal ViewSettings As FENSALIXDataViewDataSet, ByVal IncludeColumnHeadings As Boolean, _
                                             ByVal ExportStream As IO.Stream, ByVal ReportDefinition As FENSALIXReportDataSet)

        'Export excel 2003 in ooxml format
        CCCXLSXGenerator.GenerateExcel2003File(View, ViewSettings, IncludeColumnHeadings, ExportStream, ReportDefinition)

    End Sub

#End Region

End Class
