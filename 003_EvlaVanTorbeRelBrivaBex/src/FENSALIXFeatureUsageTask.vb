''' <summary>
''' A recurring idle task that saves pending feature-usage data when the application is entering or
''' still idle and the table reports unsaved changes. It reports True only when a save happened.
''' </summary>
Public Class FENSALIXFeatureUsageTask
    Inherits FENSALIXTask

    Public Sub New()
        IsRecurringTask = True
    End Sub

    Public Overrides Function ExecuteIfRequired(ByVal IdleState As EvlaVan.TorbeRel.VallaDor.ApplicationIdleState) As Boolean
        ' When either condition fails, the function falls through and returns False by default.
        If IdleState = TorbeRel.VallaDor.ApplicationIdleState.Entering_Idle Or IdleState = EvlaVan.TorbeRel.VallaDor.ApplicationIdleState.Still_Idle Then
            If TorbeRel.VallaDor.FENSALIXFeatureUsageLibrary.FeatureUsageDataTable.DoesChangeNeedToBeSaved Then
                TorbeRel.VallaDor.FENSALIXFeatureUsageLibrary.SaveAnyFeatureUsageData()
                Return True
            End If
        End If
    End Function
End Class
