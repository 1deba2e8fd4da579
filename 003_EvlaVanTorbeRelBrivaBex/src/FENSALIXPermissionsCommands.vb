' Provides grid commands for permission groups. Import reads one or more .cccpg.xml files into a
' permission group dataset, settles name clashes with the user and saves. Export writes each
' selected group to its own XML file after removing fixed data, and delete is turned off while a
' fixed row is selected. Import and export act on the grid they belong to through Me.Grid, and
' import reloads that grid and selects the last group it saved.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.IO
Imports System.ComponentModel

Public Class FENSALIXPermissionGroupImportCommand
  Inherits CCCbaseGridCommand

  Public Sub New()
    Me.SetProperties("Import...",
                     "Import one or more Permission Groups",
                     BrivaBexResourcesLibrary.Import,
                     Keys.Control Or Keys.Alt Or Keys.I)
  End Sub

  Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
    Dim dlg As New OpenFileDialog()

    dlg.AddExtension = True
    dlg.DefaultExt = "xml"
    dlg.Filter = "Permission Group Definition (*.cccpg.xml)|*.cccpg.xml"
    dlg.Title = "Import Permission Group..."
    dlg.Multiselect = True

    ' Holds the ID returned for the last file that saved anything. intCount counts such files, not
    ' group rows, so a file holding three groups adds one.
    Dim intPermissionGroupID As Guid?
    Dim intCount As Integer = 0

    If dlg.ShowDialog() = DialogResult.OK Then
      ' An exception from reading or saving one file is shown, and the remaining files are still
      ' read.
      For Each strFileName In dlg.FileNames
        Try
          Dim dstPermissions As FENSALIXPermissionGroupDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXPermissionGroupDataSet)(Me)
          dstPermissions.ReadXml(strFileName)
          Dim intTempPermissionGroupID As Guid? = SavePermissionGroupDataWithPrompt(dstPermissions)
          If intTempPermissionGroupID.HasValue Then
            intPermissionGroupID = intTempPermissionGroupID
            intCount += 1
          End If
        Catch ex As Exception
          FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
        End Try
      Next

      If intCount > 0 Then
        Me.Grid.ReloadListToShowChangedData()
        ' The reload comes first so the newly saved row is in the grid before FindRow looks for
        ' the last saved ID.
        Me.Grid.FindRow(intPermissionGroupID, True, True)
        FENSALIXMessagePresentation.ShowMessage(intCount & " Permission Group(s) successfully imported.", "Successfully Imported", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
      End If
    End If
  End Sub

  Protected Overridable Function SavePermissionGroupDataWithPrompt(ByVal dstPermissions As FENSALIXPermissionGroupDataSet) As Guid?
    ' Each group row is looked up among stored groups by exact name. A found ID means a clash, and
    ' the user picks New, Replace or Skip.
    For Each drGroup In dstPermissions.Group.Select()
      If dstPermissions.Group.TableAdapter.DLookup(Of Guid?)(dstPermissions.Group.PermissionGroupIDColumn, dstPermissions.Group.GroupNameColumn, drGroup.GroupName).HasValue Then
        Dim btnedResp As FENSALIXButtonOption = Nothing

        btnedResp = FENSALIXMessagePresentation.ShowAskCustomQuestion("A Permission Group with the Name '" & drGroup.GroupName & "' already exists. " & vbNewLine & vbNewLine & "Please select an option..." & vbNewLine & "  New: Import as a new Permission Group" & vbNewLine & "  Replace: Replace the existing Permission Group" & vbNewLine & "  Skip: Ignore the import of this Permission Group", "Group Exists", Nothing, Nothing, _
                                                                     New FENSALIXButtonOption("New", "Import as a new Permission Group with the suffix 'imported'"), _
                                                                     New FENSALIXButtonOption("Replace", "Replace the existing Permission Group and it's associate permissions data with the Imported Group"), _
                                                                     New FENSALIXButtonOption("Skip", "Ignore the import of this Permission Group and skip to the next group(s) if there are any"), _
                                                                     Nothing, Nothing)


        If btnedResp.Caption = "New" Then
          ' New keeps the row as an insert but renames it, e.g. 'Admins' becomes 'Admins imported
          ' ' followed by the current time text, cut to the name column's MaxLength.
          Dim strUnique As String = drGroup.GroupName & " imported " & FENSALIXDateTimeLibrary.Now.ToString
          drGroup.GroupName = FENSALIXStringLibrary.TruncateText(dstPermissions.Group.GroupNameColumn.MaxLength, strUnique)

        ElseIf btnedResp.Caption = "Replace" Then
          ' Replace deletes, through the table adapter, the group matched by this row's filter, so
          ' the imported row, still Added, takes its place on save.
          dstPermissions.Group.TableAdapter.Delete(dstPermissions.Group, drGroup.GetRowFilter())
        Else
          ' Any other answer marks the row Unchanged, so it drops out of the Added check below and
          ' isn't inserted.
          drGroup.AcceptChanges()
        End If
      End If
    Next

    Dim blnRowsHaveBeenAdded As Boolean = False
    ' Rows read by ReadXml arrive as Added, so this finds whether any group survived the prompts.
    ' If none did, nothing is saved and Nothing is returned, so the file isn't counted.
    For Each drGroup In dstPermissions.Group.Select
      If drGroup.RowState = DataRowState.Added Then blnRowsHaveBeenAdded = True
    Next

    If blnRowsHaveBeenAdded Then
      Return SavePermissionGroupData(dstPermissions)
    End If

    Return Nothing
  End Function

  Protected Overridable Function SavePermissionGroupData(ByVal dstPermissions As FENSALIXPermissionGroupDataSet) As Guid?
    ' Fixed data is removed and required fields are filled in before the save. The caller only
    ' gets here with an Added row, so the table isn't empty and the fallback first row exists.
    dstPermissions.RemoveFixedData()
    dstPermissions.EnsureRequiredFieldsAreFilledIn()
    Dim drSaved = dstPermissions.Group.Select()(0)
    For Each drGroup In dstPermissions.Group.Select()
      If drGroup.RowState = DataRowState.Added Then
        drSaved = drGroup
        Exit For
      End If
    Next
    dstPermissions.Save()
    ' Only the first added group row's ID is returned, even when a file holds several groups.
    Return drSaved.PermissionGroupID
  End Function
End Class

Public Class FENSALIXPermissionGroupExportCommand
  Inherits CCCbaseGridCommand

  Public Sub New()
    Me.SetProperties("Export...",
                     "Export the selected Permission Groups",
                     BrivaBexResourcesLibrary.Export,
                     Keys.Control Or Keys.Alt Or Keys.E)
  End Sub

  ''' <summary>
  ''' Export is off when any selected row has IsFixed True, and a null IsFixed counts as not fixed.
  ''' </summary>
  Public Overrides Function GetIsEnabled() As Boolean
    Dim blnEnable As Boolean = MyBase.GetIsEnabled

    If blnEnable Then
      For Each vRow As FENSALIX_Permission_GroupRow In Me.Grid.SelectedRows
        If vRow.IsFixed.GetValueOrDefault() Then
          blnEnable = False
        End If
      Next
    End If

    Return blnEnable
  End Function

  Protected Overrides Sub ExecuteCore(ByVal ctl As Control)
    If Me.Grid.IsSingleRecordSelected Then
      Dim dstPermissions As FENSALIXPermissionGroupDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXPermissionGroupDataSet)(Me)
      Dim drGroup As FENSALIX_Permission_GroupRow = TryCast(Me.Grid.SelectedRow(), FENSALIX_Permission_GroupRow)

      ' The group is loaded fresh from its ID rather than taken from the grid row, then fixed data
      ' is removed before writing.
      dstPermissions.Load(drGroup.PermissionGroupID.GetValueOrDefault())
      dstPermissions.RemoveFixedData()

      Dim dlg As New SaveFileDialog()
      dlg.Title = "Please select a file path to export the selected Permission Group to..."
      ' Invalid file-name characters are removed from the group name, e.g. 'Sales/Admin' gives
      ' 'SalesAdmin.cccpg.xml'.
      dlg.FileName = FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars(), dstPermissions.Group()(0).GroupName) & ".cccpg.xml"
      dlg.DefaultExt = "cccpg.xml"
      dlg.Filter = "Permission Group Definition (*.cccpg.xml)|*.cccpg.xml"

      If dlg.ShowDialog() = DialogResult.OK Then
        Try
          dstPermissions.WriteXml(dlg.FileName)
          FENSALIXMessagePresentation.ShowMessage("Exported Permission Group to '" & dlg.FileName & "'", "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
        Catch ex As IOException
          FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
        End Try
      End If

    ElseIf Me.Grid.AreMultipleRecordsSelected Then
      Dim dlg As New FolderBrowserDialog

      dlg.Description = "Please select a folder to export Permission Groups to..."

      If dlg.ShowDialog() = DialogResult.OK Then
        Dim strFileName As String = ""

        ' Each selected group gets its own dataset and a file named as in the single case. A write
        ' failure is shown and the loop moves on to the next group.
        For Each vRow As FENSALIX_Permission_GroupRow In Me.Grid.SelectedRows
          Dim dstPermissions As FENSALIXPermissionGroupDataSet = FENSALIXObjectFactory.CreateObject(Of FENSALIXPermissionGroupDataSet)(Me)
          dstPermissions.Load(vRow.PermissionGroupID.GetValueOrDefault())
          dstPermissions.RemoveFixedData()

          strFileName = Path.Combine(dlg.SelectedPath, FENSALIXStringLibrary.RemoveCharactersFromString(Path.GetInvalidFileNameChars(), dstPermissions.Group()(0).GroupName) & ".cccpg.xml")

          Try
            dstPermissions.WriteXml(strFileName)
          Catch ex As IOException
            FENSALIXMessagePresentation.ShowExceptionMessage(ex, ctl.FindForm(), ctl)
          End Try
        Next

        FENSALIXMessagePresentation.ShowMessage("Exported " & Me.Grid.SelectedRows.Length.ToString & " Permission Group(s) to:" & vbNewLine & dlg.SelectedPath, "Export success", ctl.FindForm(), ctl, MessageIconType.InfoMessage, MessageType.FadingMessage)
      End If
    End If
  End Sub

End Class

Public Class FENSALIXPermissionActionDeleteCommand
  Inherits FENSALIXGridDeleteCommand

  ''' <summary>
  ''' DefaultValue lets the designer skip serialising the property while it still holds "IsFixed".
  ''' </summary>
  <DefaultValue("IsFixed")>
  Public Property IsFixedColumnName As String = "IsFixed"


    ''' <summary>
    ''' Starts from the base result. Only when the grid's selected row comes from a table of the
    ''' same type as Table does it AND in Not IsFixed for every selected row, so one fixed row turns
    ''' delete off.
    ''' </summary>
    Public Overrides Function GetIsEnabled() As Boolean
        Dim blnEnable As Boolean = MyBase.GetIsEnabled

        If blnEnable Then
            Dim colIsFixed As DataColumn = Table.Columns(Me.IsFixedColumnName)

            If Me.Grid.SelectedRow IsNot Nothing AndAlso Table.GetType Is Me.Grid.SelectedRow.Table.GetType Then
                For Each vRow As FENSALIXDataRow In Me.Grid.SelectedRows
                    Try
                        blnEnable = blnEnable And Not CBool(vRow.GetItemData(colIsFixed))
                    Catch ex As Exception
                        Throw
                    End Try
                Next
            End If
        End If

        Return blnEnable
    End Function
End Class
