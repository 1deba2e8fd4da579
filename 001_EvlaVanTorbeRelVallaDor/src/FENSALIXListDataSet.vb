''' <summary>
''' Holds a list, its items and the permission tables for it in one data set. InitClass calls the
''' base first so that the object action and group object action tables exist before the list tables
''' are added. It then links each list to its items by list ID, and by list name to the object
''' actions that name it. The properties fetch those tables by name.
''' </summary>
Public Class FENSALIXListDataSet
	Inherits FENSALIXPermissionObjectDataSet

	Public Sub New()
		MyBase.New()
	End Sub

	Protected Overrides Sub InitClass()

		MyBase.InitClass()

		'--- Load up our own tables
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListDataTable)(Me))
		EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ListItemDataTable)(Me))

		EnsureRelationIsAdded(Me.List.ListIDColumn, ListItem.ListIDColumn)
     EnsureRelationIsAdded(Me.List.ListNameColumn, ObjectAction.ObjectNameColumn)

	End Sub

	Public ReadOnly Property List() As FENSALIX_ListDataTable
		Get
			Return CType(Tables("CCC_List"), FENSALIX_ListDataTable)
		End Get
	End Property

   Public ReadOnly Property ListItem() As FENSALIX_ListItemDataTable
     Get
       Return CType(Tables("FENSALIX_ListItem"), FENSALIX_ListItemDataTable)
     End Get
	End Property

   Public ReadOnly Property PermissionObjectAction() As FENSALIX_Permission_ObjectActionDataTable
     Get
       Return CType(Tables("FENSALIX_Permission_ObjectAction"), FENSALIX_Permission_ObjectActionDataTable)
     End Get
	End Property
   Public ReadOnly Property PermissionGroupObjectAction() As FENSALIX_Permission_GroupObjectActionDataTable
     Get
       Return CType(Tables("CCC_Permission_GroupObjectAction"), FENSALIX_Permission_GroupObjectActionDataTable)
     End Get
	End Property

End Class
