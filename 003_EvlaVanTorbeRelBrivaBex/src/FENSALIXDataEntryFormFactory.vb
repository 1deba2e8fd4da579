Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Finds and creates the details (data entry) form of a data source. A data source's details form
''' is named after it as its classes are, without underscores: "_CCC_HelpTopic" gives
''' CCCHelpTopicDetailsForm (the object factory finds it under either spelling, FENSALIXHelpTopicDetailsForm).
''' </summary>
Public Class FENSALIXDataEntryFormFactory
    Implements IDisposable

    Public Shared Function GetInstance() As FENSALIXDataEntryFormFactory
        Return CCCbaseSharedReplaceableLibrary(Of FENSALIXDataEntryFormFactory).GetInstance()
    End Function

    ''' <summary>The name of the form that edits rows of DataSource (its list form where ListForm is set).</summary>
    Public Shared Function GetFormNameForDataSource(ByVal DataSource As CCCDataSourceDataSet, ByVal ListForm As Boolean) As String
        If DataSource Is Nothing OrElse DataSource.DataSourceRow Is Nothing Then Return Nothing
        Return DataSource.DataSourceRow.DataSourceName.Replace("_", "") & If(ListForm, "ListForm", "DetailsForm")
    End Function

    ''' <summary>The type of the details form named FormName, or Nothing where the program has none.</summary>
    Public Overridable Function FindDetailsFormType(ByVal FormName As String) As Type
        If Len(FormName) = 0 Then Return Nothing
        Dim FormType As Type = FENSALIXObjectFactory.FindType(FormName, Nothing, AssemblyType.WinUI)
        If FormType IsNot Nothing AndAlso GetType(ICCCDataEntryForm).IsAssignableFrom(FormType) Then Return FormType
        Return Nothing
    End Function

    ''' <summary>A new details form named FormName, or Nothing where the program has none.</summary>
    Public Shared Function CreateDetailsForm(ByVal FormName As String) As ICCCDataEntryForm
        Dim FormType As Type = GetInstance().FindDetailsFormType(FormName)
        If FormType Is Nothing Then Return Nothing
        Return DirectCast(FENSALIXObjectFactory.CreateObject(FormType, Nothing), ICCCDataEntryForm)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub

End Class
