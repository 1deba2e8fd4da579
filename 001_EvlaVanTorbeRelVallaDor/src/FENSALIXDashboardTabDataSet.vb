Public Class FENSALIXDashboardTabDataSet
	Inherits FENSALIXDataSet

	'''<summary>
	''' Sets up the core classes when creating a dataset
	''' </summary>
	Protected Overrides Sub InitClass()

		'add the default tables
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_TabDataTable)(Me))
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_Dashboard_WidgetDataTable)(Me))
		' Both tables must be added first, because the Tab and Widget properties look them up by
		' name.
		EnsureRelationIsAdded(Tab.TabIDColumn, Widget.TabIDColumn, "")

	End Sub


	Public ReadOnly Property Tab As FENSALIX_Dashboard_TabDataTable
		Get
			Return Me.Tables("FENSALIX_Dashboard_Tab")
		End Get
	End Property

	Public ReadOnly Property Widget As FENSALIX_Dashboard_WidgetDataTable
		Get
			Return Me.Tables("FENSALIX_Dashboard_Widget")
		End Get
	End Property

End Class
