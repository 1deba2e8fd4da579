Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms

Public Class CCCDataSourceColumnOptionsUserDefinedFieldValueDetails
	Inherits CCCbaseDetailsForm(Of CCC_UserDefinedFieldLookupValuesRow, CCCDataSourceDataSetEditable)


	Public Sub New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.

	End Sub

	Public Overrides Sub InitialiseFormForDataRow(ByVal Row As CCC_UserDefinedFieldLookupValuesRow, ByVal MakeFieldsReadOnly As Boolean)
		' Only a row still in the Added state may change Value; every existing row gets the Value
		' field read-only.
		If Row.RowState <> DataRowState.Added Then
			ValueCCCField.IsReadOnlyOverride = True
		End If
		MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
	End Sub
End Class
