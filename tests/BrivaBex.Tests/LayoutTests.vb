Imports EvlaVan.TorbeRel.BrivaBex

''' <summary>
''' How a screen of the example's Screens menu is laid out on the main form, as its designer code sets it: what a user
''' can see and reach.
''' </summary>
<Collection("Screens")>
Public Class LayoutTests

    Public Sub New(Host As ScreenTests.ScreensHost)
    End Sub

    ''' <summary>
    ''' The Contacts list fills the MDI area; its grid fills its panel, as wide as the panel group, and New, Delete and
    ''' the view picker lie in view just below it. The example's own columns are wide enough to read beside the columns
    ''' the metadata adds (notes, attachments, record count), which the grid scrolls to.
    ''' </summary>
    <Fact>
    Public Sub ListScreen_GridFillsItsPanelWithItsButtonsInView()
        Dim List = ScreenTests.OpenScreen(Of FENSALIXGenericMaintenanceListAndDetailsForm)(BrivaBexExample.MainForm.ExampleDataSourceName)
        Try
            List.grdList.WaitForDataToLoad()
            ScreenTests.Pump()
            Dim Area = ScreenTests.ScreensHost.Main.Controls.OfType(Of MdiClient)().Single()
            Dim OnScreen = Function(c As Control) c.RectangleToScreen(c.ClientRectangle)
            Dim InView = Function(c As Control) c.Visible AndAlso OnScreen(Area).Contains(OnScreen(c))
            Assert.Equal(OnScreen(Area), OnScreen(List))

            Dim Rows = OnScreen(List.grdList.DataGrid)
            Dim Buttons = {"btnNew", "btnDelete", "DataViewPickerControl"}.Select(Function(n) ExampleHostTests.Named(List.grdList, n)).ToList()
            Dim Panel = OnScreen(ExampleHostTests.Named(List.grdList, "uiPanelGrid"))
            Assert.True(InView(List.grdList.DataGrid))
            Assert.Equal(Panel, Rows)
            Assert.Equal(OnScreen(ExampleHostTests.Named(List.grdList, "uiPanelMain")).Width, Rows.Width)
            Assert.All(Buttons, Sub(b)
                                    Assert.True(InView(b), b.Name & " in view")
                                    Assert.True(OnScreen(b).Top >= Rows.Bottom, b.Name & " below the grid")
                                    Assert.True(OnScreen(b).Top - Rows.Bottom < 20, b.Name & " just below the grid")
                                End Sub)
            Dim Grid = List.grdList.DataGrid
            Assert.All({"FirstName", "LastName", "Email", "Phone", "City"},
                       Sub(n) Assert.True(Grid.RootTable.Columns(n).Width >= TextRenderer.MeasureText(Grid.RootTable.Columns(n).Caption, Grid.Font).Width, n & " readable"))
        Finally
            List.Close()
        End Try
    End Sub

End Class
