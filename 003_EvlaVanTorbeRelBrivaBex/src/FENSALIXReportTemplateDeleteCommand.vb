''' <summary>
''' Adds no members. All behaviour is inherited from FENSALIXGridDeleteNoneFixedDataCommand.
''' </summary>
Public Class FENSALIXReportTemplateDeleteCommand
    Inherits FENSALIXGridDeleteNoneFixedDataCommand

End Class
