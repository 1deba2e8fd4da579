Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Basic cancel functionality- Adds a popup to ask the user to confirm
''' before performing the actual cancel- particularly useful for things such as logical deletes, which cannot be un-done,
''' by mimicking the deletion confirmation choice. By default, will cancel all selected records. If further logic to encompasses
''' filtering out those which should genuinely be cancelled, then override PerformCancelOfRecords(..), call this (MyBase) method with the
''' genuine records to cancel, then perform any necessary extra logic
''' </summary>
''' <remarks></remarks>
Public MustInherit Class CCCbaseCancelCommand
    Inherits FENSALIXGridDeleteCommand

#Region " Mustinherit properties that must be overriden to supply user prompt "

    ''' <summary>
    ''' Returns the question to ask the user. ie:
    ''' "Really cancel the appointment"
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function GetConfirmDeleteMessage() As String

    ''' <summary>
    ''' Title for the question. ie: "Confirm Appointment Cancel"
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function GetConfirmDeleteTitle() As String

    ''' <summary>
    ''' Return true is any rows that have been selected should be deleted/canceled, or false if not (Ie: if the app considers some item as
    ''' unable to be cancelled (eg: Cannot logic delete a consultation which has already been billed). Generic as can be used for LOGIC cancel and 
    ''' physical delete
    ''' </summary>
    ''' <param name="row">Row to determine if it needs to be cancelled/deleted</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected MustOverride Function ShouldRowBeDeletedOrCancelled(ByVal row As FENSALIXDataRow) As Boolean

#End Region

#Region " MustOverride PerformCancel(....) - Override to actually perform the cancel or deletion "
    ''' <summary>
    ''' Perform the cancel/delete for the given rows. This should have no user confirmation-Really only a procedure to perform
    ''' the cancel/delete only. This will be called either once with a single row, in the case of single record select, or once with
    ''' an array of rows in the case of multi row select
    ''' </summary>
    ''' <param name="rows">A list of rows to cancel/delete</param>
    ''' <remarks></remarks>
    Protected MustOverride Sub DeleteOrCancelRows(ByVal rows() As System.Data.DataRow)


#End Region

#Region " GetShortcutKeys - Del and Ctrl-Alt-D "
    ''' <summary>
    ''' Handle short cutting to del and ctrl-alt-d (if no other shortcut keys have been supplied)
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetShortCutKeys() As System.Collections.Generic.List(Of System.Windows.Forms.Keys)
        ' Base keys are kept when present. Delete and Ctrl+Alt+D are added only if the base
        ' supplies none, and a Nothing result counts as none.
        Dim keys As List(Of Keys) = MyBase.GetShortCutKeys()
        If keys Is Nothing Then
            keys = New List(Of Keys)()
        End If

        If keys.Count = 0 Then
            'Del, with ctrl-alt-d as an alternative
            keys.Add(System.Windows.Forms.Keys.Delete)
            ' The three flags are combined with Or into one key value, meaning Ctrl, Alt and D
            ' pressed together.
            keys.Add(System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.D)
        End If

        Return keys

    End Function
#End Region

    ''' <summary>
    ''' Cancel commands share the Delete image.
    ''' </summary>
    Public Overrides ReadOnly Property Icon As System.Drawing.Image
        Get
            Return Global.EvlaVan.TorbeRel.BrivaBex.BrivaBexResourcesLibrary.Delete
        End Get
    End Property

#Region " Protected Overrides Function PromptUserToConfirmDelete(...) As Boolean "
    ''' <summary>
    ''' Overrides to prompt the user with prompts defined in MustInherits vars
    ''' </summary>
    ''' <param name="Caption"></param>
    ''' <param name="NumOfItemsToDelete"></param>
    ''' <param name="DeleteChildData"></param>
    ''' <param name="RowDescription"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function PromptUserToConfirmDelete(ByVal Caption As String _
                                                           , ByVal NumOfItemsToDelete As Integer _
                                                           , ByVal DeleteChildData As Boolean _
                                                           , ByVal RowDescription As String _
                                                           , ByVal CallingControl As System.Windows.Forms.Control _
                                                           , ByVal RowsToDelete() As FENSALIXDataRow _
                                                           , ByVal State As PromptUserToConfirmDeleteState) As Boolean

        ' The same message and title are used whatever the row count or description. When
        ' CallingControl is Nothing, the question is shown with no owner form.
        Dim frm As System.Windows.Forms.Form = Nothing

        If CallingControl IsNot Nothing Then
            frm = CallingControl.FindForm
        End If

        'Message, caption, form and control to have focus after
        Return FENSALIXMessagePresentation.ShowAskQuestion(GetConfirmDeleteMessage() _
                            , GetConfirmDeleteTitle() _
                            , frm _
                            , CallingControl)

    End Function
#End Region

#Region " Protected Overrides Sub PerformDeleteSingleRecord(....) "

    ''' <summary>
    ''' Routed through the multiple-record path, so DeleteOrCancelRows always receives an array,
    ''' here holding one row.
    ''' </summary>
    Protected Overrides Sub PerformDeleteSingleRecord(ByVal row As System.Data.DataRow _
                                                      , ByVal blnDeleteChildData As Boolean _
                                                      , ByVal State As PromptUserToConfirmDeleteState)

        'Simply pass a single row to the Cancel multiple records procedure
        PerformDeleteMultipleRecords(New DataRow() {row}, blnDeleteChildData, State)
    End Sub

#End Region

    ''' <summary>
    ''' Cancel only enabled if the user has a record or more than one record selected, and can call a specific overridable which specifies wheter a record
    ''' should be cancelled/deleted
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overrides Function GetIsEnabled() As Boolean
        'If any record in the selection should be deleted/cancelled, then enable
        Dim blnIsEnabled As Boolean = False
        ' With nothing selected the loop never runs and the result is False. Selected rows are
        ' tested even when the base would disable the command anyway.
        For Each row As FENSALIXDataRow In Grid.SelectedRows
            If Me.ShouldRowBeDeletedOrCancelled(row) Then
                blnIsEnabled = True
                Exit For 'At least one rercord an be cancelled/removed, so enable command
            End If
        Next

        'If isenabled and atleast one row can be cancelled/logically deleted- return true
        Return (MyBase.GetIsEnabled AndAlso blnIsEnabled)
    End Function

#Region " PerformDeleteMultipleRecords(..) "

    ''' <summary>
    ''' Rows are passed on as received, and ShouldRowBeDeletedOrCancelled is not applied here. A
    ''' subclass that must skip some rows does so in its own override.
    ''' </summary>
    Protected Overrides Sub PerformDeleteMultipleRecords(ByVal rows() As System.Data.DataRow _
                                                         , ByVal blnDeleteChildData As Boolean _
                                                         , ByVal State As PromptUserToConfirmDeleteState)
        'blnDeleteChildData ignored- only the selected records are cancelled/removed, not their children
        'State ignored

        'Simply delete each row
        DeleteOrCancelRows(rows)

    End Sub
#End Region
End Class
