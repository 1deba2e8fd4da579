' A search form that lists a CCCDataTable's rows in grdList and opens a details form for a row.
' The constructor stores the table, a view, the details form type and the title. When no view is
' given and a table is, it builds a default view instead. OnLoad binds the grid, and the grid's
' CreateDetailsForm event asks GetDetailsFormType which form to build. The generic subclasses fix
' the table and details form types. One creates the table itself, and the list-only one returns no
' details form type.
Imports System.Collections.Generic

Public Class FENSALIXGenericMaintenanceListAndDetailsForm
    Inherits BrivaBex.FENSALIXBaseSearchForm

    Private m_DataTable As VallaDor.CCCDataTable = Nothing
    Private m_View As VallaDor.FENSALIXDataViewDataSet = Nothing
    Private m_DetailsFormType As Type

    Private m_Title As String = ""

    ''' <summary>
    ''' Starts at 1. The constructor copies it to grdList, and the setter pushes each later change.
    ''' </summary>
    Private m_GridHeaderLines As Integer = 1

    Public Property GridHeaderLines() As Integer
        Get
            Return m_GridHeaderLines
        End Get
        Set(ByVal value As Integer)
            m_GridHeaderLines = value
            grdList.HeaderLines = value
        End Set
    End Property

    Public Sub New()
        ' Leaves table, view and details type as Nothing, so OnLoad binds nothing and no details
        ' form is created.
        Me.New(Nothing, Nothing, Nothing, Nothing, False)
    End Sub
    Public Sub New(ByVal Table As VallaDor.CCCDataTable, ByVal View As VallaDor.FENSALIXDataViewDataSet, ByVal DetailsFormType As Type, ByVal FormTitle As String, ByVal IsReadOnlyList As Boolean)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_DataTable = Table
        ' A given view is used as is, even without a table. With both Nothing, m_View stays
        ' Nothing.
        If View Is Nothing AndAlso Not m_DataTable Is Nothing Then
            m_View = VallaDor.FENSALIXDataViewDataSet.CreateDataViewDefault(m_DataTable)
        Else
            m_View = View
        End If
        m_DetailsFormType = DetailsFormType

        ' Len of Nothing is 0, so a missing title also falls back to the table's caption. For
        ' example, caption "Customers" becomes the title.
        If Len(FormTitle) = 0 AndAlso Not m_DataTable Is Nothing Then
            FormTitle = m_DataTable.DataSourceDefinitionRow.Caption
        End If
        m_Title = FormTitle
        Me.Text = FormTitle
        ' Uses the property's current value, which is 1 here unless a subclass changed the field
        ' first.
        grdList.HeaderLines = GridHeaderLines

        If IsReadOnlyList Then
            ' A read-only list shows no buttons panel and no view-details command.
            grdList.ShowButtonsPanel = False
            grdList.ViewDetailsCommand.IsVisible = False
        End If


    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)
        ' Reapplied after the base load runs, so the stored title is what shows once the form is
        ' loaded.
        Me.Text = m_Title
        ' Binding waits for load and needs both a table and a view.
        If m_DataTable IsNot Nothing AndAlso m_View IsNot Nothing Then
            grdList.SetDataSource(m_DataTable, m_View)
        End If
    End Sub


    ''' <summary>
    ''' Override point; returning Nothing means the grid gets no details form.
    ''' </summary>
    Protected Overridable Function GetDetailsFormType() As Type
        If Not m_DetailsFormType Is Nothing Then
            Return m_DetailsFormType
        End If
        Return Nothing
    End Function

    Private Sub grdList_CreateDetailsForm(ByVal sender As Object, ByVal e As BrivaBexDetailsFormEventArgs) Handles grdList.CreateDetailsForm
        Dim p As Type = GetDetailsFormType()
        If Not p Is Nothing Then
            ' If the created object is not an ICCCDataEntryForm, TryCast yields Nothing and
            ' e.DetailsForm is set to Nothing. When p is Nothing, e is left untouched.
            e.DetailsForm = TryCast(VallaDor.FENSALIXObjectFactory.CreateObject(p, Me), ICCCDataEntryForm)
        End If
    End Sub

    Public Overrides Function GetScreenCaption() As String
        If Not m_DataTable Is Nothing AndAlso Not m_DataTable.DataSourceDefinitionRow Is Nothing Then
            If Len(m_DataTable.DataSourceDefinitionRow.Caption) > 0 Then
                ' For example, caption "Customers" gives "Customers List". A table without a
                ' caption falls back to the base caption.
                Return m_DataTable.DataSourceDefinitionRow.Caption + " List"
            End If
        End If
        Return MyBase.GetScreenCaption()
    End Function

    Public Overrides ReadOnly Property ScreenName() As String
        Get
            If Not m_DataTable Is Nothing Then
                If Not m_DataTable.DataSourceDefinitionRow Is Nothing Then
                    If Len(m_DataTable.DataSourceDefinitionRow.DataSourceName) > 0 Then
                        ' For example, data source "Customer" gives "CustomerListForm".
                        Return m_DataTable.DataSourceDefinitionRow.DataSourceName & "ListForm"
                    End If
                End If
            End If
            Return MyBase.ScreenName()
        End Get
    End Property

    Protected Overrides Function GetUniqueStringForContext() As String
        ' Joins the form's Name and DataSourceID with an underscore.
        Return Me.Name & "_" & Me.DataSourceID.ToString
    End Function
End Class

''' <summary>
''' T must be a table type with a parameterless constructor, and F a details form type.
''' </summary>
Public Class FENSALIXGenericMaintenanceListAndDetailsForm(Of T As {VallaDor.CCCDataTable, New}, F As {CCCbaseDetailsForm, New})
    Inherits FENSALIXGenericMaintenanceListAndDetailsForm

    Public Sub New()
        ' Still creates a table through the other constructor; only view and title are left empty.
        Me.New(Nothing, Nothing, False)
    End Sub
    Public Sub New(ByVal View As VallaDor.FENSALIXDataViewDataSet, ByVal FormTitle As String, ByVal IsReadOnlyList As Boolean)
        ' A fresh T is built through the object factory, so a default view follows when View is
        ' Nothing.
        MyBase.New(VallaDor.FENSALIXObjectFactory.CreateObject(Of T)(), View, GetType(F), FormTitle, IsReadOnlyList)
    End Sub
    Public Sub New(ByVal Table As T, ByVal View As VallaDor.FENSALIXDataViewDataSet, ByVal FormTitle As String, ByVal IsReadOnlyList As Boolean)
        MyBase.New(Table, View, GetType(F), FormTitle, IsReadOnlyList)
    End Sub
End Class

Public Class FENSALIXGenericMaintenanceListForm(Of T As {VallaDor.CCCDataTable, New})
    Inherits FENSALIXGenericMaintenanceListAndDetailsForm(Of T, BrivaBex.FENSALIXGenericMaintenanceDetailsForm)
    ''' <summary>
    ''' Implicitly calls the parameterless base constructor, which creates a T table.
    ''' </summary>
    Public Sub New()
    End Sub
    Public Sub New(ByVal View As VallaDor.FENSALIXDataViewDataSet, ByVal FormTitle As String, ByVal IsReadOnlyList As Boolean)
        MyBase.New(View, FormTitle, IsReadOnlyList)
    End Sub

    ''' <summary>
    ''' Returning Nothing means CreateDetailsForm never builds the details form type passed to the
    ''' base.
    ''' </summary>
    Protected Overrides Function GetDetailsFormType() As Type
        Return Nothing
    End Function
End Class
