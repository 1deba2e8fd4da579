' Declares a user control with no members of its own, so all its behavior comes from the generic
' base class it specializes.
Imports System.Windows.Forms
Imports EvlaVan.TorbeRel.VallaDor
Imports EvlaVan.TorbeRel.BrivaBex.CCCcontrols

Public Class CCCColumnTypeControlsInner
    Inherits CCCbaseDetailsFormUserControl(Of CCC_DataSource_ColumnRow, CCCDataSourceDataSetEditable)

#Region "Static General Properties"

#End Region

End Class
