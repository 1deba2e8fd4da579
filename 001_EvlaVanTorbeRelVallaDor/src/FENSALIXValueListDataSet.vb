''' <summary>
''' Groups a value-list table and its value table in one dataset, linked by ValueListID so each
''' value row belongs to a value-list row.
''' </summary>
Public Class FENSALIXValueListDataSet : Inherits FENSALIXDataSet

    ''' <summary>
    ''' Overriden to individually add our Tables to this DataSet
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub InitClass()

        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ValueListDataTable)(Me))

        EnsureTableIsAdded(FENSALIXObjectFactory.CreateObject(Of FENSALIX_ValueListValueDataTable)(Me))

        ' The values table is the child side, so its ValueListID entries are expected to match a
        ' ValueList row.
        EnsureRelationIsAdded(Me.ValueList.ValueListIDColumn, Me.ValueListValue.ValueListIDColumn, "")

    End Sub


    Public ReadOnly Property ValueList() As FENSALIX_ValueListDataTable
        Get
            ValueList = Me.Tables("FENSALIX_ValueList")
        End Get
    End Property

    Public ReadOnly Property ValueListValue() As FENSALIX_ValueListValueDataTable
        Get
            ValueListValue = Me.Tables("CCC_ValueListValue")
        End Get
    End Property


End Class
