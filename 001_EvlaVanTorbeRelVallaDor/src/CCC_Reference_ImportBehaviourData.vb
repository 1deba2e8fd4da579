''' <summary>
''' Extends the generated import-behaviour table: the parameterless public constructor is marked
''' obsolete to steer creation to the factory, and the select-command hook only forwards to the
''' base.
''' </summary>
Public Class CCC_Reference_ImportBehaviourDataTable
  Inherits baseCCC_Reference_ImportBehaviourDataTable

  <Obsolete("Use CCCObjectFactory to create this DataTable")>
  Public Sub New()
  End Sub

  Protected Sub New(ThisOverloadIgnoresObsoleteWarning As Boolean)

  End Sub

  Public Overrides Sub JustBuiltSelectCommandText(CommandText As String)
    MyBase.JustBuiltSelectCommandText(CommandText)
  End Sub

End Class


Partial Public Class CCC_Reference_ImportBehaviourRow
  Inherits FENSALIXTypedDataRowBase(Of CCC_Reference_ImportBehaviourDataTable)

End Class
