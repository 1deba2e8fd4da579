' Lets the user edit two code-checker ignore values on one help topic row. The caller must pass
' the row to Initialise before the form loads. OnLoadSafe then copies both values into the text
' boxes, or disables the inputs and OK when no row was given. OK writes the tidied text back to
' the row and closes the form, while Cancel closes it without writing anything.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXCodeCheckIgnoreFiltersForm
  Inherits CCCbaseForm

#Region " Methods "

  Public Sub New()

    ' This call is required by the Windows Form Designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.

  End Sub

  ''' <summary>
  ''' Rejects Nothing. Because the row is read only at load time, this must run before the form is
  ''' shown.
  ''' </summary>
  Public Sub Initialise(ByVal Row As FENSALIX_HelpTopicRow)

    ' Validation.
    FENSALIXCheck.CheckNotNothing(Row, "Row")

    ' Set values.
    Me.m_DataRow = Row

  End Sub

#End Region

#Region " Fields "

  Private m_DataRow As FENSALIX_HelpTopicRow = Nothing

#End Region

#Region " Properties "


#End Region

#Region " Event Handlers "


#End Region

  Protected Overrides Sub OnLoadSafe(ByVal e As System.EventArgs)
    MyBase.OnLoadSafe(e)


    ' With no row there is nothing to edit, so OK is disabled as well as the inputs.
    If Me.m_DataRow Is Nothing Then
      Me.lblThisTopic.Enabled = False
      Me.txtThisTopic.Enabled = False
      Me.lblChildTopics.Enabled = False
      Me.txtChildTopics.Enabled = False
      Me.btnOK.Enabled = False
    Else
      Me.lblThisTopic.Enabled = True
      Me.txtThisTopic.Enabled = True
      Me.lblChildTopics.Enabled = True
      Me.txtChildTopics.Enabled = True
      Me.btnOK.Enabled = True

      Me.txtThisTopic.Text = Me.m_DataRow.CodeCheckerIgnoreThis
      Me.txtChildTopics.Text = Me.m_DataRow.CodeCheckerIgnoreChildItems
    End If

  End Sub

  Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click

    ' A second guard on the row, so a click can never write to a missing row.
    If Me.m_DataRow Is Nothing = False Then

      Me.m_DataRow.CodeCheckerIgnoreThis = FormatValue(Me.txtThisTopic.Text)
      Me.m_DataRow.CodeCheckerIgnoreChildItems = FormatValue(Me.txtChildTopics.Text)

      Me.Close()
    End If

  End Sub

  ''' <summary>
  ''' Returns Nothing for empty or whitespace-only text, so a blank box clears the field instead of
  ''' storing spaces. Otherwise it trims the text and removes CR, LF and tab characters; for example
  ''' " A,&lt;CR&gt;&lt;LF&gt;B&lt;TAB&gt;" becomes "A,B".
  ''' </summary>
  Private Function FormatValue(Value As String) As String

    ' Trim the value.
    Value = Trim(Value)

    ' Strip out any line breaks and tabs.
    If String.IsNullOrWhiteSpace(Value) Then
      Return Nothing
    Else
      Return Value.Replace(vbNewLine, "").Replace(vbLf & vbCr, "").Replace(vbCr, "").Replace(vbLf, "").Replace(vbTab, "")
    End If

  End Function

  Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

    Me.Close()
  End Sub


End Class
