Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Base of the commands a data grid owns: Grid is the owner as a grid. Commands that change data
''' are disabled while the grid is in search mode.
''' </summary>
<System.ComponentModel.TypeConverter("System.ComponentModel.ExpandableObjectConverter")>
Public MustInherit Class CCCbaseGridCommand
    Inherits CCCbaseCommand

    Protected Sub New()
        MyBase.New()
    End Sub

    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden),
     System.ComponentModel.Browsable(False)>
    Public ReadOnly Property Grid() As ICCCDataGrid
        Get
            Return TryCast(Owner, ICCCDataGrid)
        End Get
    End Property

    Public Overrides Function GetIsEnabled() As Boolean
        If Not MyBase.GetIsEnabled() Then Return False
        If Grid IsNot Nothing AndAlso Grid.IsSearchMode AndAlso GetShouldDisableCommandInSearchMode() Then Return False
        Return True
    End Function

End Class
