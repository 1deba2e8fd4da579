Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' The balloon message a form shows (the login's refusal, a details form's validation errors) answered from the
''' keyboard: it has the keys while open, and once answered the keys are the form's again.
''' </summary>
<Collection("Screens")>
Public Class MessageBoxKeyTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>A key pressed: it goes to the control that has the focus (or the active form), as the keyboard's keys do; else nowhere.</summary>
    Private Shared Sub Press(Key As Keys)
        Dim Target = If(Application.OpenForms.Cast(Of Form).SelectMany(Function(f) FENSALIXFormLibrary.GetAllChildControls(Of Control)(f, True)).FirstOrDefault(Function(c) c.Focused), Form.ActiveForm)
        Target?.PreProcessMessage(Message.Create(Target.Handle, &H100, New IntPtr(Key), IntPtr.Zero))
        ScreenTests.Pump()
    End Sub

    ''' <summary>
    ''' A wrong password, Enter in its box: "Invalid Logon" opens over the login form; Enter answers it (under a window
    ''' manager it had not the keys, and the login form, being modal, kept it open), then Escape cancels the login.
    ''' </summary>
    <Fact>
    Public Sub LoginRefusal_EnterAnswersItThenEscapeCancelsTheLogin()
        Dim Refusal As String = Nothing, Answered, Cancelled As Boolean
        ScreenTests.Answer(Sub() CCCWinLoginLibrary.Login(), GetType(FENSALIXLoginForm),
                           Sub(f)
                               Dim Login = DirectCast(f, FENSALIXLoginForm)
                               Login.txtUsername.Text = "nobody"
                               Login.txtPassword.Focus()
                               Login.txtPassword.Text = "wrong"
                               Press(Keys.Enter)
                               Refusal = String.Join("|", Application.OpenForms.OfType(Of FENSALIXMessage).Select(Function(m) ExampleHostTests.Named(m, "lblTitle").Text))
                               Press(Keys.Enter)
                               Answered = Not Application.OpenForms.OfType(Of FENSALIXMessage).Any()
                               Press(Keys.Escape)
                               Cancelled = Not Login.Visible
                               If Login.Visible Then Login.Close()
                           End Sub)
        Assert.Equal("Invalid Logon", Refusal)
        Assert.True(Answered, "Enter answered the refusal")
        Assert.True(Cancelled, "Escape cancelled the login")
    End Sub

    ''' <summary>
    ''' A new contact saved (Save &amp; Close clicked) with no last name: Enter answers the validation balloon, and the keys
    ''' are the details form's again, at Save &amp; Close (they went to no control of it: to its container, or nowhere).
    ''' </summary>
    <Fact>
    Public Sub ValidationBalloon_AnsweredByEnterGivesTheKeysBackToTheForm()
        Dim Grid = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName).grdList
        Grid.WaitForDataToLoad()
        Grid.NewRecordCommand.Execute(Grid)
        ScreenTests.Pump(600)
        Dim Details = Application.OpenForms.OfType(Of FENSALIXGenericMaintenanceDetailsForm).Last()
        Try
            Dim Save = DirectCast(ExampleHostTests.Named(Details.DetailsToolbar, "btnOK"), Button)
            Save.Focus()
            Save.PerformClick()
            ScreenTests.Pump()
            Dim Balloon = Application.OpenForms.OfType(Of FENSALIXMessage).Single()
            Assert.Contains("'LastName' cannot be blank", ExampleHostTests.Named(Balloon, "lblMessage").Text)
            Press(Keys.Enter)
            Assert.Empty(Application.OpenForms.OfType(Of FENSALIXMessage)())
            Assert.True(Save.Focused, "Save & Close has the keys again")
        Finally
            For Each m In Application.OpenForms.OfType(Of FENSALIXMessage).ToList() : m.Close() : Next
            Details.Close()
            Grid.FindForm().Close()
        End Try
    End Sub

    ''' <summary>
    ''' The import definition builder with a field but none unique, Next on its Insert behaviour: the refusal's balloon shows
    ''' its whole text, wrapped (its label kept one line 500 wide, the rest of the sentence cut off).
    ''' </summary>
    <Fact>
    Public Sub ImportBuilderRefusal_ShowsItsWholeText()
        Dim Csv As String = IO.Path.Combine(IO.Path.GetTempPath(), "brivabex-refusal-" & Process.GetCurrentProcess().Id & ".csv")
        IO.File.WriteAllText(Csv, "LastName" & vbCrLf & "Dijkstra" & vbCrLf)
        Dim Definitions = ScreenTests.Grid(ScreenTests.OpenScreen(Of FENSALIXImportDefinitionBuilderSelectionForm)("Import Definitions"), "grdImportDefinition")
        Definitions.NewRecordCommand.Execute(Definitions)
        ScreenTests.Pump()
        Dim Builder = Application.OpenForms.OfType(Of FENSALIXImportDefinitionBuilder).Single()
        Try
            ExampleHostTests.Named(ExampleHostTests.Named(Builder, "CccFileOptions_FileType1"), "txtFilename").Text = Csv
            Builder.NextStep()
            DirectCast(ExampleHostTests.Named(ExampleHostTests.Named(Builder, "ImportDataSourceDestinationPicker"), "cfcDataSourceID"), CCCField).Value = CCCMetaData.FindDataSourceID(BrivaBexExample.MainForm.ExampleDataSourceName).Value
            Dim Fields = ScreenTests.Grid(Builder, "grdField")
            ScreenTests.Answer(Sub() Fields.NewRecordCommand.Execute(Fields), GetType(FENSALIXImportDefinitionBuilder_AddField),
                               Sub(a)
                                   Dim Available = DirectCast(ExampleHostTests.Named(ExampleHostTests.Named(a, "grdDataSourceColumns"), "GridAvailableColumns"), Janus.Windows.GridEX.GridEX)
                                   Available.SelectedItems.Clear()
                                   Available.SelectedItems.Add(Available.GetRows().First(Function(r) CStr(r.Cells("ColumnName").Value) = "LastName").Position)
                                   DirectCast(a, CCCbaseDetailsForm).OKCommand.Execute(a)
                               End Sub)
            Builder.NextStep()
            DirectCast(ExampleHostTests.Named(Builder, "cboImportBehaviour"), Janus.Windows.EditControls.UIComboBox).SelectedValue = CByte(ImportBehaviour.Insert)
            Builder.NextStep()
            ScreenTests.Pump()
            Dim Text = DirectCast(ExampleHostTests.Named(Application.OpenForms.OfType(Of FENSALIXMessage).Single(), "lblMessage"), Label)
            Assert.Contains("at least 1 column must be defined as being unique", Text.Text)
            Dim Wrapped = TextRenderer.MeasureText(Text.Text, Text.Font, New Drawing.Size(Text.Width, 0), TextFormatFlags.WordBreak)
            Assert.True(Wrapped.Height <= Text.Height, "the text wrapped is " & Wrapped.Height & " high, its label " & Text.Height)
        Finally
            For Each m In Application.OpenForms.OfType(Of FENSALIXMessage).ToList() : m.Close() : Next
            ExampleHostTests.WithAnswers(Sub() Builder.Close(), New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(f) FENSALIXFormLibrary.GetAllChildControls(Of Button)(f, True).First(Function(b) b.Text.Contains("lose changes")).PerformClick()))
            Definitions.FindForm().Close()
        End Try
    End Sub

End Class
