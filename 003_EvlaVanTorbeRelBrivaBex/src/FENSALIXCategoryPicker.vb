' Edit box for entering categories for one data source. The ellipsis button is enabled whenever
' the box is not read-only, and clicking it opens the category list form seeded from the current
' text; on OK the form's checked categories are written back into Text. Inside a grid, or when the
' owning form is not a CCCbaseForm, the list form is shown as a modal dialog and disposed
' afterwards; otherwise it is opened through the parent's OpenChildForm. Once initialised, Text is
' normalised through ReformatCategoryString on every get and set.
Option Explicit On
Option Strict Off

Imports System
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Windows.Forms

''' <summary>
''' Edit box whose ellipsis button opens FENSALIXCategoryListForm in string mode. Until Initialise
''' is called, the button does nothing and setting Text stores "".
''' </summary>
<Global.System.ComponentModel.ToolboxItem(True), Global.System.ComponentModel.DesignTimeVisible(True)> _
Public Class FENSALIXCategoryPicker
    Inherits FENSALIXEditBox

    ''' <summary>
    ''' Passed to the list form; it has a value only after Initialise.
    ''' </summary>
    Dim m_DataSourceID As Guid
    Dim m_blnIsInitialised As Boolean

    ''' <summary>
    ''' The button state is set here from the ReadOnly value at construction and updated again in
    ''' OnReadOnlyChanged.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        Me.ButtonStyle = Janus.Windows.GridEX.EditControls.EditButtonStyle.Ellipsis
        Me.UpdateEllipsisButton()
        m_blnIsInitialised = False
    End Sub

    Private Sub UpdateEllipsisButton()
        '' Show the ellipsis button, enable it
        '' if the control is not read-only
        Me.ButtonEnabled = Not Me.ReadOnly
    End Sub

    Public Sub Initialise(ByVal DataSourceID As Guid)
        m_DataSourceID = DataSourceID
        m_blnIsInitialised = True
    End Sub

    Protected Overrides Sub OnButtonClick(ByVal editButton As Janus.Windows.GridEX.EditControls.EditButton)
        MyBase.OnButtonClick(editButton)

        If m_blnIsInitialised Then

            Dim objCategoryListForm As FENSALIXCategoryListForm = FENSALIXObjectFactory.CreateObject(Of FENSALIXCategoryListForm)(Me)

            AddHandler objCategoryListForm.FormClosed, AddressOf FENSALIXCategoryListForm_Closed
            ' The current text seeds the checks; the result is copied back in
            ' FENSALIXCategoryListForm_Closed only when OK was pressed.
            objCategoryListForm.InitialiseWithString(Me.Text, m_DataSourceID)
            objCategoryListForm.Owner = Nothing
            Dim objParent As CCCbaseForm = TryCast(Me.FindForm, CCCbaseForm)
            If objParent IsNot Nothing Then
                '' If the control lives in a grid, then position the child form on the picker
                If Me.DoesControlLiveInGrid Then
                    Me.UpdateLocation(objCategoryListForm)
                    objCategoryListForm.ShowDialog(objParent)
                    RemoveHandler objCategoryListForm.FormClosed, AddressOf FENSALIXCategoryListForm_Closed
                    objCategoryListForm.Dispose()
                Else
                    '' Otherwise open this form as a child form
                    objParent.OpenChildForm(objCategoryListForm)
                End If
            Else
                objCategoryListForm.ShowDialog(Me.FindForm)
                RemoveHandler objCategoryListForm.FormClosed, AddressOf FENSALIXCategoryListForm_Closed
                objCategoryListForm.Dispose()
            End If
        End If
    End Sub

    Private Sub UpdateLocation(ByVal f As FENSALIXCategoryListForm)
        Dim objMe As FENSALIXCategoryPicker = Me
        Dim objMainForm As Form = BrivaBexLibrary.MainForm
        If objMainForm IsNot Nothing Then
            f.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            Dim pntScreenLocationOfSearchButton As Point = FENSALIXFormLibrary.GetLocationOfControlOnScreen(objMe)
            ' Places the form just below the picker on screen; for a picker at (100, 200) that is
            ' 20 pixels tall, the form starts at (100, 220). Nothing is moved when MainForm is
            ' Nothing.
            f.Location = New Point(pntScreenLocationOfSearchButton.X, pntScreenLocationOfSearchButton.Y + objMe.Height)
            FENSALIXFormLibrary.EnsureWholeFormIsVisibleOnEdgeOfControl(objMainForm, f, Me)
        End If
    End Sub

    Private Sub FENSALIXCategoryListForm_Closed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs)
        Dim objCategoryListForm As FENSALIXCategoryListForm = CType(sender, FENSALIXCategoryListForm)
        ' The text changes only when OK was pressed; focus returns to the picker either way.
        If objCategoryListForm.FormCancelled = False Then
            Me.Text = objCategoryListForm.CategoryCSV
        End If
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Before Initialise the raw base text is returned; after it, the reformatted text is returned,
    ''' with an empty result given as Nothing.
    ''' </summary>
    Public Overrides Property Text() As String
        Get
            Text = Nothing
            If m_blnIsInitialised Then
                Text = FENSALIXCategoryFormatter.ReformatCategoryString(MyBase.Text)
                If Len(Text) = 0 Then Text = Nothing
            Else
                Text = MyBase.Text
            End If
            Return Text
        End Get
        Set(ByVal value As String)
            ' Nothing is stored as "". Before Initialise every value is discarded and "" is
            ' stored, so a value must be set after Initialise.
            If Len(value) = 0 Then
                value = ""
            End If
            If m_blnIsInitialised Then
                MyBase.Text = FENSALIXCategoryFormatter.ReformatCategoryString(value)
            Else
                MyBase.Text = ""
            End If
        End Set
    End Property

    Protected Overrides Sub OnReadOnlyChanged(ByVal e As System.EventArgs)
        MyBase.OnReadOnlyChanged(e)
        Me.UpdateEllipsisButton()
    End Sub
End Class
