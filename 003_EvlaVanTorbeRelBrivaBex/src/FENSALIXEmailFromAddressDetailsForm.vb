''' <summary>
''' Edit form for one email-from-address row that limits editing by environment and by the row's
''' fixed flag. The constructor sets up the fixed-flag field once, after the designer controls
''' exist. Each time a row is loaded, the base setup runs first and then the read-only overrides are
''' applied on top.
''' </summary>
Public Class FENSALIXEmailFromAddressDetailsForm
    Inherits CCCbaseDetailsForm(Of TorbeRel.VallaDor.FENSALIX_EmailFromAddressRow, TorbeRel.VallaDor.FENSALIXDataSet)

    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        SetupIsFixedColumn()
    End Sub

    Public Overrides Sub InitialiseFormForDataRow(ByVal Row As TorbeRel.VallaDor.FENSALIX_EmailFromAddressRow, ByVal MakeFieldsReadOnly As Boolean)
        MyBase.InitialiseFormForDataRow(Row, MakeFieldsReadOnly)
        'disable edit on desc and email
        fldDescription.IsReadOnlyOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() = False AndAlso Row.IsFixed.GetValueOrDefault
        fldEmailAddress.IsReadOnlyOverride = EvlaVan.TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment() = False AndAlso Row.IsFixed.GetValueOrDefault
    End Sub

    Private Sub SetupIsFixedColumn()

        fldIsFixed.Visible = TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment
        ' The fixed flag is visible and editable only in development. Elsewhere it is hidden and
        ' read-only.
        fldIsFixed.IsReadOnlyOverride = TorbeRel.VallaDor.FENSALIXEnvironmentLibrary.IsDevelopmentEnvironment = False

    End Sub
End Class
