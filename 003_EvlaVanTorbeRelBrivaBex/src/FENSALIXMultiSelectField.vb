' Holds a set of lookup values as one comma-separated string and lets the user choose them in a
' FENSALIXMultiSelectList popup. Clicking the edit button, typing, or pressing Down or PageDown
' all open the popup through LoadDropDownList. That method seeds the popup with SelectedValue, and
' the popup writes its choice back through the same property. Setting SelectedValue rebuilds the
' displayed Text from the lookup and raises SelectedValueChanged. IsReallyReadOnly stops the popup
' from opening and stops Delete and the clear button from emptying the value. Lookup must be
' assigned before the popup can open.
Imports EvlaVan.TorbeRel.VallaDor

<System.ComponentModel.ToolboxItem(True)> <System.ComponentModel.DesignTimeVisible(True)> Public Class FENSALIXMultiSelectField
	Inherits FENSALIXEditBox
	Implements ICCCLookupControl
	Private m_Lookup As FENSALIXLookup
	Private _IsReallyReadOnly As Boolean
	Private m_blnHasLoadedDropDownList As Boolean
	Private m_SelectedValue As String
	Public Sub New()
		MyBase.New()
        Me.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.DropDown
    End Sub
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property Lookup() As FENSALIXLookup Implements ICCCLookupControl.Lookup
		Get
			Return m_Lookup
		End Get
		Set(ByVal value As FENSALIXLookup)
			m_Lookup = value
			' The private field is set here rather than the HasLoadedDropDownList property, so the
			' new lookup's data table is not cleared.
			m_blnHasLoadedDropDownList = False
		End Set
	End Property
    <System.ComponentModel.DefaultValue(False)> Public Property IsReallyReadOnly() As Boolean
		Get
			Return _IsReallyReadOnly
		End Get
		Set(ByVal value As Boolean)
			_IsReallyReadOnly = value
		End Set
	End Property
	Private Sub txtEditBox_ButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.ButtonClick
		LoadDropDownList()
	End Sub
	''' <summary>
	''' A new popup is built on every call and never reused. CheckNotNothing rejects a missing
	''' Lookup before anything is built.
	''' </summary>
	Private Sub LoadDropDownList()
		If Not IsReallyReadOnly Then
			FENSALIXCheck.CheckNotNothing(m_Lookup, "Lookup Property")
            Dim items As New FENSALIXMultiSelectList(m_Lookup, Me)
            BrivaBexStandardAppearanceLibrary.SetStandardFormAppearance(items)
            ' PointToScreen of the origin gives the field's top-left corner in screen coordinates.
            ' Adding Height drops the popup just below the field: a field at (100,200) that is 20
            ' high puts the popup at (100,220) before any on-screen adjustment.
            Dim PointOnScreen As Point = Me.PointToScreen(New Point())
			items.Location = New Point(PointOnScreen.X, PointOnScreen.Y + Me.Height)
			FENSALIXFormLibrary.EnsureWholeFormIsVisibleOnScreen(items)
			' The current value is seeded before Show so that earlier choices appear selected.
			items.SelectedValue = SelectedValue
			' The popup is stretched to the field's width when the field is wider; otherwise its
			' own width is used as the available width.
			If Me.Width > items.Width Then
				items.UpdateWidth(Me.Width)
			Else
				items.UpdateWidth(items.Width)
			End If
			items.Show()
		End If
	End Sub
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property HasLoadedDropDownList() As Boolean
		Get
			Return m_blnHasLoadedDropDownList
		End Get
		Set(ByVal value As Boolean)
			m_blnHasLoadedDropDownList = value
			' Setting the flag to False also clears the lookup's data table, when both exist;
			' setting it to True only stores the flag.
			If Not m_blnHasLoadedDropDownList Then
				If m_Lookup IsNot Nothing Then
					If m_Lookup.DataTable IsNot Nothing Then
						m_Lookup.DataTable.Clear(False)
					End If
				End If
			End If
		End Set
	End Property
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Public Property SelectedValue() As String
		Get
			Return m_SelectedValue
		End Get
		Set(ByVal value As String)
			m_SelectedValue = value
			If m_Lookup IsNot Nothing Then
				Dim arrValues As String() = Nothing
				' Len treats Nothing as 0, so for an empty value arrValues stays Nothing and the
				' all-items test cannot match.
				If Len(m_SelectedValue) > 0 Then arrValues = m_SelectedValue.Split(","c)
				' The branches are tried in order. For example, "3,7" against a table with 2 rows,
				' with TextWhenAllItemsSelected set to "All", shows "All". Parts are counted by a
				' plain comma split, not matched to rows.
				If Len(TextWhenAllItemsSelected) > 0 AndAlso arrValues IsNot Nothing AndAlso arrValues.Length = m_Lookup.DataTable.Rows.Count Then
					Me.Text = TextWhenAllItemsSelected
				ElseIf Len(TextWhenNoItemsSelected) > 0 AndAlso Len(m_SelectedValue) = 0 Then
					Me.Text = TextWhenNoItemsSelected
				ElseIf Len(m_SelectedValue) = 0 Then
					Me.Text = Nothing
				ElseIf m_Lookup.DataTable.GetType Is GetType(FENSALIXAdHocDataTable) Then
					Me.Text = m_SelectedValue
				Else
					Me.Text = FENSALIXLookup.GetDisplayLookupList(m_Lookup, m_SelectedValue)
				End If
			End If
			' The event is raised on every assignment, even when the value is unchanged or Lookup
			' is Nothing.
			OnSelectedValueChanged()
		End Set
	End Property
    <System.ComponentModel.Browsable(False)> <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> Private Property ICCCLookupControl_SelectedValue() As Object Implements ICCCLookupControl.SelectedValue
		Get
			Return SelectedValue
		End Get
		Set(ByVal value As Object)
			' Any object is converted to a string first, so interface callers go through the same
			' display logic.
			SelectedValue = FENSALIXDataTypeConverter.Convert(Of String)(value)
		End Set
	End Property
	Public Overrides Property Text() As String Implements ICCCLookupControl.Text
		Get
			Return MyBase.Text
		End Get
		Set(ByVal value As String)
			MyBase.Text = value
		End Set
	End Property
	Public Event SelectedValueChanged As EventHandler
	Protected Overridable Sub OnSelectedValueChanged()
		RaiseEvent SelectedValueChanged(Me, New EventArgs)
	End Sub
	'#Region "Methods for controlling the use of MaintainData option on the menu"
	Public Sub MaintainDataForCombo()
		' Finds the details form type by the lookup data source's form name and opens a generic
		' list-and-details form over the lookup's table and view. Requires Lookup and its
		' DataTable.
		Dim objLookup As FENSALIXLookup = Me.Lookup
		Dim strName As String = FENSALIXDataEntryFormFactory.GetFormNameForDataSource(objLookup.DataTable.DataSourceDefinition, False)
		Dim GMDCID As Type = FENSALIXDataEntryFormFactory.GetInstance.FindDetailsFormType(strName)
        Dim frmChild As New FENSALIXGenericMaintenanceListAndDetailsForm(objLookup.DataTable, objLookup.DataView, GMDCID, Nothing, False)
        Me.MaintainDataForCombo(frmChild, Nothing, Nothing)
    End Sub
	Private m_MaintainDataForComboHelper As FENSALIXMaintainDataForComboHelper
	Public Sub MaintainDataForCombo(ByVal MaintenanceForm As CCCbaseForm, ByVal OptionalTextToFind As String, ByVal OptionalColumnToFindOn As String) Implements ICCCLookupControl.MaintainDataForCombo
		' The helper is created once and kept; SupportsMultipleRows is set only at creation, but
		' Combo is reassigned on each call.
		If m_MaintainDataForComboHelper Is Nothing Then
			m_MaintainDataForComboHelper = New FENSALIXMaintainDataForComboHelper
			m_MaintainDataForComboHelper.SupportsMultipleRows = True
		End If
		m_MaintainDataForComboHelper.Combo = Me
		m_MaintainDataForComboHelper.MaintainDataForCombo(MaintenanceForm, OptionalTextToFind, OptionalColumnToFindOn)
	End Sub
	'#End Region

    <System.ComponentModel.DefaultValue(CStr(Nothing))> Public Property TextWhenAllItemsSelected As String
    Public Sub SelectAllItems()
        ' Builds a popup that is never shown. Its constructor loads the data if needed, and the
        ' result is read back before the popup is disposed.
        Dim objList As New FENSALIXMultiSelectList(m_Lookup, Me)
		objList.SelectAllItems()
		SelectedValue = objList.SelectedValue
		objList.Dispose()
	End Sub
	Private Sub Me_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress
		'Typing in the field should always show the list
		e.Handled = True
		' Because the keystroke is marked handled, typed characters never reach the text.
		LoadDropDownList()
	End Sub
	Private Sub Me_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		If Not IsReallyReadOnly Then
			If e.KeyCode = Keys.Down Or e.KeyCode = Keys.PageDown Then
				e.Handled = True
				LoadDropDownList()
			ElseIf e.KeyCode = Keys.Delete Then
				e.Handled = True
				' Clearing goes through SelectedValue, so Text is reset and SelectedValueChanged
				' is raised.
				SelectedValue = Nothing
			End If
		End If
	End Sub
    <System.ComponentModel.DefaultValue(CStr(Nothing))> Public Property TextWhenNoItemsSelected() As String
		Get
			Return m_TextWhenNoItemsSelected
		End Get
		Set(ByVal value As String)
			m_TextWhenNoItemsSelected = value
			' The text is replaced at once only while nothing is selected.
			If Len(m_SelectedValue) = 0 Then Text = m_TextWhenNoItemsSelected
		End Set
	End Property
	Private m_TextWhenNoItemsSelected As String
	Protected Overrides Sub OnClearButtonClicked(ByVal e As System.ComponentModel.CancelEventArgs)
		MyBase.OnClearButtonClicked(e)
		If Not IsReallyReadOnly Then
			SelectedValue = Nothing
			' This still shows the placeholder when Lookup is Nothing, because the SelectedValue
			' setter leaves Text alone in that case.
			Text = m_TextWhenNoItemsSelected
		End If
	End Sub
End Class
