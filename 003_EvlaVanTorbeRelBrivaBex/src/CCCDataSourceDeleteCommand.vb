Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCDataSourceDeleteCommand
    Inherits CCCGridDeleteNoneFixedDataCommand

    Public Sub New()
        MyBase.New()
    End Sub


#Region "Deletions"

    ''' <summary>
    ''' Override to return True by default, as child data sources must also be deleted
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function GetHasUserRequestedToDeleteChildData() As Boolean
        ' Always True, so deleting a data source always deletes its child data sources too.
        Return True
    End Function

#End Region

End Class
