Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Lists the system users to tick for copying a dashboard template to; SelectedUsers holds the
''' ticked users' IDs.
''' </summary>
Public Class FENSALIXDashboardUserSelection
    Inherits UserControl

    Private ReadOnly lstUsers As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True, .IntegralHeight = False}

    Private Class UserItem
        Public SystemUserID As Guid
        Public Caption As String
        Public Overrides Function ToString() As String
            Return Caption
        End Function
    End Class

    Public Sub New()
        Me.Controls.Add(lstUsers)
    End Sub

    Protected Overrides Sub OnLoad(e As EventArgs)
        MyBase.OnLoad(e)
        If Not DesignMode Then LoadUsers()
    End Sub

    Private Sub LoadUsers()
        lstUsers.Items.Clear()
        Dim t As FENSALIX_SystemUserDataTable = FENSALIXObjectFactory.CreateObject(Of FENSALIX_SystemUserDataTable)(Me)
        Dim v As FENSALIXDataViewDataSet = FENSALIXDataViewDataSet.CreateDataView(t)
        v.Columns.EnsureColumnsAreSelected(False, False, New System.Data.DataColumn() {t.SystemUserIDColumn, t.UserNameColumn, t.FirstNamesColumn, t.SurnameColumn})
        v.SortOrders.SetColumnSortOrder(SortDirection.Ascending, t.UserNameColumn)
        t.TableAdapter.Load(t, v)
        For Each Row As DataRow In t.Rows
            Dim strName As String = Trim(String.Format("{0} {1}", Row(t.FirstNamesColumn), Row(t.SurnameColumn)))
            Dim strCaption As String = CStr(Row(t.UserNameColumn))
            If Len(strName) > 0 Then strCaption &= " (" & strName & ")"
            lstUsers.Items.Add(New UserItem With {.SystemUserID = DirectCast(Row(t.SystemUserIDColumn), Guid), .Caption = strCaption})
        Next
    End Sub

    Public ReadOnly Property SelectedUsers As List(Of Guid)
        Get
            Return lstUsers.CheckedItems.Cast(Of UserItem)().Select(Function(u) u.SystemUserID).ToList()
        End Get
    End Property

    ''' <summary>
    ''' Clears the selection.
    ''' </summary>
    Public Sub ResetGrids()
        For i As Integer = 0 To lstUsers.Items.Count - 1
            lstUsers.SetItemChecked(i, False)
        Next
    End Sub
End Class
