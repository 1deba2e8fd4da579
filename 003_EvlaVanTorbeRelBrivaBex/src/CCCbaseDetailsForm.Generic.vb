' A generic layer over CCCbaseDetailsForm that fixes the row type R and the dataset type DS. It
' reports both as Types, returns the base row and dataset cast to them, and creates the dataset
' through CCCObjectFactory. The untyped InitialiseFormForDataRowCore forwards to a typed,
' overridable overload, which then calls the base core.
Imports EvlaVan.TorbeRel.VallaDor
Public Class CCCbaseDetailsForm(Of R As {VallaDor.FENSALIXDataRow}, DS As {VallaDor.FENSALIXDataSet, New})
    Inherits CCCbaseDetailsForm


#Region "Overides"

    Public Overrides Function GetRowType() As System.Type
        Return GetType(R)
    End Function

    ''' <summary>
    ''' The form's row as R; Nothing before a row is given.
    ''' </summary>
    Public Shadows ReadOnly Property DataRow() As R
        Get
            ' TryCast also gives Nothing when the base row is set but is not an R.
            Return TryCast(MyBase.DataRow, R)
        End Get
    End Property

    Public Shadows ReadOnly Property DataSet() As DS
        Get
            Return TryCast(MyBase.DataSet, DS)
        End Get
    End Property

    Public Overrides Function GetDataSetType() As System.Type
        Return GetType(DS)
    End Function

    Protected Overrides Sub OnCreateDataSet(ByVal e As CCCCreateDataSetEventArgs)
        ' The dataset comes from the factory with this form passed in, not directly from DS's
        ' constructor.
        e.DataSet = CCCObjectFactory.CreateObject(Of DS)(Me)
    End Sub

#End Region


#Region "Wrapper functions to change generic to specific functions"

    Public Overrides Sub InitialiseFormForDataRowCore(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        ' The Object row is converted to R to reach the typed overload that subclasses override.
        ' That overload calls MyBase's core, so the call does not loop back into this override.
        InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
    End Sub

    Public Overridable Sub InitialiseFormForDataRow(ByVal Row As R, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRowCore(Row, MakeFieldsReadOnly)
    End Sub
#End Region


End Class
