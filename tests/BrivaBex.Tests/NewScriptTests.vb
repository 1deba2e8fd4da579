Imports EvlaVan.TorbeRel.BrivaBex
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Script Manager → New…: a new SQL script saved (Save &amp; Close, and Apply twice), listed with its type, opened again
''' with its text and saved again; the shipped script edited and saved; the new script made a step of the shipped task,
''' which runs it.
''' </summary>
<Collection("Screens")>
Public Class NewScriptTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    Private Const Text As String = "UPDATE Contacts SET City = UPPER(City)"

    Friend Shared Function Column(Sql As String) As List(Of String)
        Return CCCSQLUpgradeLibrary.ExecSQLDataTableCore(Sql, FENSALIXDatabaseConnectInfo.MainSystemDatabaseDBInfo, "", Nothing).Rows.Cast(Of DataRow).Select(Function(r) Convert.ToString(r(0))).ToList()
    End Function

    ''' <summary>Text typed at the end of the control's text, once it has the focus, as the keyboard's keys do.</summary>
    Private Shared Sub TypeInto(Box As Control, Typed As String)
        Box.Focus()
        ScreenTests.Pump(100)
        ViewSettingsScreenTests.Press(Keys.End)
        ViewSettingsScreenTests.Type(Typed)
    End Sub

    ''' <summary>Script Manager's New: the new script's name, type (SQL) and text typed into its details.</summary>
    Private Shared Function NewScript(Scripts As Form) As FENSALIXScriptManager_ScriptDetails
        Dim List = ScreenTests.Grid(Scripts, "grdScripts")
        List.NewRecordCommand.Execute(List)
        ScreenTests.Pump()
        Dim Details = Application.OpenForms.OfType(Of FENSALIXScriptManager_ScriptDetails).Last()
        TypeInto(NewTaskTests.Field(Details, "ScriptNameFENSALIXField"), "Cities in capitals")
        TypeInto(NewTaskTests.Field(Details, "fldScriptTypeID"), "1")
        TypeInto(ExampleHostTests.Named(Details, "txtScript"), Text)
        Return Details
    End Function

    Friend Shared Sub CloseLosingChanges(f As Form)
        If Not f.IsDisposed Then ExampleHostTests.WithAnswers(Sub() f.Close(), New ExampleHostTests.Answer(GetType(FENSALIXCustomDialogMessage), Sub(d) FENSALIXFormLibrary.GetAllChildControls(Of Button)(d, True).First(Function(b) b.Text.Contains("lose changes")).PerformClick()))
    End Sub

    ''' <summary>
    ''' A new script saved with Save &amp; Close is listed with its type; a double-click opens it with its text, which, edited
    ''' and saved, is stored.
    ''' </summary>
    <Fact>
    Public Sub NewScript_IsListedWithItsTypeAndSavedAgainOnceEdited()
        Dim Scripts = ScreenTests.OpenScreen(Of CCCScriptManagerList)("Script Manager")
        Try
            NewTaskTests.Click(NewScript(Scripts), "btnOK")
            Dim List = ScreenTests.Grid(Scripts, "grdScripts")
            Dim Names = AdminScreenFaultTests.Shown(List, "ScriptName")
            Assert.Equal("SQL", AdminScreenFaultTests.Shown(List, "ScriptType")(Names.IndexOf("Cities in capitals")))
            AdminScreenFaultTests.DoubleClick(List, "ScriptName", "Cities in capitals")
            Dim Details = Application.OpenForms.OfType(Of FENSALIXScriptManager_ScriptDetails).Last()
            Dim Script = ExampleHostTests.Named(Details, "txtScript")
            Assert.Equal(Text, Script.Text)
            TypeInto(Script, " WHERE City IS NOT NULL")
            NewTaskTests.Click(Details, "btnOK")
            Assert.Equal({Text & " WHERE City IS NOT NULL"}, Column("SELECT ScriptTemplate FROM _CCC_Task_ScriptDefinition WHERE ScriptName = 'Cities in capitals'"))
        Finally
            Application.OpenForms.OfType(Of FENSALIXScriptManager_ScriptDetails).ToList().ForEach(AddressOf CloseLosingChanges)
            Scripts.Close()
            AdminScreenFaultTests.Exec("DELETE FROM _CCC_Task_ScriptDefinition WHERE ScriptName = 'Cities in capitals'")
        End Try
    End Sub

    ''' <summary>A new script applied, edited and applied again is stored once, with the edit.</summary>
    <Fact>
    Public Sub NewScript_AppliedTwiceIsStoredOnceWithTheEdit()
        Dim Scripts = ScreenTests.OpenScreen(Of CCCScriptManagerList)("Script Manager")
        Dim Details = NewScript(Scripts)
        Try
            NewTaskTests.Click(Details, "btnApply")
            TypeInto(ExampleHostTests.Named(Details, "txtScript"), " WHERE City IS NOT NULL")
            NewTaskTests.Click(Details, "btnApply")
            Assert.Equal({Text & " WHERE City IS NOT NULL"}, Column("SELECT ScriptTemplate FROM _CCC_Task_ScriptDefinition WHERE ScriptName = 'Cities in capitals'"))
        Finally
            CloseLosingChanges(Details)
            Scripts.Close()
            AdminScreenFaultTests.Exec("DELETE FROM _CCC_Task_ScriptDefinition WHERE ScriptName = 'Cities in capitals'")
        End Try
    End Sub

    ''' <summary>The shipped script, its text edited and saved, is stored with the data view of its filter kept.</summary>
    <Fact>
    Public Sub ShippedScript_EditedIsSavedWithItsFilterView()
        Dim Scripts = ScreenTests.OpenScreen(Of CCCScriptManagerList)("Script Manager")
        Try
            AdminScreenFaultTests.DoubleClick(ScreenTests.Grid(Scripts, "grdScripts"), "ScriptName", "Surname in capitals")
            Dim Details = Application.OpenForms.OfType(Of FENSALIXScriptManager_ScriptDetails).Last()
            TypeInto(ExampleHostTests.Named(Details, "txtScript"), " AND 1 = 1")
            NewTaskTests.Click(Details, "btnOK")
            Assert.Equal({"UPDATE Contacts SET LastName = UPPER(LastName) WHERE ContactID = <data:ContactID> AND 1 = 1|Script filter"},
                         Column("SELECT CONCAT(s.ScriptTemplate, '|', v.DataViewName) FROM _CCC_Task_ScriptDefinition s JOIN _CCC_DataView v ON v.DataViewID = s.FilterDataViewID WHERE s.ScriptName = 'Surname in capitals'"))
        Finally
            Application.OpenForms.OfType(Of FENSALIXScriptManager_ScriptDetails).ToList().ForEach(AddressOf CloseLosingChanges)
            Scripts.Close()
            AdminScreenFaultTests.Exec("UPDATE _CCC_Task_ScriptDefinition SET ScriptTemplate = 'UPDATE Contacts SET LastName = UPPER(LastName) WHERE ContactID = <data:ContactID>' WHERE ScriptName = 'Surname in capitals'")
        End Try
    End Sub

    ''' <summary>
    ''' A new script is picked by its name from the script list of a new step of the shipped task (its details, Task
    ''' Step(s), New…); the step, saved with the task, is described by the script's name, and the task, as the worker runs
    ''' it, runs the script.
    ''' </summary>
    <Fact>
    Public Sub TaskStep_NewScriptPickedByNameIsRunByTheTask()
        Dim Script As String = Guid.NewGuid().ToString()
        AdminScreenFaultTests.Exec("INSERT INTO _CCC_Task_ScriptDefinition (ScriptDefinitionID, ScriptName, ScriptTypeID, ScriptTemplate, IsFixed) VALUES ('" & Script & "', 'Cities in capitals', 1, '" & Text & "', 0)")
        AdminScreenFaultTests.Exec("UPDATE _CCC_Task_ConfiguredTask SET TaskOwnerUserID = (SELECT SystemUserID FROM _CCC_SystemUser WHERE UserName = 'admin') WHERE Description = 'Tidy a new contact'")
        AdminScreenFaultTests.Exec("CREATE TABLE ContactsCopy AS SELECT * FROM Contacts")
        Dim Tasks = ScreenTests.OpenScreen(Of CCCTaskManagerList)("Task Manager")
        Dim Picked As String = Nothing
        Try
            AdminScreenFaultTests.DoubleClick(ScreenTests.Grid(Tasks, "grdConfiguredTasks"), "Description", "Tidy a new contact")
            Dim Wizard = Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard).Last()
            NewTaskTests.Click(Wizard, "btnNext")
            Dim Steps = ScreenTests.Grid(Wizard, "grdActions")
            ScreenTests.Answer(Sub() Steps.NewRecordCommand.Execute(Steps),
                               GetType(FENSALIXTaskManager_TaskWizard_Step2_Actions_Details), Sub(f)
                                                                                                  TypeInto(NewTaskTests.Field(f, "fldActionTypeID"), "4")
                                                                                                  Dim Action = DirectCast(NewTaskTests.Field(f, "fldActionID"), FENSALIXMultiColumnCombo)
                                                                                                  NewTaskTests.Pick(Action, "ScriptName", "Cities in capitals")
                                                                                                  Picked = Action.Text
                                                                                                  NewTaskTests.Click(f, "btnOK")
                                                                                              End Sub)
            NewTaskTests.Click(Wizard, "btnNext")
            NewTaskTests.Click(Wizard, "btnFinish")
            Assert.Equal("Cities in capitals", Picked)
            Assert.Equal({"Cities in capitals"}, Column("SELECT ActionDescription FROM _CCC_Task_ConfiguredTask_Step WHERE ActionID = '" & Script & "'"))
            Assert.Equal(0, VallaDorExample.TaskCommands.Tasks(BrivaBexExample.MainForm.ExampleDataSourceName))
            Assert.All(Column("SELECT City FROM Contacts"), Sub(c) Assert.Equal(c.ToUpperInvariant(), c))
        Finally
            Application.OpenForms.OfType(Of FENSALIXTaskManager_TaskWizard).ToList().ForEach(AddressOf CloseLosingChanges)
            Tasks.Close()
            AdminScreenFaultTests.Exec("DELETE FROM _CCC_Task_ConfiguredTask_Step WHERE ActionID = '" & Script & "'")
            AdminScreenFaultTests.Exec("DELETE FROM _CCC_Task_ScriptDefinition WHERE ScriptDefinitionID = '" & Script & "'")
            AdminScreenFaultTests.Exec("UPDATE _CCC_Task_ConfiguredTask SET TaskOwnerUserID = NULL WHERE Description = 'Tidy a new contact'")
            AdminScreenFaultTests.Exec("DELETE FROM Contacts WHERE ContactID NOT IN (SELECT ContactID FROM ContactsCopy)")
            AdminScreenFaultTests.Exec("UPDATE Contacts c JOIN ContactsCopy k ON k.ContactID = c.ContactID SET c.City = k.City")
            AdminScreenFaultTests.Exec("DROP TABLE ContactsCopy")
        End Try
    End Sub

End Class
