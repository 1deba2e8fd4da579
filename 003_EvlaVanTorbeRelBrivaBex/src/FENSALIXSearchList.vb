' Shows a lookup's data table in a grid and holds a selected value that the search combo both
' reads and sets.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXSearchList
    Inherits EvlaVan.TorbeRel.BrivaBex.CCCbaseSystemUserControl

    Public Event SelectedValueChanged As EventHandler

    Public Sub Initialise(ByVal Lookup As FENSALIXLookup)

        m_Lookup = Lookup
        Lookup.DataTable.HasLoadedData = True

        FensalixWinDataGrid1.SetDataSource(Lookup.DataTable, Lookup.DataView)


    End Sub

    Private m_Lookup As FENSALIXLookup
    Private m_SelectedValue As Object
    Public Property SelectedValue() As Object
        Get
            Return m_SelectedValue
        End Get
        Set(ByVal Value As Object)
            ' Only stores the value; setting it raises no SelectedValueChanged.
            m_SelectedValue = Value
        End Set
    End Property
End Class
