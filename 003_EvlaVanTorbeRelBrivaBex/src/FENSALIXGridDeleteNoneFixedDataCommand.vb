' A delete command that, outside the development environment, stays disabled while any selected
' row is marked fixed. The flag is read from the column named by IsFixedColumnName, which defaults
' to "IsFixed".
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXGridDeleteNoneFixedDataCommand
	Inherits FENSALIXGridDeleteCommand


#Region "  Constructors  "

	Public Sub New()
		MyBase.New()

		' Matches the DefaultValue attribute below, so the designer only stores the name when it
		' differs.
		m_strIsFixedColumnName = "IsFixed"
	End Sub

#End Region

#Region "  Private fields  "

	Private m_strIsFixedColumnName As String

#End Region

#Region "  Methods  "

	<ComponentModel.DefaultValue("IsFixed")>
	Public Property IsFixedColumnName() As String
		Get
			Return m_strIsFixedColumnName
		End Get
		Set(ByVal Value As String)
			m_strIsFixedColumnName = Value
		End Set
	End Property


	Public Overrides Function GetIsEnabled() As Boolean
		Dim blnRetVal As Boolean
		Dim IsFixedColumn As DataColumn
		Dim row As FENSALIXDataRow

		blnRetVal = MyBase.GetIsEnabled()

		If blnRetVal AndAlso Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() Then
			IsFixedColumn = Table.Columns(Me.IsFixedColumnName)

			' The check is skipped, and the base result kept, when the table lacks the flag
			' column, nothing is selected, or the selection comes from a table of another type.
			If IsFixedColumn IsNot Nothing AndAlso Grid.SelectedRow IsNot Nothing AndAlso Table.GetType Is Grid.SelectedRow.Table.GetType Then
				' only enable this command if *all* the selected rows are NOT fixed
				For Each row In Grid.SelectedRows
					Try
						' And accumulates over the rows. With three selected rows where one has
						' the flag True, the result ends False.
						blnRetVal = blnRetVal And (Not CType(row.GetItemData(IsFixedColumn), Boolean))
					Catch ex As Exception
						Throw
					End Try
				Next
			End If
		End If

		Return blnRetVal
	End Function

#End Region

End Class
