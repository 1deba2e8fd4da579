' Hosts a text box holding a context string and a button that opens a picker dialog, along with
' the data source IDs and available-contexts string it was set up with. Initialise must run first:
' it fills the text box, the available contexts and the ID array, and every accessor that reads
' IDs or contexts goes through CheckIsInitialised. A non-empty ID array is the only sign of
' initialisation, so calling Initialise with no IDs, or calling Clear, puts the control back into
' the uninitialised state. Edits to the text box raise SelectedContextChanged once the control is
' created. ValidateContexts checks the text against the single-context flag.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXContextStringPicker

    Private _IncludeStandardContexts As Boolean = True
    <System.ComponentModel.DefaultValue(True)> _
Public Property IncludeStandardContexts() As Boolean
        Get
            Return _IncludeStandardContexts
        End Get
        Set(ByVal value As Boolean)
            _IncludeStandardContexts = value
        End Set
    End Property


    Private _OnlyAllowUserToPickOneContext As Boolean = False
    <System.ComponentModel.DefaultValue(False)> _
    Public Property OnlyAllowUserToPickOneContext() As Boolean
        Get
            Return _OnlyAllowUserToPickOneContext
        End Get
        Set(ByVal value As Boolean)
            _OnlyAllowUserToPickOneContext = value
        End Set
    End Property


    ''' <summary>
    ''' Starts as an empty array, so IsInitialised is False until Initialise supplies at least one
    ''' ID.
    ''' </summary>
    Private m_DataSourceIDs As Guid() = New Guid() {}

    Public Sub Initialise(ByVal strSelectedContexts As String, ByVal strAvailableContexts As String, ByVal ParamArray DataSourceIDs() As Guid)

        txtViewContext.Text = strSelectedContexts
        m_strAvailableContexts = strAvailableContexts
        ' With no IDs passed, the ParamArray is an empty array, and the control stays
        ' uninitialised.
        m_DataSourceIDs = DataSourceIDs
    End Sub

    Public Sub Clear()
        txtViewContext.Text = ""
        m_strAvailableContexts = ""
        ' Setting this to Nothing makes IsInitialised False again, so later reads fail the
        ' initialisation check until Initialise runs again.
        m_DataSourceIDs = Nothing
    End Sub

    <ObsoleteAttribute("This now only returns the first data source ID as more than one data source ID can be specified. Please see DataSourceIDCount and the overload of this that takes a single integer parameter")> _
    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataSourceID() As Guid
        Get
            ' Forwards to the indexed overload with index 0, so it returns only the first ID and
            ' runs the same initialisation check.
            Return Me.DataSourceID(0)
        End Get
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataSourceID(ByVal Index As Integer) As Guid
        Get
            CheckIsInitialised()
            ' Index is zero-based and must be below DataSourceIDCount.
            Return m_DataSourceIDs(Index)
        End Get
    End Property

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property DataSourceIDCount() As Integer
        Get
            CheckIsInitialised()
            Return m_DataSourceIDs.Length
        End Get
    End Property

    Public Function GetDataSourceIDs() As Guid()
        CheckIsInitialised()
        ' The copy goes into a new array, so a caller that changes the returned array does not
        ' change the IDs this control holds.
        Dim DestArray() As Guid = New Guid(m_DataSourceIDs.Length - 1) {}
        For i As Integer = 0 To m_DataSourceIDs.Length - 1
            DestArray(i) = m_DataSourceIDs(i)
        Next
        Return DestArray
    End Function

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property IsInitialised() As Boolean
        Get
            ' The Nothing test must come first because AndAlso short-circuits, and Clear leaves
            ' the array as Nothing.
            Return (Not m_DataSourceIDs Is Nothing AndAlso m_DataSourceIDs.Length > 0)
        End Get
    End Property
    Private Sub CheckIsInitialised()
        FENSALIXCheck.CheckCondition(IsInitialised, "Initialise() must be called first")
    End Sub

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public Property SelectedContexts() As String
        Get
            CheckIsInitialised()
            Return txtViewContext.Text
        End Get
        Set(ByVal value As String)
            CheckIsInitialised()
            txtViewContext.Text = value
        End Set
    End Property

    Public Property m_strAvailableContexts As String

    <ComponentModel.Browsable(False), ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)> _
    Public ReadOnly Property AvailableContexts() As String
        Get
            CheckIsInitialised()
            Return m_strAvailableContexts
        End Get
    End Property

    Private Sub btnChange_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChange.Click
        CheckIsInitialised()

        ' The two flags are copied onto the dialog before its Initialise is called with this
        ' picker, and the dialog is then shown modally over the form that contains this control.
        Dim SelectStandardReportsdlg As FENSALIXContextStringPickerDialog = FENSALIXObjectFactory.CreateObject(Of FENSALIXContextStringPickerDialog)(Me)
        SelectStandardReportsdlg.IncludeStandardContexts = IncludeStandardContexts
        SelectStandardReportsdlg.OnlyAllowUserToPickOneContext = OnlyAllowUserToPickOneContext
        SelectStandardReportsdlg.Initialise(Me)

        FENSALIXFormOpener.OpenFormModal(SelectStandardReportsdlg, Me.FindForm)
    End Sub

    Public Event SelectedContextChanged(ByVal sender As Object)
    Protected Overridable Sub OnSelectedContextChanged(ByVal sender As Object)
        RaiseEvent SelectedContextChanged(sender)
    End Sub

    Private Sub txtViewContext_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtViewContext.TextChanged
        ' Initialise sets the text box directly, so setting it before the control is created
        ' raises no SelectedContextChanged.
        If Me.Created Then
            Me.OnSelectedContextChanged(sender)
        End If
    End Sub


    Public Function ValidateContexts() As FENSALIXBrokenRulesList
        Dim BadRules As FENSALIXBrokenRulesList = New FENSALIXBrokenRulesList

        ' The selection is treated as a comma-separated list, so any comma means more than one
        ' context. For example, "A,B" adds one strict broken rule, while "A" or an empty string
        ' adds none. Reading SelectedContexts also runs the initialisation check.
        If Me.OnlyAllowUserToPickOneContext Then
            Dim LiveContext As String = SelectedContexts

            If Len(LiveContext) > 0 AndAlso LiveContext.IndexOf(",") >= 0 Then
                BadRules.Add("Only one context may be picked", EnforcementLevel.StrictEnforcement)
            End If

        End If

        ' When OnlyAllowUserToPickOneContext is False, the list is always returned empty.
        Return BadRules
    End Function

End Class
