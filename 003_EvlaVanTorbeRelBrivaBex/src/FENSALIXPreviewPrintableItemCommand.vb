' Defines a toolbar command that previews the currently selected printable item. ExecuteCore is
' overridden to call Preview on SelectedPrintableItem. It does nothing when no item is selected
' and shows any exception as a message on the hosting form, while ExecuteInnerCore is left empty.
' The command is visible whenever an item is selected, but enabled only when that item also
' reports SupportsPreview.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXPreviewPrintableItemCommand
  Inherits CCCbaseReportToolbarCommand

  Public Sub New()
    SetProperties("Preview Item", "Preview the Printable Item", BrivaBexResourcesLibrary.Toolbar_PreviewPaper)
  End Sub

  Protected Overrides Sub ExecuteInnerCore(ByVal Report As FENSALIXReportDataSet, ByVal UserViewReport As FENSALIXDataViewDataSet, ByVal UserViewDataSource As FENSALIXDataViewDataSet, ByVal ctl As System.Windows.Forms.Control)
    'Shouldn't be called any-more
  End Sub

  Protected Overrides Sub ExecuteCore(ByVal ctl As System.Windows.Forms.Control)
    Try
      Dim printableItem As ICCCPrintableItem = Me.SelectedPrintableItem
      ' Having no selection is not an error; the command just returns.
      If printableItem IsNot Nothing Then
        printableItem.Preview()
      End If
    Catch rex As Exception
      FENSALIXMessagePresentation.ShowExceptionMessage(rex, ctl.FindForm(), ctl)
    End Try
  End Sub

#Region "Show/Hide & Enabled/Disabled Logic"

  Public Overrides Function GetIsVisible() As Boolean
    Dim result As Boolean = MyBase.GetIsVisible()

    If IsVisible Then
      result = result AndAlso Me.SelectedPrintableItem IsNot Nothing
    Else
      result = False
    End If

    Return result
  End Function

  Public Overrides Function GetIsEnabled() As Boolean
    Dim result As Boolean = MyBase.GetIsEnabled()

    If IsVisible Then
      ' This also tests IsVisible, so a hidden command is never enabled, and a selected item
      ' without preview support stays visible but disabled.
      result = result AndAlso Me.SelectedPrintableItem IsNot Nothing AndAlso Me.SelectedPrintableItem.SupportsPreview
    Else
      result = False
    End If

    Return result
  End Function

#End Region


End Class
