Option Explicit On
Option Strict On
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' This combo replaces its own drop-down with a borderless popup form hosting a
''' FENSALIXAvailableColumnList. Each selection is checked against the permission mode.
''' </summary>
<System.ComponentModel.ToolboxItem(True)> _
<System.ComponentModel.DesignTimeVisible(True)> _
Public Class FENSALIXAvailableColumnCombo
  Inherits Janus.Windows.EditControls.UIComboBox


  #Region "Private Member Variables"
  ''' <summary>
  ''' Object reference to which available columns to add into dropdowns
  ''' </summary>
  ''' <remarks></remarks>
  Private m_AvailableColumns As EvlaVan.TorbeRel.VallaDor.ICCCAvailableColumnList

  ''' <summary>
  ''' If this is set to true the dropdown will choose columns by their category
  ''' name.  If this is set to false the dropdown will always be a flat list
  ''' of columns
  '''</summary>
  Private m_blnChooseByCategory As Boolean

  ''' <summary>
  ''' Filter expression for the available columns
  ''' </summary>
  ''' <remarks></remarks>
  Private m_strAvailableColumnsFilter As String

  ''' <summary>
  ''' Explains which available columns (if any) will show up
  ''' depending on the permissions the user has.
  ''' </summary>
  ''' <remarks></remarks>
  Private m_PermissionMode As EvlaVan.TorbeRel.VallaDor.AvailableColumnPermissionMode = EvlaVan.TorbeRel.VallaDor.AvailableColumnPermissionMode.NoRestrictions

  ''' <summary>
  ''' Prevent combos from reacting on selected index changed event if specified
  ''' </summary>
  ''' <remarks></remarks>
  Private m_blnDisableOnSelectedValueChangedEvent As Boolean = False
  #End Region

#Region "Initialise Method"
  Private WithEvents m_DropDown As FENSALIXAvailableColumnList
  ''' <summary>
  ''' Sets the Reference for Available Columns, the filter for the list and the permission mode
  ''' </summary>
  ''' <param name="AvailableColumns"></param>
  ''' <param name="AvailableColumnsFilter"></param>
  ''' <param name="PermissionMode"></param>
  ''' <remarks></remarks>
  Public Sub Initialise(ByVal AvailableColumns As EvlaVan.TorbeRel.VallaDor.ICCCAvailableColumnList, ByVal AvailableColumnsFilter As String, ByVal PermissionMode As AvailableColumnPermissionMode)
    ' Initialise must run before the list is dropped or a value is selected, because those paths
    ' use m_AvailableColumns.
    m_PermissionMode = PermissionMode
    m_AvailableColumns = AvailableColumns
    m_strAvailableColumnsFilter = AvailableColumnsFilter

    ' The bound list is the column table filtered by m_strAvailableColumnsFilter. SelectedValue is
    ' a DataViewColumnName, and Caption is the text shown.
    Dim dvAvailableColumns As DataView = New DataView(CType(m_AvailableColumns.GetColumnsAsTable(False, Nothing), DataTable), m_strAvailableColumnsFilter, "", DataViewRowState.CurrentRows)

    Me.DataSource = dvAvailableColumns
    Me.DisplayMember = "Caption"
    Me.ValueMember = "DataViewColumnName"

  End Sub

  ''' <summary>
  ''' Sets the Reference for Available Columns and the filter for the list [without specifying the permission mode, default value is used]
  ''' </summary>
  ''' <param name="AvailableColumns"></param>
  ''' <param name="AvailableColumnsFilter"></param>
  ''' <remarks></remarks>
  Public Sub Initialise(ByVal AvailableColumns As EvlaVan.TorbeRel.VallaDor.ICCCAvailableColumnList, ByVal AvailableColumnsFilter As String)
    ' Without a mode, every column can be selected.
    Call Initialise(AvailableColumns, AvailableColumnsFilter, EvlaVan.TorbeRel.VallaDor.AvailableColumnPermissionMode.NoRestrictions)
  End Sub
#End Region

#Region "Friend Methods"

  ''' <summary>
  ''' ViewOnly allows any permission except FieldIsInaccessible. EditOnly allows only
  ''' FieldCanBeEdited. NoRestrictions, or any other mode, allows every column. Permissions are
  ''' looked up for the current user on each call.
  ''' </summary>
  Private Function AllowColumnToBeSelected(ByVal Column As ICCCAvailableColumn) As Boolean
    'checks if our column can be selected by the current user
    If (m_PermissionMode = TorbeRel.VallaDor.AvailableColumnPermissionMode.ViewOnly) Then
      'return true if the columns permission is not "DENY VIEW"
      Return (TorbeRel.VallaDor.CCCPermissionsLibrary.GetFieldPermissions _
              (TorbeRel.VallaDor.CCCAuthenticationLibrary.GetCurrentUserName(Nothing), _
               Column, _
               Nothing) _
              <> TorbeRel.VallaDor.FieldPermissions.FieldDataHidden)

    ElseIf (m_PermissionMode = TorbeRel.VallaDor.AvailableColumnPermissionMode.EditOnly) Then
      'return true if the columns permission is "EDIT"
      Return TorbeRel.VallaDor.CCCPermissionsLibrary.GetFieldPermissions _
                (TorbeRel.VallaDor.CCCAuthenticationLibrary.GetCurrentUserName(Nothing), _
                 Column, _
                 Nothing) _
                 = TorbeRel.VallaDor.FieldPermissions.FieldEditable

    Else 'default
      Return True

    End If
  End Function

#End Region


#Region "Value Changed"


  ''' <summary>
  '''  when the user changes the selected available column
  ''' </summary>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub OnSelectedValueChanged(ByVal e As System.EventArgs)
    'base call
    MyBase.OnSelectedValueChanged(e)

    ' While this flag is set, the value is only mirrored into the popup with no permission check.
    ' It is raised only around resetting a refused selection.
    If m_blnDisableOnSelectedValueChangedEvent = True Then
      'simply update dropdown is we disabled the event
      If m_DropDown IsNot Nothing Then
        m_DropDown.SelectedColumnName = CType(MyBase.SelectedValue, String)
      End If
    Else
      'normal operation, check the combo
      If (m_DropDown IsNot Nothing) Then
        '.. then from the AvailableColumns object if we have permissions to select it
        Dim fieldCanBeSelected As Boolean = True

        'search for column in AvailableColumns object
        Dim acCurrentColumn As EvlaVan.TorbeRel.VallaDor.ICCCAvailableColumn = m_AvailableColumns.FindByColumnName(CType(MyBase.SelectedValue, String))

        ' A name not found in m_AvailableColumns is allowed, because fieldCanBeSelected stays
        ' True.
        If acCurrentColumn IsNot Nothing Then
          'check for permissions
          fieldCanBeSelected = Me.AllowColumnToBeSelected(acCurrentColumn)
        End If

        If fieldCanBeSelected = True Then
          'update the dropdown
          m_DropDown.SelectedColumnName = CType(MyBase.SelectedValue, String)
        Else
          'cancel the selected undo the selection
          Dim strColumnNameAttempted As String = CType(MyBase.SelectedValue, String)

          ' The order matters here. The popup is cleared first, then the flag is raised only
          ' around the base reset, so the reset to Nothing is neither checked again nor reported
          ' twice.
          m_DropDown.SelectedColumnName = Nothing 'might throw event OnSelectedColumnName_Changed
          m_blnDisableOnSelectedValueChangedEvent = True
          MyBase.SelectedValue = Nothing 'tirgger event but it won't be processed since the flag is True
          m_blnDisableOnSelectedValueChangedEvent = False

          'Permission Denied Message
          Select Case m_PermissionMode
            Case TorbeRel.VallaDor.AvailableColumnPermissionMode.ViewOnly
              FENSALIXMessagePresentation.ShowMessage("Could not select column '" & strColumnNameAttempted & "' as you do not have permissions to view this column", _
                                      "Could not Select Column", _
                                      Me.FindForm, _
                                      Me, _
                                      MessageIconType.WarningMessage, _
                                      MessageType.FadingMessage)
            ' This covers EditOnly. NoRestrictions never reaches here because
            ' AllowColumnToBeSelected returns True for it.
            Case Else
              FENSALIXMessagePresentation.ShowMessage("Could not select column '" & strColumnNameAttempted & "' as you do not have permissions to edit this column", _
                                      "Could not Select Column", _
                                      Me.FindForm, _
                                      Me, _
                                      MessageIconType.WarningMessage, _
                                      MessageType.FadingMessage)

          End Select
        End If
      Else
        'check for user permissions using 
        Dim fieldCanBeSelected As Boolean = True 'optimist

        'the dropdown hasn't been opened before so there is no reference 
        '    to an object of the FENSALIXAvailableColumnList class,
        '    we must simply check the underlying ahailable column object
        Dim ctrsValue As String = TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(CObj(MyBase.SelectedValue))
        Dim acCurrentColumn As EvlaVan.TorbeRel.VallaDor.ICCCAvailableColumn = Nothing

        ' Len treats Nothing as zero, so clearing the selection never triggers a permission check.
        If Len(ctrsValue) > 0 Then
          acCurrentColumn = m_AvailableColumns.FindByColumnName(ctrsValue)
        End If

        If acCurrentColumn IsNot Nothing Then
          'check for permissions
          fieldCanBeSelected = Me.AllowColumnToBeSelected(acCurrentColumn)
        End If

        If fieldCanBeSelected = False Then
          Dim strColumnNameAttempted As String = CType(MyBase.SelectedValue, String)

          m_blnDisableOnSelectedValueChangedEvent = True
          MyBase.SelectedValue = Nothing 'tirgger event but it won't be processed
          m_blnDisableOnSelectedValueChangedEvent = False

          'Permission Denied Message
          Select Case m_PermissionMode
            Case TorbeRel.VallaDor.AvailableColumnPermissionMode.ViewOnly
              FENSALIXMessagePresentation.ShowMessage("Could not select column '" & strColumnNameAttempted & "' as you do not have permissions to view this column", _
                                      "Could not Select Column", _
                                      Me.FindForm, _
                                      Me, _
                                      MessageIconType.WarningMessage, _
                                      MessageType.FadingMessage)
            Case Else
              FENSALIXMessagePresentation.ShowMessage("Could not select column '" & strColumnNameAttempted & "' as you do not have permissions to edit this column", _
                                      "Could not Select Column", _
                                      Me.FindForm, _
                                      Me, _
                                      MessageIconType.WarningMessage, _
                                      MessageType.FadingMessage)

          End Select

        End If

      End If
    End If
  End Sub

#End Region

#Region "Drop / Hide List"

  ''' <summary>
  ''' Display the drop-down list of available columns.
  ''' </summary>
  ''' <param name="setCapture"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub DropListControl(ByVal setCapture As Boolean)
    Const CONTROL_VERTICAL_OFFSET As Int32 = 0

    ' Dropping the list while it is visible toggles it closed. Otherwise a new list and form are
    ' built on every open.
    If m_f IsNot Nothing AndAlso m_f.Visible Then
      'if the form is visible, then hide it.
      Call HideDropDown()

    Else
      Dim ctlACC As New FENSALIXAvailableColumnList
      ctlACC.Initialise(m_AvailableColumns.GetColumnsAsTable(False, Nothing), m_strAvailableColumnsFilter, False, m_blnChooseByCategory)
      ctlACC.Dock = DockStyle.Fill

      m_f = New Form
      m_f.StartPosition = FormStartPosition.Manual
      m_f.Controls.Add(ctlACC)

      BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(ctlACC)
      m_f.FormBorderStyle = FormBorderStyle.None

      Dim pt As Point = Me.PointToScreen(Point.Empty)
      ' The popup opens directly below the control. For example, a control at screen point (100,
      ' 200) with height 21 puts the popup at (100, 221).
      m_f.Location = New Point(pt.X, pt.Y + Me.Height - CONTROL_VERTICAL_OFFSET)
      ' The popup is widened to at least the control's width and is never narrowed.
      If (Me.Width > m_f.Width) Then
        m_f.Width = Me.Width
      End If
      m_f.ShowInTaskbar = False

      ' Pop the Form to the screen
      m_f.Show(CType(Me.FindForm(), IWin32Window))

      'Ensure that the filter shows the available columns in this combobox only! 
      ctlACC.SelectedColumnName = CType(MyBase.SelectedValue, String)

      ' setup the event handler
      m_DropDown = ctlACC
    End If
  End Sub

  ''' <summary>
  ''' If you click out side of the form, then flick the list closed.
  ''' </summary>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Protected Overrides Sub OnLeave(ByVal e As System.EventArgs)
    MyBase.OnLeave(e)
    If Not (Me.IsDisposed) Then
      Call HideDropDown()
    End If
  End Sub

  ''' <summary>
  ''' Hides the Dropdown List of available columns (if the list is found)
  ''' </summary>
  ''' <remarks></remarks>
  Private Sub HideDropDown()
    'store a temporary reference to the dropdown list
    Dim tmpDropDown As Form = m_f
    Dim tmpDrop As FENSALIXAvailableColumnList = m_DropDown

    'set the member variables to nothing before removing the references
    m_f = Nothing
    m_DropDown = Nothing

    If tmpDrop IsNot Nothing AndAlso tmpDrop.IsDisposed = False Then
      ' The category mode chosen in the popup is kept for the next time the list opens, unless the
      ' popup is already disposed.
      m_blnChooseByCategory = tmpDrop.ChooseByCategory
    End If

    'close and dispose of the dropdown form
    If tmpDropDown IsNot Nothing Then tmpDropDown.Close()
    If tmpDropDown IsNot Nothing Then tmpDropDown.Dispose()
  End Sub

#End Region

#Region "Form"

  Private WithEvents m_f As System.Windows.Forms.Form
#End Region

#Region "Available Column Changed"

  Private Sub m_DropDown_SelectedColumnNameChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles m_DropDown.ColumnClicked

    ' Setting SelectedValue runs the permission check in OnSelectedValueChanged while the popup is
    ' still referenced. The Sleep then blocks the UI thread for 200 ms before the popup closes.
    Me.SelectedValue = m_DropDown.SelectedColumnName
    System.Threading.Thread.Sleep(200) 'Achtung: Small delay before hiding
    Me.HideDropDown()

  End Sub
#End Region

#Region "Visible Changed"

  Protected Overrides Sub OnVisibleChanged(ByVal e As System.EventArgs)
    MyBase.OnVisibleChanged(e)

    'Hide the 'drop down' if you can no longer see the control.
    If (Me.Visible = False) Then
      Call HideDropDown()
    End If
  End Sub
#End Region

#Region "Form Deactivate"

  Private Sub m_f_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) _
  Handles m_f.Deactivate
    Call HideDropDown()
    ' When the popup loses activation, for example after a click elsewhere, it closes and
    ' activation goes back to the hosting form.
    Me.FindForm.Activate()
  End Sub
#End Region

#Region "Key Press"

  Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)

#If DEBUG Then
#If TRACE_DEBUG_ON Then
		FENSALIXDebug.PrintLine(me.GetType.name & ".OnKeyPress")
#End If
#End If

    'Show Field Information - This method does nothing if no columns
    ' are selected or the DocFX class is not defined for the selected
    ' column (or field). 
    'Note: The SHIFT+F1
    If e.Shift AndAlso e.KeyCode = Keys.F1 Then
      'from the base object we get the text name
      Dim strColumnName As String = _
      TorbeRel.VallaDor.FENSALIXDataTypeConverter.Convert(Of String)(CObj(MyBase.SelectedValue))

      Dim column As EvlaVan.TorbeRel.VallaDor.ICCCAvailableColumn = Nothing
      If Len(strColumnName) > 0 Then
        column = Me.m_AvailableColumns.FindByColumnName(strColumnName)
      End If

      If column IsNot Nothing Then
        Dim strFieldCaption As String = strColumnName

        ' If the column has no caption, the column name is used instead. Field info is always
        ' shown with FieldCanBeEdited.
        If Len(column.Caption) > 0 Then
          strFieldCaption = column.Caption
        End If

        FENSALIXMessagePresentation.ShowFieldInfo(Me, _
                                             strFieldCaption, _
                                             Nothing, _
                                             Nothing, _
                                             column, _
                                             Nothing, _
                                             FieldPermissions.FieldEditable, _
                                             "NOTE: This is information about the Column Selected in this list." _
                                            )
      End If
    End If

    ' The base handler still receives every key, Shift+F1 included.
    MyBase.OnKeyDown(e)
  End Sub
#End Region

End Class
