Imports EvlaVan.TorbeRel.VallaDor
''' <summary>
''' A details user control for rows of type R held in a data set of type DS: the typed face of
''' CCCbaseDetailsFormUserControl, as CCCbaseDetailsForm(Of R, DS) is for the details form.
''' </summary>
Public Class CCCbaseDetailsFormUserControl(Of R As {VallaDor.FENSALIXDataRow}, DS As {VallaDor.FENSALIXDataSet})
    Inherits CCCbaseDetailsFormUserControl

    Public Overrides Function GetRowType() As System.Type
        Return GetType(R)
    End Function

    <System.ComponentModel.Browsable(False)> Public Shadows ReadOnly Property [DataRow]() As R
        Get
            Return TryCast(MyBase.DataRow, R)
        End Get
    End Property

    <System.ComponentModel.Browsable(False)> Public Shadows ReadOnly Property [DataSet]() As DS
        Get
            Return TryCast(MyBase.DataSet, DS)
        End Get
    End Property

    Protected Overrides Sub InitialiseFormForDataRow(ByVal Row As Object, ByVal MakeFieldsReadOnly As Boolean)
        InitialiseFormForDataRow(DirectCast(Row, R), MakeFieldsReadOnly)
    End Sub

    Protected Overridable Overloads Sub InitialiseFormForDataRow(ByVal Row As R, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
    End Sub

End Class
