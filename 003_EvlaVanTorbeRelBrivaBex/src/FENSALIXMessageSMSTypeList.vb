' Lists SMS message types in a grid, with a label showing the configured SMS sender type. On load,
' after the base load logic, SetupLabel runs before SetupGrid. When the configured sender type is
' blank, the label panel is hidden and the grid is moved up and stretched to fill the freed space.
Imports FENSALIX = EvlaVan.TorbeRel.VallaDor


Public Class FENSALIXMessageSMSTypeList
    Inherits CCCbaseForm

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoadSafe(e As EventArgs)
        MyBase.OnLoadSafe(e)
        SetupLabel()
        SetupGrid()
    End Sub

    Protected Overridable Sub SetupLabel()
        Dim smsSenderType As String = FENSALIX.FENSALIXConfigLibrary.GetValue("SMSSenderType")
        If Len(Trim(smsSenderType)) = 0 Then
            smsSenderType = "(Unknown)"
            Me.pnlLabel.Visible = False
            grdMessageSMSTypes.Top = 6
            ' Keeps a 6-pixel margin at both the top and the bottom of the client area height.
            grdMessageSMSTypes.Height = Me.ClientSize.Height - 12
        End If
        Me.txtProvider.Text = smsSenderType
    End Sub

    Protected Overridable Sub SetupGrid()

        With grdMessageSMSTypes
            Dim table = .GetTable(Of FENSALIX.FENSALIX_MessageSMSTypeDataTable)
            Dim view = .GetView(table)

            ' Column choices are applied only while the grid reports it has not been initialised,
            ' so later calls just rebind the data source and keep existing widths.
            If Not .GetHasBeenInitialised Then
                view.Columns.EnsureColumnIsSelected(True, False, table.CodeColumn).ColumnWidth = 300
                With view.Columns.EnsureColumnIsSelected(True, False, table.DescriptionColumn)
                    .UseIndicatorIcon = True
                    .ColumnWidth = 30
                End With

            End If

            .SetDataSource(table, view)
        End With
    End Sub

End Class
