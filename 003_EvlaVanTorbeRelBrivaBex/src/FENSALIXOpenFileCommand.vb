' Defines file-manager commands and a field that shows whether a file is compressed. Each
' command's constructor passes SetProperties its caption, tooltip, image and Alt+Ctrl shortcut.
' ExecuteCore does the work, and GetIsEnabled or GetIsVisible decide when the command can be used.
' All file access goes through FENSALIXFileLibrary, keyed by the row's FileID or by a path.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.ComponentModel

Public Class FENSALIXOpenFileCommand
  Inherits CCCbaseGridCommand

  Public Sub New()

    MyBase.SetProperties("Open...",
                          "Open the selected File(s)",
                          BrivaBexResourcesLibrary.OpenFile,
                              Keys.O Or Keys.Alt Or Keys.Control)
  End Sub

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)

    ' Each selected grid row is opened in turn through its FileID.
    For Each row As FENSALIX_FileRow In Grid.SelectedRows
      If row.IsLibraryFile AndAlso row.IsNull(row.Table.FileColumn) Then
        FENSALIXFileLibrary.OpenFile(row.FileID, True)
      Else
        FENSALIXFileLibrary.OpenFile(row.FileID, True)

      End If
    Next

  End Sub

  Public Overrides Function GetIsEnabled() As Boolean
    ' On top of the base rule, the command needs an attached grid with one or more records
    ' selected, so an empty selection leaves it disabled.
    Return MyBase.GetIsEnabled AndAlso (Grid IsNot Nothing AndAlso (Grid.IsSingleRecordSelected OrElse Grid.AreMultipleRecordsSelected))
  End Function

End Class

Public Class FENSALIXAddFileURLCommand
  Inherits FENSALIXAddFileCommand

  Public Sub New()

    MyBase.SetProperties("Add Linked...",
             "Add a Linked File(s) to File Manager: (The actual file is not stored in the DB just the 'Link' to it)",
             BrivaBexResourcesLibrary.NewLinkedFile,
                Keys.L Or Keys.Alt Or Keys.Control)
  End Sub

  ''' <summary>
  ''' Overrides only the add step, so files go in with LinkOnly storage. The Guid returned is
  ''' whatever the library call returns.
  ''' </summary>
  Protected Overrides Function AddFile(ByVal FileNameAndPath As String, ByVal IsLibraryFile As Boolean, CallingControl As Control) As System.Guid

    Return FENSALIXFileLibrary.AddFileToFileManager(FileNameAndPath, IsLibraryFile, FileStorageType.LinkOnly, CallingControl)

  End Function

End Class

Public Class FENSALIXOpenFileFromDetailsFormCommand
  Inherits CCCbaseDataEntryFormCommand

  Public Sub New()

    MyBase.SetProperties("Open...",
             "Open the File (Equivalent of double-clicking a file in windows explorer)",
             BrivaBexResourcesLibrary.OpenFile,
                Keys.O Or Keys.Alt Or Keys.Control)
  End Sub

  Protected Overrides Sub ExecuteCore(ctl As System.Windows.Forms.Control)
    ' The form's current DataRow is treated as a file row.
    Dim row As FENSALIX_FileRow = DataEntryForm.DataRow
    If row.IsLibraryFile.GetValueOrDefault AndAlso Not row.IsNull(row.Table.FileColumn) Then
      FENSALIXFileLibrary.OpenFile(row.FileID, True)
    Else
      FENSALIXFileLibrary.OpenFile(row.FileID, True)

    End If
  End Sub


  Public Overrides Function GetIsVisible() As Boolean
    ' Shown in every case, whatever the base rule would decide.
    Return True
  End Function

End Class

<ToolboxItem(False)>
Public Class FENSALIXFileIsCompressedField
  Inherits FENSALIXField

  Protected Overrides Sub SetControlValue(ctl As Control, Value As Object, Row As DataRow, BoundColumnName As String, PlaceCursorAtEnd As Boolean)
    Dim FileRow = TryCast(Row, FENSALIX_FileRow)
    ' Rows that are not FENSALIX_FileRow never reach the base call, so the control keeps its
    ' previous value.
    If FileRow IsNot Nothing Then
      Dim IsLinkedFile = FileRow.IsLinkedFile.GetValueOrDefault
      ' A stored file with CompressionRatio set shows True whatever Value arrived. A linked file,
      ' or one with no ratio, keeps the incoming Value. A null IsLinkedFile counts as not linked.
      If FileRow.CompressionRatio.HasValue AndAlso Not IsLinkedFile Then
        Value = True
      End If
      MyBase.SetControlValue(ctl, Value, Row, BoundColumnName, PlaceCursorAtEnd)
    End If

  End Sub

End Class
