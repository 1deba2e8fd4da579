' Shows a dialog in which the user picks columns from an ICCCAvailableColumnList and writes the
' choice back to the FENSALIXColumnPickField passed in. The constructor loads the available
' columns table into the list control. OK copies ColumnList into the field, while Cancel and
' losing activation close the form without touching the field.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXColumnPickList

    Private m_AvailableColumns As ICCCAvailableColumnList
    Public Property AvailableColumns() As ICCCAvailableColumnList
        Get
            Return m_AvailableColumns
        End Get
        Set(ByVal Value As ICCCAvailableColumnList)
            m_AvailableColumns = Value
        End Set
    End Property

    Private m_field As FENSALIXColumnPickField
    Public Sub New(ByVal AvailableColumns As ICCCAvailableColumnList, ByRef field As FENSALIXColumnPickField)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        m_AvailableColumns = AvailableColumns
        m_field = field

        ' Runs after InitializeComponent because the designer-created list control must exist
        ' before it is initialised with the columns table.
        Me.FensalixAvailableColumnList1.Initialise(m_AvailableColumns.GetColumnsAsTable(False, Nothing), "", True, False)

    End Sub

    Public Property ColumnList() As String
        Get
            Return Me.FensalixAvailableColumnList1.ColumnList
        End Get
        Set(ByVal Value As String)
            FensalixAvailableColumnList1.ColumnList = Value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        m_field.ColumnList = Me.ColumnList
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub FENSALIXMultiSelectList_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        Me.Close()
    End Sub

    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        ' Sets only the list's column string, to empty; the field itself changes only when OK is
        ' pressed.
        FensalixAvailableColumnList1.ColumnList = ""
    End Sub
End Class
