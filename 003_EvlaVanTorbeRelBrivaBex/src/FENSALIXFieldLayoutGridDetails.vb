Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXFieldLayoutGridDetails
       Inherits CCCbaseDetailsForm(Of FENSALIX_FieldLayoutGridRow, FENSALIXFieldLayoutDataSet)

       Public Sub New()
		MyBase.New()

		' This call is required by the Windows Form Designer.
		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
	End Sub

       ''' <summary>
       ''' Reloads the data view list whenever the link changes, so the list offers views for the
       ''' selected link.
       ''' </summary>
       Private Sub DataSourceLinkFensalixField_ValueChanged(sender As Object, e As EventArgs) Handles DataSourceLinkFensalixField.ValueChanged
           DataViewIDFensalixField.ReloadDropDownList()
       End Sub
   End Class
