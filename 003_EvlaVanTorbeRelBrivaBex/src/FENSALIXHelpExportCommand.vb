Imports System.IO
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.VallaDor.CCCStringLibrary
Imports EvlaVan.TorbeRel.VallaDor.CCCHTMLRegExLibrary
Imports System.Text.RegularExpressions

''' <summary>
''' Writes the selected help topics into one HTML file built from the help template. Each topic's
''' heading level follows its depth in the topic tree.
''' </summary>
Public Class FENSALIXHelpExportCommand
  Inherits CCCbaseGridCommand

#Region " Methods "

  ''' <summary>
  ''' Shared, so every instance writes into the same "Help" library folder and the same file name.
  ''' </summary>
  Private Shared HelpFileLibrary As New FENSALIXLocalFileLibrary("Help")
  Public Sub New()
    MyBase.New()
    Const TipText As String = "Export the selected Help Topics to a file." &
                              vbCrLf & "NOTE: See 'Help Screen->Exporting the help' for details on how best " &
                              "to do this."

    SetProperties("Export",
                  TipText,
                  BrivaBexResourcesLibrary.Export,
                  New Keys() {})
  End Sub

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

    ' NOTE: This works best when the maximum heading level is 3. This is because after that Word doesn't do a great job of pasting
    '       the elements into the Word document.

    ' The first step is to work out which items are selected.
    Dim SelectedRows() As FENSALIXDataRow = TryCast(Grid, FENSALIXWinDataGrid).SelectedRows

    Try

      ' This is the help file that will be generated in the help file library.
      Dim FileName As String = HelpFileLibrary.GetFilePath("ExportedHelpFile.htm")

      '
      ' Delete the file if it exists.
      If File.Exists(FileName) = True Then
        ' FileMode.CreateNew below throws if the file still exists, so it must be deleted first.
        ' If Word holds it open, Delete throws an IOException, which is caught below and shown as
        ' a message.
        File.Delete(FileName)
      End If

      Dim HelpTemplate As String = FENSALIX_HelpTopicDataTable.GetHelpTemplate

      ' Get the Opening <BODY> tag
      Dim OpeningBODYMatches As MatchCollection = OpeningBODYTagRegEx.Matches(HelpTemplate)

      ' Look for the last matches
      Dim ClosingBODYMatches As MatchCollection = ClosingBODYTagRegEx.Matches(HelpTemplate)

      ' Now use these as exclusion points.
      Dim BodyContentLocation As New FENSALIXStringLocation(HelpTemplate,
                                                       OpeningBODYMatches(0).Index + OpeningBODYMatches(0).Length,
                                                       ClosingBODYMatches(0).Index - 1)

      '
      ' Take a start string and an end string.
      Dim StartString As String = HelpTemplate.Substring(0, BodyContentLocation.StartPosition)
      Dim EndString As String = HelpTemplate.Substring(BodyContentLocation.EndPosition)

      Using FS As Stream = New FileStream(FileName, FileMode.CreateNew)

        ' The StreamWriter writes to the FileStream.
        Dim SW As New StreamWriter(FS)

        ' Write the start string.
        SW.WriteLine(StartString)

        ' Topics are written in the order SelectedRows returns them. Nesting only shows through
        ' heading levels, which come from tree depth and not from this order.
        For Each SR As FENSALIX_HelpTopicRow In SelectedRows

          AddHelp(SW, SR)

        Next

        SW.WriteLine(EndString)

        ' The StreamWriter is never disposed, so this flush is what pushes its buffered text out
        ' before the Using block closes the stream.
        SW.Flush()
        FS.Flush()
      End Using

      ' If Word can't be started, Process.Start throws and the file opens with its default
      ' application instead.
      Try
        ' Here we are assuming that Word is the best to open the document.
        Dim info As New ProcessStartInfo With {.FileName = "WINWORD.EXE",
                                               .Arguments = EnsureStringIsEnclosed(FileName, """")}

        System.Diagnostics.Process.Start(info)

      Catch ex As Exception

        ' Just use the defaults, which will be HTML by default.
        FENSALIXShellLibrary.OpenFile(FileName, True)

      End Try

    Catch ex As System.IO.IOException
      FENSALIXMessagePresentation.ShowMessage("Looks like the 'ExportedHelpFile.htm' file can't be replaced " &
                                         "because it's already opened in another application (e.g. Microsoft Word).",
                                         "Can't Export Help file",
                                         Me.FindForm,
                                         Nothing,
                                         MessageIconType.WarningMessage)

    Catch ex As Exception
      ' Only IOException gets a message. Anything else propagates unchanged.
      Throw

    End Try


  End Sub
  ''' <summary>
  ''' Root topic is 1, child 2, grandchild 3. The walk stops at the first parent ID not found in the
  ''' row's own table, so only reachable ancestors are counted.
  ''' </summary>
  Private Function GetHeadingLevel(row As FENSALIX_HelpTopicRow) As Integer

    Dim HeadingLevel As Integer = 1

    Dim HTTable As FENSALIX_HelpTopicDataTable = row.Table

    ' Look for the parent
    If row.ParentHelpTopicID.HasValue = True Then
      ' Add 1 to the HeadingLevel.
      HeadingLevel += 1

      ' If we have any parents then move to the immediate parent.
      Dim ParentHelpTopicRow As FENSALIX_HelpTopicRow = HTTable.FindByHelpTopicID(row.ParentHelpTopicID.Value)

      ' Go up the tree until we reach the top.
      Do While (ParentHelpTopicRow IsNot Nothing AndAlso ' Check it's not Nothing/Null.
                ParentHelpTopicRow.ParentHelpTopicID.HasValue = True)  ' Check whether there are any parents

        ParentHelpTopicRow = HTTable.FindByHelpTopicID(ParentHelpTopicRow.ParentHelpTopicID.Value)

        If ParentHelpTopicRow IsNot Nothing Then HeadingLevel += 1

      Loop
    End If

    Return HeadingLevel

  End Function

  Private Sub AddHelp(ByVal sw As StreamWriter, SelectedRow As FENSALIX_HelpTopicRow)
    ' Get the heading level.
    Dim HeadingLevel As Integer = GetHeadingLevel(SelectedRow)

    Const HTMLHeaderLevels As Integer = 6


    ' Levels deeper than 6 are written as 6.
    If HeadingLevel > HTMLHeaderLevels Then
      HeadingLevel = HTMLHeaderLevels
    End If

    ' The topic is loaded fresh into a new table filtered to its ID. HTTable(0) throws if no row
    ' comes back.
    Dim HTTable As FENSALIX_HelpTopicDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_HelpTopicDataTable)(Me)
    Dim DV As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(HTTable)
    DV.Columns.AddAllColumns()
    DV.Filters.SetColumnFilter(HTTable.HelpTopicIDColumn, SelectedRow.HelpTopicID)

    HTTable.TableAdapter.Load(HTTable, DV)

    Dim HTRow As FENSALIX_HelpTopicRow = HTTable(0)

    ' Update the help text in the database using the help template. Don't save the changes.
    FENSALIX_HelpTopicDataTable.EnsureHelpTopicsAreUpToDate(HTRow, False)

    ' Now get the content text.
    Dim HTML As String = HTRow.ContentText

    ' Construct the title.

    Dim Heading As String = "<H" & HeadingLevel.ToString & ">" & HTRow.Title & "</H" & HeadingLevel.ToString & ">" & vbCrLf

    ' Put them together.
    HTML = Heading & HTML

    ' Tidy the HTML for Paste into Microsoft Word when the contents of the clipboard.
    HTML = AddHelp_TidyUpHtml(HTML)

    sw.Write(HTML)

  End Sub
  ''' <summary>
  ''' Swaps the en dash and curly quotes for plain ASCII characters. Other characters pass through
  ''' unchanged.
  ''' </summary>
  Private Function AddHelp_TidyUpHtml(ByVal strHtmlFileString As String) As String

    strHtmlFileString = strHtmlFileString.Replace("–", "-")
    strHtmlFileString = strHtmlFileString.Replace("‘", "'")
    strHtmlFileString = strHtmlFileString.Replace("’", "'")
    strHtmlFileString = strHtmlFileString.Replace("“", """")
    strHtmlFileString = strHtmlFileString.Replace("”", """")

    Return strHtmlFileString

  End Function

  Public Overrides Function GetIsEnabled() As Boolean

    ' Without a valid core licence the command stays disabled, whatever the base rules say.
    If FENSALIXLicence.DoesHaveValidCoreLicence = False Then
      Return False
    End If

    Return MyBase.GetIsEnabled
  End Function

#End Region

End Class
