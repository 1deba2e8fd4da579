' Base import settings carrying an ImportBehaviour. Validate returns an empty rules list, so it
' passes unless a subclass overrides it to check the configured task step row.
Imports System.Xml.Serialization
<XmlInclude(GetType(CCCbaseImportData))>
Public Class CCCbaseImportData
    Private _ImportBehaviour As ImportBehaviour

    Public Sub New()
    End Sub

    Public Property ImportBehaviour() As ImportBehaviour
        Get
            Return _ImportBehaviour
        End Get
        Set(ByVal Value As ImportBehaviour)
            _ImportBehaviour = Value
        End Set
    End Property

    Public Overridable Function Validate(Row As CCC_Task_ConfiguredTask_StepRow) As CCCBrokenRulesList

        Return New CCCBrokenRulesList

    End Function

End Class
