' Sets up an edit form for a gauge shape row and maps its stored angles and aspect ratio onto
' preset option buttons. A fixed shape or a read-only request disables both shape groups. When a
' preset is chosen, the group handlers write its values into the matching fields and lock them.
' Only the custom options leave those fields editable. The number pairs tested on loading must
' match those the handlers write, or a saved preset reopens as custom.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXReportGaugeShapesDetails

  Public Overrides Sub InitialiseFormForDataRow(ByVal Row As TorbeRel.VallaDor.FENSALIX_Report_GaugeShapeRow, ByVal MakeFieldsReadOnly As Boolean)

    ' A fixed shape may only be modified in the development environment.
      If Row.IsFixed Then
      ' A fixed row overrides the caller's flag both ways: read-only outside development, editable
      ' inside it even if the caller asked for read-only.
      MakeFieldsReadOnly = Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment()
    End If

    ' The fixed flag itself can be changed only in development, whatever the row.
    IsFixedFensalixField.IsReadOnlyOverride = Not FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment()
    If MakeFieldsReadOnly Then
      grpRadialGaugeShape.Enabled = False
      grpLinearGaugeShape.Enabled = False
    Else
      grpRadialGaugeShape.Enabled = True
      grpLinearGaugeShape.Enabled = True
    End If

    MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)

    ' Values matching no pair select custom; for example start 90 with sweep 120 checks optCustom.
    If Row.GaugeStartAngle = 20 AndAlso Row.GaugeSweepAngle = 320 Then
      opt360.Checked = True
    ElseIf Row.GaugeStartAngle = 90 AndAlso Row.GaugeSweepAngle = 180 Then
      opt180.Checked = True
    ElseIf Row.GaugeStartAngle = 90 AndAlso Row.GaugeSweepAngle = 90 Then
      opt90NW.Checked = True
    ElseIf Row.GaugeStartAngle = 180 AndAlso Row.GaugeSweepAngle = 90 Then
      opt90NE.Checked = True
    Else : optCustom.Checked = True
    End If

    ' Comparison is exact: 4 selects horizontal, 0.5 vertical, and any other value such as 2
    ' selects custom.
    If Row.GaugeAspectRatio = 4 Then
      optLinearHorizontal.Checked = True
    ElseIf Row.GaugeAspectRatio = 0.5 Then
      optLinearVertical.Checked = True
    Else : optLinearCustom.Checked = True
    End If

  End Sub

  Private Sub grpRadialGaugeShape_BindableValueChanged(sender As Object, e As EventArgs) Handles grpRadialGaugeShape.BindableValueChanged
    ' Under custom the angle fields stay editable and keep their values; each preset locks them
    ' and overwrites both.
    GaugeRadialStartAngleFensalixField.IsReadOnlyOverride = Not optCustom.Checked
    GaugeRadialSweepAngleFensalixField.IsReadOnlyOverride = Not optCustom.Checked
    If opt360.Checked Then
      GaugeRadialStartAngleFensalixField.Value = 20
      GaugeRadialSweepAngleFensalixField.Value = 320
      Return
    End If

    If opt180.Checked Then
      GaugeRadialStartAngleFensalixField.Value = 90
      GaugeRadialSweepAngleFensalixField.Value = 180
      Return
    End If

    If opt90NW.Checked Then
      GaugeRadialStartAngleFensalixField.Value = 90
      GaugeRadialSweepAngleFensalixField.Value = 90
      Return
    End If

    If opt90NE.Checked Then
      GaugeRadialStartAngleFensalixField.Value = 180
      GaugeRadialSweepAngleFensalixField.Value = 90
    End If

  End Sub

  Private Sub grpLinearGaugeShape_BindableValueChanged(sender As Object, e As EventArgs) Handles grpLinearGaugeShape.BindableValueChanged
    ' Custom leaves the aspect ratio as entered; the two presets lock it and overwrite it.
    GaugeAspectRatioFensalixField.IsReadOnlyOverride = Not optLinearCustom.Checked
    If optLinearHorizontal.Checked Then
      GaugeAspectRatioFensalixField.Value = 4
      Return
    End If
    If optLinearVertical.Checked Then
      GaugeAspectRatioFensalixField.Value = 0.5
    End If
  End Sub
End Class
