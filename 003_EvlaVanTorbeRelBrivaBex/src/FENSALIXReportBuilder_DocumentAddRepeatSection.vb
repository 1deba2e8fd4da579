' Adds a repeat section to a report definition through a dialog. The constructor sets the title,
' and whether the page-break option shows, from the report row's type flags. The user chooses to
' repeat on every record or on chosen columns, and each switch rebinds the column grid. After the
' dialog closes, the caller reads SelectedReportColumns.
Option Explicit On
Option Strict On

Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.BrivaBexStandardAppearanceLibrary
Imports Janus.Windows.GridEX

Public Class FENSALIXReportBuilder_DocumentAddRepeatSection
    Inherits FENSALIXBaseDialogForm

    Public Sub New(ReportDefinition As FENSALIXReportDataSet)
        InitializeComponent()

        Me.m_dstReportDefinition = ReportDefinition
        ' Type flags are read only when the definition holds exactly one report row; otherwise the
        ' generic title is used and page break stays visible.
        If ReportDefinition.Report.Count = 1 Then
            ' Flags are tested in the order document, email, SMS, Teams, and the first true one
            ' wins; a null flag counts as not set. For example, IsDocument null and IsEmail true
            ' gives "Add Email Repeat Section" with page break hidden.
            If ReportDefinition.Report.Item(0).IsDocument.HasValue Then
                If ReportDefinition.Report.Item(0).IsDocument.Value Then
                    Me.Text = "Add Document Repeat Section"
                    Me.chkPageBreak.Visible = True
                    Exit Sub
                End If
            End If
            If ReportDefinition.Report.Item(0).IsEmail.HasValue Then
                If ReportDefinition.Report.Item(0).IsEmail.Value Then
                    Me.Text = "Add Email Repeat Section"
                    Me.chkPageBreak.Visible = False
                    Exit Sub
                End If
            End If
            If ReportDefinition.Report.Item(0).IsSMS.HasValue Then
                If ReportDefinition.Report.Item(0).IsSMS.Value Then
                    Me.Text = "Add SMS Repeat Section"
                    Me.chkPageBreak.Visible = False
                    Exit Sub
                End If
            End If
            If ReportDefinition.Report.Item(0).IsTeams.HasValue Then
                If ReportDefinition.Report.Item(0).IsTeams.Value Then
                    Me.Text = "Add Teams Repeat Section"
                    Me.chkPageBreak.Visible = False
                    Exit Sub
                End If
            End If
            ' With no flag set, the dialog behaves as the document case but with the generic
            ' title.
            Me.Text = "Add Repeat Section"
            Me.chkPageBreak.Visible = True
        Else
            Me.Text = "Add Repeat Section"
            Me.chkPageBreak.Visible = True
        End If
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
        MyBase.OnLoad(e)

        SetUpControls()

        SetStandardFormAppearance(Me.grdReportColumns)
    End Sub
#Region " Private MemberS "
    Private m_dstReportDefinition As FENSALIXReportDataSet
#End Region

    Private Sub optRepeatOnx_CheckedChanged(sender As Object, e As EventArgs) Handles _
        optRepeatOnTheseFields.CheckedChanged, optRepeatOnEveryRecord.CheckedChanged

        ' Before the form is created, the OnLoad call to SetUpControls handles the first setup
        ' instead.
        If Me.Created Then
            Dim OptionButton As Janus.Windows.EditControls.UIRadioButton = TryCast(sender, Janus.Windows.EditControls.UIRadioButton)
            If OptionButton IsNot Nothing Then
                ' Switching options raises CheckedChanged on both buttons, so only the newly
                ' checked one triggers a rebind.
                If OptionButton.Checked Then SetUpControls()
            End If
        End If
    End Sub

    Private Sub SetUpControls()

        Me.grdReportColumns.Enabled = Me.optRepeatOnTheseFields.Checked

        If Me.grdReportColumns.Enabled Then

            ' The grid is bound only in fields mode, so in every-record mode it shows no rows.
            Me.FENSALIX_Report_ColumnBindingSource.DataSource = m_dstReportDefinition.Columns
            FENSALIXJanusGridExLibrary.MoveToNearestRow(Me.grdReportColumns, 0)

        Else

            Me.FENSALIX_Report_ColumnBindingSource.DataSource = Nothing

        End If

    End Sub

    Public ReadOnly Property SelectedReportColumns() As FENSALIX_Report_ColumnRow()

        Get

            Dim RowCollection As New List(Of FENSALIX_Report_ColumnRow)

            ' In every-record mode this returns an empty array rather than Nothing.
            If Me.optRepeatOnTheseFields.Checked Then

                For Each DataRow As DataRow In FENSALIXJanusGridExLibrary.GetDataRowsFromSelectedItems(Me.grdReportColumns.SelectedItems)

                    RowCollection.Add(CType(DataRow, FENSALIX_Report_ColumnRow))

                Next DataRow

            End If

            Return RowCollection.ToArray

        End Get

    End Property


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

        ' The DialogResult is set before Close so the ShowDialog caller can tell OK from Cancel.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
