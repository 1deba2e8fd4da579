' Exports the stored definitions of the data sources selected in the grid to UTF-8 XML files
' ending in ".cccds.xml". With exactly one row selected, the user picks a target file in a save
' dialog. With several rows selected, the user picks a folder, and each row is loaded from the
' database by its ID and written under its own cleaned name. IO errors are either rethrown (when
' optimising for debugging) or shown to the user, and a fading message reports success.
Imports System.Windows.Forms
Imports System.Text
Imports System.Data.SqlClient
Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXExportDataSourceCommand
    Inherits CCCbaseGridCommand

    ''' <summary>
    ''' Two-part extension shared by the suggested file name, the dialog filter and the default
    ''' extension; the leading dot is stripped where a bare extension is needed.
    ''' </summary>
    Private m_strFileExtension As String = ".cccds.xml"

    Public Sub New()
        MyBase.New()

        Me.SetProperties("Export...", "Export the Definitions of the selected data source(s) to a file", BrivaBexResourcesLibrary.Export, Keys.Control Or Keys.Alt Or Keys.E)
    End Sub
    Protected Overrides Sub ExecuteCore(ctl As Control)
        'Save File Dialog to find Path
        If Me.Grid.IsSingleRecordSelected Then
            ' The property reloads from the database on every read, so it is read once here and
            ' the same object is reused for the name and the XML.
            Dim DataSource = SelectedDataSource
            Dim dlgDataSource As New SaveFileDialog
            dlgDataSource.Title = "Please select a file path to export data source to..."
            ' Characters that are invalid in file names are removed from the data source name
            ' before the extension is added, so a name such as "A/B" is suggested as
            ' "AB.cccds.xml".
            dlgDataSource.FileName = FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars, DataSource.DataSource(0).DataSourceName) & m_strFileExtension
            dlgDataSource.DefaultExt = m_strFileExtension.Substring(1)
            dlgDataSource.Filter = "Data Source Definition (*" & m_strFileExtension & ")|*" & m_strFileExtension
            If dlgDataSource.ShowDialog = DialogResult.OK Then
                Try
                    Dim strXML = FENSALIXMetaDataLibrary.DataSourceGetXML(DataSource)
                    IO.File.WriteAllText(dlgDataSource.FileName, strXML, Encoding.UTF8)
                    'Save XML to file
                    FENSALIXMessagePresentation.ShowMessage("Exported data source to '" & dlgDataSource.FileName & "'", "Export success", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
                Catch ex As IOException
                    ' In debugging mode the IOException propagates to the caller; otherwise it is
                    ' shown and the command ends normally.
                    If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then
                        Throw
                    Else
                        FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm, ctl)
                    End If
                End Try
            End If
        ElseIf Me.Grid.AreMultipleRecordsSelected Then
            Dim dlgFolder As New FolderBrowserDialog
            dlgFolder.Description = "Please select a folder to export data sources to..."
            If dlgFolder.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim strFilePath As String = ""
                For Each DataSourceRow As FENSALIX_DataSourceRow In Grid.SelectedRows()
                    ' Each selected row gets a fresh editable data set loaded by its DataSourceID,
                    ' so no state carries over between rows.
                    Dim DataSource = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSetEditable)(Me)
                    FENSALIXMetaDataLibrary.DataSourceLoadFromDatabase(DataSource, DataSourceRow.DataSourceID.GetValueOrDefault)
                    strFilePath = Path.Combine(dlgFolder.SelectedPath, FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars, DataSource.DataSource(0).DataSourceName) & m_strFileExtension)
                    Try
                        Dim strXML = FENSALIXMetaDataLibrary.DataSourceGetXML(DataSource)
                        IO.File.WriteAllText(strFilePath, strXML, Encoding.UTF8)
                    Catch ex As IOException
                        ' A failed write for one data source is reported and the loop goes on with
                        ' the next row.
                        If FENSALIXEnvironmentLibrary.ShouldOptimiseForDebugging Then
                            Throw
                        Else
                            FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm, ctl)
                        End If
                    End Try
                Next
                ' The count comes from the number of selected rows, not from the number of files
                ' actually written.
                FENSALIXMessagePresentation.ShowMessage("Exported " & Me.Grid.SelectedRows.Length.ToString & " data source(s) to:" & vbCrLf & dlgFolder.SelectedPath, "Export success", ctl.FindForm, ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
            End If
        End If
    End Sub


    <System.ComponentModel.Browsable(False)>
    Public ReadOnly Property SelectedDataSource As FENSALIXDataSourceDataSetEditable
        Get
            ' Returns Nothing when no row is selected; otherwise it loads a new editable copy
            ' using the row's "DataSourceID" column.
            Dim omd As FENSALIXDataSourceDataSetEditable
            If Me.Grid.SelectedRow Is Nothing Then
                omd = Nothing
            Else
                omd = FENSALIXObjectFactory.CreateObject(Of FENSALIXDataSourceDataSetEditable)(Me)
                FENSALIXMetaDataLibrary.DataSourceLoadFromDatabase(omd, DirectCast(Me.Grid.SelectedRow, DataRow)("DataSourceID"))
            End If
            Return omd
        End Get
    End Property


End Class
