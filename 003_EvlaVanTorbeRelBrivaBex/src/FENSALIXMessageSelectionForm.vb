' Specialises the report selection form for messages. On load it relabels the criteria panel and
' grid caption, it always requests the message variant of the report data view, and it refuses to
' open unless messaging is enabled and the user has permission.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXMessageSelectionForm
    Inherits FENSALIXReportSelectionForm

    '''---------------------------------------------------------------------------------------------------
    ''' <summary>
    '''   Constructor of class FENSALIXMessageSelectionForm.
    ''' </summary>
    ''' 
    '''---------------------------------------------------------------------------------------------------
    Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        lblCriteriaPanel.Text = "Criteria for selected message:"
        grdReports.DataCaption = "Message"
    End Sub

    Protected Overrides Sub GetReportDataView(ByVal Table As FENSALIX_ReportDataTable, ByVal dstView As FENSALIXDataViewDataSet, ByVal IsMessageView As Boolean)
        ' The caller's IsMessageView is ignored and True is always passed, so this form only lists
        ' message data.
        Call MyBase.GetReportDataView(Table, dstView, True)
    End Sub

    ''' <summary>
    ''' The feature check runs first, so with messaging disabled the business exception is thrown
    ''' even for a user without permission.
    ''' </summary>
    Public Overrides Sub ThrowExceptionIfFormShouldNotBeOpened()
        ' Check if messaging is enabled
        If Not FENSALIXFeatures.IsMessagingEnabled Then
            Throw New FENSALIXBusinessException("Message selection form cannot be opened, the messaging feature is not enabled")
        End If

        ' Check if user has permissions
        If Not DoesUserHavePermissionToOpenForm() Then
            Throw New FENSALIXPermissionException("Cannot open form '" & Me.Text & "', user has no permission", Nothing)
        End If
    End Sub
End Class
