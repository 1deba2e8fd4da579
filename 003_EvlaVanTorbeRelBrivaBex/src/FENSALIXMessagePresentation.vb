Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' A library of Presentational Helper Routines used for displaying Message Boxes and Formatting info for a variety of controls and objects.
''' </summary>
''' <remarks>
''' It Is NOT a class by default And you can't instantiate just one (no "New"), as it just contains a lot of little pieces of code that can be used by
''' all sorts of different FENSALIX constructs.
''' The real benefit of this code Is that it gives the US a Central place to format CERTAIN functionality a particular way which meets our business needs,
''' so that "Down the track" If we change how we want to format the displaying of our FENSALIXMessages we will only have to change it in one place.
''' The Class has therefore used the "strategy pattern" so that you access it Like any other static object:
'''   FENSALIXMessagePresentation.CheckValidationRulesWithUser(Rules, SourceOfValidationRules, DataCaption, Me).
''' HOWEVER, Each time you call one of those methods, behind the scenes it
''' (i.e. the overridable stuff) calls the ACTUAL method of a strategy decided upon at RUNTIME. You can cause a service To b instantiated that
''' overrides any of these stubs. These should be defined in the "ServiceInterface" Layers.
''' I was a bit torn as to whether or not to give into the temptation to name this class "MessagePresentation.vb".  I chose "FENSALIXClass" in the end
''' to idenitify the primary use of it as a "Class" notwithsatnding the fact that it can ALSO be used as a Library of COmmonly formatted "Items"
''' which might be Labels, Custom Messages or Tooltips.
''' 
''' Hint:
''' If you only want to use this class to construct simple FENSALIXMessages Then you probably want to be calling one Of the simpler "wrapper" Functions In
''' the FENSALIXLabelCreator.vb file.
''' </remarks>
''' 
Public Class FENSALIXMessagePresentation
    Inherits CCCbaseSharedReplaceableLibrary(Of FENSALIXMessagePresentation)

    ''' <summary>
    ''' Selects the extra button a message form offers: none, email support or help.
    ''' </summary>
    Public Enum FENSALIXCustomMessageType As Integer
        None = 0
        Email = 1
        Help = 2
    End Enum

#Region " Constructor "
    Public Sub New()
        ' Passes False for UseAsLocalInstance.
        MyBase.New(False)
    End Sub
    Public Sub New(ByVal UseAsLocalInstance As Boolean) 'NOTE: This constructor might seem a little weird, but it Is so this Class COULD also be used to create an inheriting class so you build up a library of similar but slightly different sets of resourc.
        MyBase.New(UseAsLocalInstance)
    End Sub

#End Region


#Region " Validation Messages "




    ''' <summary>
    ''' Checks the Validation Rules that are Returned from the Business Layer.  If there are any Validation Rules that are Invalid,
    ''' it confirms with the user Then it will throw a FENSALIX Data Exception.  This validates the Human Interface.
    ''' </summary>
    ''' <param name="Rules">The FENSALIXBrokenRulesList that Is returned back from the Business Object Validation Rules.</param>
    ''' <param name="SourceOfValidationRules">Optional parameter that is used to deliniate where the Business Validation Rules were generated
    ''' from.  This IS optional because with some of the functionality, the Source Of the Validations rules own't be apparent.
    ''' </param>
    ''' <param name="DataCaption">Optional parameter that can specify what Data was going to be Saved or Updated.
    ''' If it Is an invoice that had a Data Conflict, then the Data Caption would specify that it Is the Xxxxx Invoice.
    ''' Or if it is the Bulk Delcaring Screen it would identify which bank Account was being re-Imported, so users know what data
    ''' Is failing the Validation Rules.</param>
    Public Shared Function CheckValidationRulesWithUser(ByVal Rules As FENSALIXBrokenRulesList, ByVal SourceOfValidationRules As String, ByVal DataCaption As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control) As FENSALIXBrokenRulesList

        ' The email support button is allowed by default.
        Return CheckValidationRulesWithUser(Rules, SourceOfValidationRules, DataCaption, CallingForm, CallingControl, True)


    End Function
    ''' <summary>
    ''' Checks the Validation Rules that are Returned from the Business Layer.  If there are any Validation Rules that are Invalid,
    ''' it confirms with the user Then it will throw a FENSALIX Data Exception.  This validates the Human Interface.
    ''' </summary>
    ''' <param name="Rules">The FENSALIXBrokenRulesList that Is returned back from the Business Object Validation Rules.</param>
    ''' <param name="SourceOfValidationRules">Optional parameter that is used to deliniate where the Business Validation Rules were generated
    ''' from.  This IS optional because with some of the functionality, the Source Of the Validations rules own't be apparent.
    ''' </param>
    ''' <param name="DataCaption">Optional parameter that can specify what Data was going to be Saved or Updated.
    ''' If it Is an invoice that had a Data Conflict, then the Data Caption would specify that it Is the Xxxxx Invoice.
    ''' Or if it is the Bulk Delcaring Screen it would identify which bank Account was being re-Imported, so users know what data
    ''' Is failing the Validation Rules.</param>
    Public Shared Function CheckValidationRulesWithUser(ByVal Rules As FENSALIXBrokenRulesList, ByVal SourceOfValidationRules As String, ByVal DataCaption As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal AllowEmailSupportButton As Boolean) As FENSALIXBrokenRulesList


        Dim Presentation As FENSALIXMessagePresentation = GetInstance()

        ' The checks run from most valid to least valid. A Nothing or fully valid list is
        ' returned as is, with no dialog. Nothing comes back as Nothing.
        If Rules Is Nothing OrElse Rules.IsAllValid Then
            Return Rules
        ElseIf Rules.IsAllValidAllowWarnings Then

            ' When the user chooses to ignore the warnings, Rules is replaced by a new empty
            ' list. Callers must use the returned list, not the one they passed in.
            Rules = ShowWarningMessage(Rules, SourceOfValidationRules, DataCaption, CallingForm, CallingControl)
            Return Rules
        Else
            'OK, so they DID have some invalid entries.
            ShowValidationMessage(Rules, SourceOfValidationRules, DataCaption, CallingForm, CallingControl, AllowEmailSupportButton)
            ' The error path shows a persistent, non-modal message. This returns at once with
            ' the unchanged list and does not wait for the user to dismiss the message.
            Return Rules
        End If

    End Function

    ''' <summary>
    ''' Pops up a warning message And asks the user If they want to ignore the warning And carry on Or stay on the screen And correct the warnings.
    ''' This Is the same As Checking For warnings wrapped in a CheckValidationRules method.
    ''' </summary>
    ''' <param name="Rules">The Broken Rules list that Is returned from the Business Object.</param>
    ''' <param name="SourceOfValidationRules">The optional source of the Validation rules.</param>
    ''' <param name="DataCaption">The optional Data Caption To be placed at the start of the warning message.</param>
    ''' <returns>This Method returns a modified FENSALIXBrokenRulesList.
    ''' IF the user chooses to ignore the warnings, then a totally new FENSALIXBrokenRules list will ge returned with no broken rules.
    ''' This new blank FENSALIXBrokenRules list can be passed back to the business object so ALL the updates will occur.
    ''' ELSE the original FENSALIXBrokenRules list is returned, so if the user wants to correct the warnings the Data Conflicts won't be over written
    ''' And they form can take beter more appropriate action based on the exact FENSALIXBrokenRules list that was returned from the business object.
    ''' </returns>
    Public Shared Function ShowWarningMessage(ByVal Rules As FENSALIXBrokenRulesList, ByVal SourceOfValidationRules As String, ByVal DataCaption As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control) As FENSALIXBrokenRulesList

        'NOTE: This is the same logic as Checking For warnings wrapped in a CheckValidationRules method.

        Dim MessageSeverityType As String = "Validation Warnings"

        Dim Message As String = GetValidationMessageText(Rules, SourceOfValidationRules, MessageSeverityType)
        Dim Title As String = GetValidationMessageTitle(MessageSeverityType, DataCaption)

        Dim Response As FENSALIXButtonOption

        'There are warnings we can just ask the user here.
        Response = ShowAskCustomQuestion(Message, Title, CallingForm, CallingControl, MessageIconType.WarningMessage, New FENSALIXButtonOption("Wait, I'll fix it", "Stay on the screen and continue editing the data"), New FENSALIXButtonOption("Ignore Warnings", "Ignore the warning message and carry on regardless"))

        ' The result is matched on the caption text, so this literal must stay identical to
        ' the button caption above. Any other result keeps the original rules.
        If Response.Caption = "Ignore Warnings" Then
            Return New FENSALIXBrokenRulesList()
        Else
            Return Rules
        End If

    End Function

    ''' <summary>
    ''' Displays a Validation Message.  If the Rules only contain a Warning level message text in the Message Box will be set to Information and 
    ''' the Message Box control will be set with the WarningMessage icon.  If the Rules returned actual Invalid Data control an information message saying what Data
    ''' contains an error will be displayed and the ErrorMessage icon will be displayed.
    ''' </summary>
    ''' <param name="Rules">The list of Business Object Rule Status to display in the Message Box.</param>
    Public Shared Sub ShowValidationMessage(ByVal Rules As FENSALIXBrokenRulesList, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control)
        FENSALIXCheck.CheckNotNothing(Rules, "Rules")

        ' An empty data location leaves out the "from the ..." clause.
        ShowValidationMessage(Rules, "", "", CallingForm, CallingControl)

    End Sub
    ''' <summary>
    ''' Displays a Validation Message.  If the Rules only contain a Warning level message text in the Message Box will be set to Information and 
    ''' the Message Box control will be set with the WarningMessage icon.  If the Rules returned actual Invalid Data control an information message saying what Data
    ''' contains an error will be displayed and the ErrorMessage icon will be displayed.
    ''' </summary>
    ''' <param name="Rules">The list of Business Object Rule Status to display in the Message Box.</param>
    Public Shared Sub ShowValidationMessage(ByVal Rules As FENSALIXBrokenRulesList, ByVal DataCaption As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control)
        FENSALIXCheck.CheckNotNothing(Rules, "Rules")

        ShowValidationMessage(Rules, "", DataCaption, CallingForm, CallingControl)

    End Sub
    ''' <summary>
    ''' Displays a Validation Message.  If the Rules only contain a Warning level message text in the Message Box will be set to Information and 
    ''' the Message Box control will be set with the WarningMessage icon.  If the Rules returned actual Invalid Data control an information message saying what Data
    ''' contains an error will be displayed and the ErrorMessage icon will be displayed.
    ''' </summary>
    ''' <param name="Rules">The list of Business Object Rule Status to display in the Message Box.</param>
    Public Shared Sub ShowValidationMessage(ByVal Rules As FENSALIXBrokenRulesList, ByVal DataLocation As String, ByVal DataCaption As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control)

        ShowValidationMessage(Rules, DataLocation, DataCaption, CallingForm, CallingControl, True)

    End Sub
    ''' <summary>
    ''' Displays a Validation Message.  If the Rules only contain a Warning level message text in the Message Box will be set to Information and 
    ''' the Message Box control will be set with the WarningMessage icon.  If the Rules returned actual Invalid Data control an information message saying what Data
    ''' contains an error will be displayed and the ErrorMessage icon will be displayed.
    ''' </summary>
    ''' <param name="Rules">The list of Business Object Rule Status to display in the Message Box.</param>
    Public Shared Sub ShowValidationMessage(ByVal Rules As FENSALIXBrokenRulesList, ByVal DataLocation As String, ByVal DataCaption As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal AllowEmailSupportButton As Boolean)

        ShowValidationMessage(Rules, DataLocation, DataCaption, CallingForm, CallingControl, AllowEmailSupportButton, AutoBoolean.Auto)

    End Sub
    ''' <summary>
    ''' Displays a Validation Message.  If the Rules only contain a Warning level message text in the Message Box will be set to Information and 
    ''' the Message Box control will be set with the WarningMessage icon.  If the Rules returned actual Invalid Data control an information message saying what Data
    ''' contains an error will be displayed and the ErrorMessage icon will be displayed.
    ''' </summary>
    ''' <param name="Rules">The list of Business Object Rule Status to display in the Message Box.</param>
    Public Shared Sub ShowValidationMessage(ByVal Rules As FENSALIXBrokenRulesList, ByVal DataLocation As String, ByVal DataCaption As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal AllowEmailSupportButton As Boolean, ByVal ShowCopyButton As AutoBoolean)
        ' GetInstance supplies the instance whose ShowMessageCore runs, so a replacement
        ' instance changes how the message is shown.
        Dim Presenter As FENSALIXMessagePresentation = CCCbaseSharedReplaceableLibrary(Of FENSALIXMessagePresentation).GetInstance

        FENSALIXCheck.CheckNotNothing(Rules, "Rules")

        ' An empty list shows nothing at all.
        If Rules.Count = 0 Then
            'No need to show an informational message if there is no validation message to display.
            'Message will be blank for Message.  Clicking Okay will return IsAllValid = True to the numerous functions
        Else

            Dim MessageSeverityType As String
            Dim MessageIconType As MessageIconType

            ' The severity string is used both as the title and inside the message sentence.
            If Rules.IsAllValid Then
                MessageSeverityType = "Information"
                MessageIconType = MessageIconType.InfoMessage
            ElseIf Rules.IsAllValidAllowWarnings Then
                MessageSeverityType = "Validation Warnings"
                MessageIconType = MessageIconType.WarningMessage
            Else
                MessageSeverityType = "Validation Errors"
                MessageIconType = MessageIconType.ErrorMessage
            End If

            Dim Message As String = GetValidationMessageText(Rules, DataLocation, MessageSeverityType)
            Dim Title As String = GetValidationMessageTitle(MessageSeverityType, DataCaption)

            Dim CustomMessageType As FENSALIXCustomMessageType = FENSALIXCustomMessageType.None

            ' The email button is offered only when the caller allows it. The message shown
            ' below is persistent and non-modal.
            If AllowEmailSupportButton Then
                CustomMessageType = FENSALIXCustomMessageType.Email
            End If

            'Create the FENSALIX Message and Display the Result:
            Presenter.ShowMessageCore(Message, Title, CallingForm, CallingControl, MessageIconType, MessageType.PersistantMessage, CustomMessageType, Nothing, ShowCopyButton)

        End If

        Presenter = Nothing


    End Sub
    Protected Shared Function GetValidationMessageText(ByVal Rules As FENSALIXBrokenRulesList, ByVal SourceOfValidationRules As String, ByVal MessageSeverityType As String) As String

        ' Len returns 0 for Nothing as well as "", so either value leaves out the "from the
        ' ..." clause.
        If Len(SourceOfValidationRules) = 0 Then
            ' For example, "The following Validation Errors have been generated:" followed by
            ' a blank line and the summarised rules.
            Return "The following " & MessageSeverityType & " have been generated:" & vbNewLine & vbNewLine & Rules.SummariseBrokenRules().GetBrokenRulesText
        Else
            Return "The following " & MessageSeverityType & " have been generated from the " & SourceOfValidationRules & ":" & vbNewLine & vbNewLine & Rules.SummariseBrokenRules().GetBrokenRulesText
        End If

    End Function
    Protected Shared Function GetValidationMessageTitle(ByVal MessageSeverityType As String, ByVal DataCaption As String) As String
        Dim Title As String = MessageSeverityType

        ' For example, "Validation Warnings" with DataCaption "Invoice 7" gives the title
        ' "Validation Warnings (Invoice 7)".
        If Len(DataCaption) > 0 Then
            Title = Title & " (" & DataCaption & ")"
        End If
        Return Title
    End Function
#End Region


#Region " Display FENSALIX Messages (Questions and Information)"

    ''' <summary>
    ''' Shows the Options to the User And displays what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    Public Shared Sub ShowMessage(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control)

        ' With no icon given, the message shows as a persistent error.
        ShowMessage(Message, Title, CallingForm, CallingControl, MessageIconType.ErrorMessage, MessageType.PersistantMessage)

    End Sub

    ''' <summary>
    ''' Shows the Options to the User And displays what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    Public Shared Sub ShowMessage(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType)

        Dim MessageType As MessageType

        ' Only the info icon fades away. Every other icon stays until it is clicked.
        If MessageIconType = MessageIconType.InfoMessage Then
            MessageType = MessageType.FadingMessage

        Else
            MessageType = MessageType.PersistantMessage
        End If

        ShowMessage(Message, Title, CallingForm, CallingControl, MessageIconType, MessageType)

    End Sub
    ''' <summary>
    ''' Shows the Options to the User And displays what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    Public Shared Sub ShowMessage(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal MessageType As MessageType)
        ' The email button is offered by default, with no help path.
        ShowMessage(Message, Title, CallingForm, CallingControl, MessageIconType, MessageType, FENSALIXCustomMessageType.Email, Nothing)
    End Sub
    ''' <summary>
    ''' Shows the Options to the User And displays what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    Public Shared Sub ShowMessage(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal MessageType As MessageType, ByVal CustomMessageType As FENSALIXCustomMessageType, ByVal HelpPath As String)
        ShowMessage(Message, Title, CallingForm, CallingControl, MessageIconType, MessageType, CustomMessageType, HelpPath, AutoBoolean.Auto)
    End Sub
    ''' <summary>
    ''' Shows the Options to the User And displays what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    Public Shared Sub ShowMessage(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal MessageType As MessageType, ByVal CustomMessageType As FENSALIXCustomMessageType, ByVal HelpPath As String, ByVal ShowCopyButton As AutoBoolean)

        FENSALIXTrace.TraceMessage("About to display message: {0}", New Object() {Message})

        GetInstance.ShowMessageCore(Message, Title, CallingForm, CallingControl, MessageIconType, MessageType, CustomMessageType, HelpPath, ShowCopyButton)

    End Sub


#End Region

#Region " Ask Questions and Get Result "


    ''' <summary>
    ''' Shows the Options to the User And displays what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    Public Shared Function ShowAskQuestion(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control) As Boolean

        Return ShowAskQuestion(Message, Title, CallingForm, CallingControl, AutoBoolean.Auto)

    End Function

    ''' <summary>
    ''' Shows the Options to the User And displays what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    Public Shared Function ShowAskQuestion(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal ShowCopyButton As AutoBoolean) As Boolean

        Dim Response As FENSALIXButtonOption = GetInstance.ShowAskCustomQuestionCore(Message, Title, CallingForm, CallingControl, MessageIconType.QuestionMessage, Nothing, ShowCopyButton, New FENSALIXButtonOption("&Yes", "", MessagePresentationType.Primary), New FENSALIXButtonOption("&No"))

        ' The caption includes the mnemonic ampersand, so it must match "&Yes" exactly. Any
        ' other result gives False.
        Return (Response.Caption = "&Yes")

    End Function

    ''' <summary>
    ''' Shows the Options to the User And returns what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    ''' <param name="Title">The Title to display on the Question.</param>
    ''' <param name="MessageIconType">Used to specify the Graphic to be displayed
    ''' </param>
    Public Shared Function ShowAskCustomQuestion(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal HelpPath As String, ByVal Button1Caption As FENSALIXButtonOption, ByVal Button2Caption As FENSALIXButtonOption, Optional ByVal Button3Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button4Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button5Caption As FENSALIXButtonOption = Nothing) As FENSALIXButtonOption

        Return ShowAskCustomQuestion(Message, Title, CallingForm, CallingControl, MessageIconType, HelpPath, AutoBoolean.Auto, Button1Caption, Button2Caption, Button3Caption, Button4Caption, Button5Caption)


    End Function

    ''' <summary>
    ''' Shows the Options to the User And returns what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    ''' <param name="Title">The Title to display on the Question.</param>
    ''' <param name="MessageIconType">Used to specify the Graphic to be displayed
    ''' </param>
    Public Shared Function ShowAskCustomQuestion(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal HelpPath As String, ByVal ShowCopyButton As AutoBoolean, ByVal Button1Caption As FENSALIXButtonOption, ByVal Button2Caption As FENSALIXButtonOption, Optional ByVal Button3Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button4Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button5Caption As FENSALIXButtonOption = Nothing) As FENSALIXButtonOption




        'Show the custom Question:
        FENSALIXTrace.TraceMessage("About to display question: {0}", New Object() {Message})
        Return GetInstance.ShowAskCustomQuestionCore(Message, Title, CallingForm, CallingControl, MessageIconType, HelpPath, ShowCopyButton, Button1Caption, Button2Caption, Button3Caption, Button4Caption, Button5Caption)

    End Function


    ''' <summary>
    ''' Shows the Options to the User And returns what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    ''' <param name="Title">The Title to display on the Question.</param>
    ''' <param name="MessageIconType">Used to specify the Graphic to be displayed
    ''' </param>
    Public Shared Function ShowAskCustomQuestion(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal Button1Caption As FENSALIXButtonOption, ByVal Button2Caption As FENSALIXButtonOption, Optional ByVal Button3Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button4Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button5Caption As FENSALIXButtonOption = Nothing) As FENSALIXButtonOption

        'Show the custom Question:
        FENSALIXTrace.TraceMessage("About to display question: {0}", New Object() {Message})
        Return GetInstance.ShowAskCustomQuestionCore(Message, Title, CallingForm, CallingControl, MessageIconType, Nothing, AutoBoolean.Auto, Button1Caption, Button2Caption, Button3Caption, Button4Caption, Button5Caption)

    End Function

    ''' <summary>
    ''' Shows the Options to the User And returns what they have clicked on.
    ''' </summary>
    ''' <param name="Message">The message to be displayed to the User.  This has to be Created Using the CCAMessageFactory.GetMessage Method.</param>
    Public Shared Function ShowAskCustomQuestion(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal Button1Caption As FENSALIXButtonOption, ByVal Button2Caption As FENSALIXButtonOption, Optional ByVal Button3Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button4Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button5Caption As FENSALIXButtonOption = Nothing) As FENSALIXButtonOption

        FENSALIXTrace.TraceMessage("About to display question: {0}", New Object() {Message})

        Return GetInstance.ShowAskCustomQuestionCore(Message, Title, CallingForm, CallingControl, MessageIconType.QuestionMessage, Nothing, AutoBoolean.Auto, Button1Caption, Button2Caption, Button3Caption, Button4Caption, Button5Caption)

    End Function

    Public Shared Function ShowAskConfirmDelete(ByVal ItemCaption As String, ByVal ItemPluralCaption As String, ByVal NumOfItems As Integer, ByVal ItemRowDescription As String, ByVal CallingForm As System.Windows.Forms.Form, CallingControl As Control) As Boolean

        ' No child-data warning is added by default.
        Return ShowAskConfirmDelete(ItemCaption, ItemPluralCaption, NumOfItems, ItemRowDescription, CallingForm, CallingControl, False)

    End Function
    Public Shared Function ShowAskConfirmDelete(ByVal ItemCaption As String, ByVal ItemPluralCaption As String, ByVal NumOfItems As Integer, ByVal ItemRowDescription As String, ByVal CallingForm As System.Windows.Forms.Form, CallingControl As Control, ByVal IncludeChildDeletionDataWarning As Boolean) As Boolean

        ' The confirm option uses the Danger presentation. Cancel uses the default.
        Dim ConfirmDeleteOption As New FENSALIXButtonOption("Confirm &Delete", "", MessagePresentationType.Danger)
        Dim CancelDeleteOption As New FENSALIXButtonOption("&Cancel")

        Dim Message As String
        Dim Title As String

        ' Only a count of exactly 1 uses the singular wording. Every other count, including 0,
        ' uses the plural.
        If NumOfItems = 1 Then
            Message = "Are you sure you want to delete the selected " & ItemCaption & " '" & ItemRowDescription & "'?"
            ' The "Item" fallback is applied after the message is built, so it changes only
            ' the title.
            If Len(ItemCaption) = 0 Then
                ItemCaption = "Item"
            End If
            Title = "Confirm delete " & ItemCaption
        Else
            If Len(ItemPluralCaption) = 0 Then
                ' For example, ItemCaption "Invoice" with no plural and a count of 3 gives
                ' "Are you sure you want to delete the selected 3 Invoice Items?"
                ItemPluralCaption = ItemCaption & " Items"
            End If
            Message = "Are you sure you want to delete the selected " & NumOfItems & " " & ItemPluralCaption & "?"
            Title = "Confirm delete " & ItemPluralCaption
        End If

        If IncludeChildDeletionDataWarning Then
            ' The mnemonic ampersand is removed so the note reads [Confirm Delete].
            Message = Message & vbNewLine & "NOTE: That all child data will also be deleted if you click [" & ConfirmDeleteOption.Caption.Replace("&", "") & "]."
        End If


        Dim Response As FENSALIXButtonOption = GetInstance.ShowAskCustomQuestionCore(Message, Title, CallingForm, CallingControl, MessageIconType.QuestionMessage, Nothing, AutoBoolean.Auto, ConfirmDeleteOption, CancelDeleteOption)

        ' This is compared by reference, so True is returned only when the dialog hands back
        ' this same option instance. A matching caption alone is not enough.
        Return (Response Is ConfirmDeleteOption)

    End Function


#End Region

#Region " Display Exception and Data Conflict Messages "


    ''' <summary>
    ''' Displays the Exception Error message to the user.
    ''' </summary>
    ''' <param name="ex">The Create exception to display to the user.</param>
    ''' <param name="CallingForm">The Calling Form of the Exception.  This is used to know what parent object we can bad back to if the user wishes to cancel the action.
    ''' This is best the actual Form you are directly passing into this [ex] or whatever Control you are currently working on.  </param>
    ''' <remarks>For Interest, this used to be a separate Display Exception Message Class that could have been overwriten Like the other Display Messages.  I have now 
    ''' deprecated it so I don't have t6o find the thing if I rename a Form and I can just use the one master Resource Library To contain the items for this.  It
    ''' is more appropriate to have a single Message generation class that uses these presentation methods, than to have a separate presentation class for each message type!
    ''' </remarks>
    Public Shared Sub ShowExceptionMessage(ByVal ex As Exception, ByVal CallingForm As System.Windows.Forms.Form, CallingControl As Control)

        ShowExceptionMessage(ex, CallingForm, CallingControl, True)

    End Sub
    Public Shared Sub ShowExceptionMessage(ByVal ex As Exception, ByVal CallingForm As System.Windows.Forms.Form, CallingControl As Control, ByVal AllowEmailSupportButton As Boolean)

        ' ex must not be Nothing, because its type name is read before anything is shown.
        FENSALIXTrace.TraceMessage("About To display exception message: {0}", New Object() {ex.GetType.Name})

        GetInstance.ShowExceptionMessageCore(ex, CallingForm, CallingControl, AllowEmailSupportButton)

    End Sub

    ''' <summary>
    ''' Displays a Data Conflict Message And returns True If 
    ''' the Base FormBizBase will use this too.
    ''' </summary>
    ''' <param name="ex">The Create data conflict exception to display to the user.</param>
    ''' <remarks>This is only for calling Forms that have already displayed the message Using The.  This Method is public so that SAVE
    ''' classes that are called Outside the Human Interface (such as the BULK DECLARE Of ABN to Suppliers) can Display the data Conflict messages
    ''' back to the calling form.</remarks>
    Public Shared Function ShowAskDataConflictOverrideMessage(ByVal ex As FENSALIXDataConflictException, ByVal CallingForm As System.Windows.Forms.Form, CallingControl As Control) As Boolean

        Return ShowAskDataConflictOverrideMessage(ex, CallingForm, CallingControl, True)

    End Function
    Public Shared Function ShowAskDataConflictOverrideMessage(ByVal ex As FENSALIXDataConflictException, ByVal CallingForm As System.Windows.Forms.Form, CallingControl As Control, ByVal AllowEmailSupportButton As Boolean) As Boolean

        Return ShowAskDataConflictOverrideMessage(ex, CallingForm, CallingControl, AllowEmailSupportButton, AutoBoolean.Auto)

    End Function
    Public Shared Function ShowAskDataConflictOverrideMessage(ByVal ex As FENSALIXDataConflictException, ByVal CallingForm As System.Windows.Forms.Form, CallingControl As Control, ByVal AllowEmailSupportButton As Boolean, ByVal ShowCopyButton As AutoBoolean) As Boolean

        ' The public path always prompts for an overwrite.
        Return GetInstance.ShowDataConflictMessageCore(ex, CallingForm, CallingControl, True, AllowEmailSupportButton, ShowCopyButton)

    End Function

#End Region


#Region " Remove Messages as required "

    ''' <summary>
    ''' A single shared question box, replaced on each question.
    ''' </summary>
    Protected Shared m_frmQuestionBox As System.Windows.Forms.Form
    ''' <summary>
    ''' This needs to be a shared property as a user could make multiple, modeless Questions 
    ''' on WinMainForms rather than CurrentForms.
    ''' </summary>
    Protected Shared m_frmStatusMessageBox As FENSALIXStatusMessage


#Region " Handle closing Messages Eg close a modeless Messagebox if an action occurs."
    ''' <summary>
    ''' Used to keep track of the open message forms so they can be closed.
    ''' </summary>
    Protected Shared m_OpenMessageForms As New Queue(Of WeakReference)

    ''' <summary>
    ''' Removes any Open messages.  used before adding certain behaviours.
    ''' </summary>
    Public Shared Sub RemoveAnyMessages()

        ' The queue is always emptied, even for forms that were already collected or could not
        ' be closed.
        While m_OpenMessageForms.Count > 0

            Dim CurrentWeakReference As WeakReference = m_OpenMessageForms.Dequeue

            If CurrentWeakReference.IsAlive Then

                ' A form can be collected between the IsAlive check and the read of Target, so
                ' Target is still tested for Nothing. A target that is not a Form is skipped,
                ' but it still leaves the queue.
                Dim CurrentForm As Form = TryCast(CurrentWeakReference.Target, Form)

                If CurrentForm IsNot Nothing Then
                    CurrentForm.Close()
                End If

            End If

        End While

    End Sub
#End Region


#End Region



#Region "Status Notifications "
    ''' <summary>
    ''' This IS used to keep a History of the Status Messages that were displayed 
    ''' so support can see what the user was trying to do -- to help when we are
    ''' NOT quite sure what the user was reallt trying to do.
    ''' </summary>
    Public Shared Property StatusMessageHistory() As List(Of FENSALIXMessageHistoryItem) = New List(Of FENSALIXMessageHistoryItem)

    ''' <summary>
    ''' Returns the last entry added, or Nothing when no notification has been shown yet.
    ''' </summary>
    Public Shared ReadOnly Property MostRecentStatusMesssage() As FENSALIXMessageHistoryItem
        Get
            If StatusMessageHistory.Count = 0 Then
                Return Nothing
            Else
                Return StatusMessageHistory.Item(StatusMessageHistory.Count - 1)
            End If
        End Get
    End Property

    ''' <summary>
    ''' Shows a Notification to the user.
    ''' </summary>
    ''' <param name="StatusMessage">The Body text for the Message being displayed.</param>
    ''' <remarks>This IS used to keep a History of the Status Messages that were displayed 
    ''' so support can see what the user was trying to do -- to help when we are
    ''' NOT quite sure what the user was reallt trying to do.
    ''' </remarks>
    Public Shared Sub ShowStatusNotification(ByVal StatusMessage As String)

        ShowStatusNotification("", StatusMessage)

    End Sub

    Public Shared Sub ShowStatusNotification(ByVal Title As String, ByVal StatusMessage As String)

        FENSALIXTrace.TraceMessage("About to display status notification: {0}", New Object() {StatusMessage})


        GetInstance.ShowStatusNotificationCore(Title, StatusMessage)

    End Sub

#End Region

#Region " Show Field Info "


    ''' <summary>
    ''' Tries to Display the Help Language defined in the Metadata associated with the Control.
    ''' </summary>
    Public Shared Sub ShowFieldInfo(ByVal Control As Control, ByVal FieldName As String, Optional ByVal Value As Object = Nothing, Optional ByVal BoundColumn As FENSALIXDataColumn = Nothing, Optional ByVal ColumnInfo As ICCCAvailableColumn = Nothing, Optional ByVal Lookup As FENSALIXLookup = Nothing, Optional ByVal FieldPermissions As FieldPermissions = Nothing, Optional ByVal ExtraInfo As String = Nothing)

        GetInstance.ShowFieldInfoCore(Control, FieldName, Value, BoundColumn, ColumnInfo, Lookup, FieldPermissions, ExtraInfo)

    End Sub


#End Region

#Region " Required Strategy Stubs that cause  Interfacing to be replaced "

    ''' <summary>
    ''' Displays the message to the screen.
    ''' </summary>
    ''' <param name="Message">The message to display on the screen</param>
    ''' <param name="Title">The Title to display above the Message.  If left blank this will be empty.</param>
    ''' <param name="MessageIconType">The Default Icon to display with the message.</param>
    ''' <param name="MessageType">Determines if the message is fading or must be clicked to be removed.</param>
    ''' <remarks>Use the GetInstance instance to call ShowXXXXXXXXXXCore as it may have Overwritten the 'Standard' way of showing messages.</remarks>
    Protected Overridable Sub ShowMessageCore(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal MessageType As MessageType, ByVal CustomMessageType As FENSALIXMessagePresentation.FENSALIXCustomMessageType, ByVal HelpPath As String, ByVal ShowCopyButton As AutoBoolean)

        ' A Nothing title becomes an empty string.
        If Len(Title) = 0 Then
            Title = ""
        End If

        ' TopMost is read from the form the caller passed, before GetParentForm replaces it. A
        ' message shown with no calling form is therefore always top-most, even when a form is
        ' later found from the control or the main form.
        Dim TopMost As Boolean = (CallingForm Is Nothing OrElse CallingForm.TopMost)

        'Get the best screen location to display the FENSALIXMessage:
        CallingForm = GetParentForm(CallingForm, CallingControl)

        'Clear off any fading messages still open first.  This algorithm removes any time out messages (Eg. Fading messages) before trying anything.
        RemoveAnyMessages()

        'Get The Correct Coordinates To display the FENSALIXMessage:
        Dim Location As Point = GetLocationForMessage(CallingForm, CallingControl)

        Dim Message1 As Form
        ' Dialog messages use the dialog form with a single OK button, and CustomMessageType
        ' is not passed to it. Only the non-dialog form takes the email or help custom type.
        If MessageType = MessageType.DialogMessage Then
            Message1 = New FENSALIXCustomDialogMessage(Message, Title, CallingForm, Location, MessageIconType, HelpPath, ShowCopyButton, New FENSALIXButtonOption("OK"))
        Else
            Message1 = New FENSALIXMessage(Message, Title, Nothing, MessageIconType, CallingForm, Location, CustomMessageType, HelpPath, ShowCopyButton)
        End If
        BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(Message1)

        'Add the message to the Message Collection
        Dim NewWeakReference As New WeakReference(Message1)


        ' The form is queued before it is shown, so the next call to RemoveAnyMessages can
        ' close it. Only a weak reference is held, so the queue does not keep a closed form
        ' alive.
        m_OpenMessageForms.Enqueue(NewWeakReference)


        'Play the sound - ONLY if you want to:
        If Not Message1.IsDisposed Then

            ' Only error and warning icons play the invalid-data sound.
            Select Case MessageIconType
                Case MessageIconType.ErrorMessage, MessageIconType.WarningMessage


                    FENSALIXSoundPlayer.PlayInvalidDataSound()

                Case Else
                    'Nothing, The default Windows Alert is ok.
            End Select


            ' A form that has been disposed by this point is neither shown nor traced.
            If Not Message1.IsDisposed Then

                Message1.TopMost = TopMost

                ' The screen check runs after scaling, so it uses the final size.
                FENSALIXFormLibrary.EnsureWholeFormIsVisibleOnScreen(Message1)


                Try


                    If MessageType = MessageType.DialogMessage Then
                        ' ShowDialog blocks until the form is closed. WinForms does not
                        ' dispose a form shown modally when it closes, so it is disposed here,
                        ' and any error from Dispose is ignored.
                        Message1.ShowDialog(CallingForm)

                        Try
                            Message1.Dispose()
                            Message1 = Nothing

                        Catch ex As Exception
                            'DO absolutely Nothing...
                        End Try
                    Else
                        If MessageType = MessageType.PersistantMessage Then
                            ' Show returns at once, so Refresh paints the persistent message
                            ' before control goes back to the caller.
                            Message1.Show(CallingForm)
                            ' Mono's Show only maps the window, which a window manager leaves inactive: activated, as
                            ' Show does on Windows, the message has the keys (and the modal form it came from lets it close).
                            Message1.Activate()
                            Message1.Refresh()
                        Else
                            ' Only a FENSALIXMessage can fade. Any other form shown here just
                            ' stays open.
                            Message1.Show(CallingForm)
                            Dim MessageForm As FENSALIXMessage = TryCast(Message1, FENSALIXMessage)
                            If MessageForm IsNot Nothing Then
                                MessageForm.StartFadeAway()
                            End If
                        End If
                    End If

                Catch ex As ObjectDisposedException
                    'DO absolutely Nothing...

                Catch ex As Exception
                    ' Throw with no argument rethrows with the original stack trace. Only an
                    ' ObjectDisposedException raised while showing is swallowed.
                    Throw
                End Try


                ' For dialog messages this trace runs only after the user has closed the
                ' dialog.
                FENSALIXTrace.TraceMessage("Displayed Message: {0} Title: {1} Type:{2}", New Object() {Message, Title, MessageIconType})

            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a custom question to the user and returns the button option they clicked on.
    ''' </summary>
    Protected Overridable Function ShowAskCustomQuestionCore(ByVal Message As String, ByVal Title As String, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal MessageIconType As MessageIconType, ByVal HelpPath As String, ByVal ShowCopyButton As AutoBoolean, ByVal Button1Caption As FENSALIXButtonOption, ByVal Button2Caption As FENSALIXButtonOption, Optional ByVal Button3Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button4Caption As FENSALIXButtonOption = Nothing, Optional ByVal Button5Caption As FENSALIXButtonOption = Nothing) As FENSALIXButtonOption

        ' An empty or Nothing title becomes "Question".
        If Len(Title) = 0 Then
            Title = "Question"
        End If

        'Get the best screen location to display the FENSALIXMessage

        CallingForm = GetParentForm(CallingForm, CallingControl)

        ' Only one question box is held, in a shared field. Any existing one is closed and
        ' disposed before the next is created.
        If m_frmQuestionBox IsNot Nothing Then
            'If there is a current question, get rid of it.
            m_frmQuestionBox.Close()
            m_frmQuestionBox.Dispose()
            m_frmQuestionBox = Nothing
        End If

        Dim Location As Point = GetLocationForMessage(CallingForm, CallingControl)

        m_frmQuestionBox = New FENSALIXCustomDialogMessage(Message, Title, CallingForm, Location, MessageIconType, HelpPath, ShowCopyButton, Button1Caption, Button2Caption, Button3Caption, Button4Caption, Button5Caption)
        BrivaBexStandardAppearanceLibrary.EnsureControlSizeAndFontAreScaled(m_frmQuestionBox)

        'Ensure that the FENSALIXMessage Is visible on screen:
        FENSALIXFormLibrary.EnsureWholeFormIsVisibleOnScreen(m_frmQuestionBox)

        'Fix for Defect 141:
        Dim DialogMessage As FENSALIXCustomDialogMessage = TryCast(m_frmQuestionBox, FENSALIXCustomDialogMessage)
        ' The core command button becomes the AcceptButton and receives focus, so pressing
        ' Enter picks it.
        If DialogMessage IsNot Nothing Then
            Dim CoreCommandButton As Janus.Windows.EditControls.UIButton = DialogMessage.GetCoreCommandButton

            If CoreCommandButton IsNot Nothing Then
                DialogMessage.AcceptButton = CoreCommandButton
                DialogMessage.ActiveControl = CoreCommandButton
            End If
        End If

        'Display the FENSALIXMessage:
        m_frmQuestionBox.ShowDialog(CallingForm)


        'Get the result of the FENSALIXMessage
        Dim Response As FENSALIXButtonOption
        ' The result must be read before the form is disposed below.
        Response = DirectCast(m_frmQuestionBox, FENSALIXCustomDialogMessage).QuestionResult

        If m_frmQuestionBox IsNot Nothing Then
            Try
                m_frmQuestionBox.Dispose()
                m_frmQuestionBox = Nothing


            Catch ex As Exception
                'DO absolutely Nothing...
            End Try
        End If

        ' This is the option object the dialog reports. Callers compare it either by caption
        ' or by reference.
        Return Response


    End Function


    ''' <summary>
    ''' Displays the Exception Error message to the user.
    ''' </summary>
    ''' <param name="ex">The exception to display to the user.</param>
    ''' <param name="CallingForm">The Form that the Display Exception stuff will be launched On.
    ''' </param>
    ''' <param name="CallingControl">The control that On the form that best represents where the message should b displayed from.</param>
    ''' <param name="AllowEmailSupportButton">Determines If we want to have the support email button shown from the dialog.  Sone exceptions SHOULD have the 
    ''' Email Support Button displayed, but others are Data issues And therefore there Is no point displaying the Email Support Button.
    ''' </param>
    Protected Overridable Sub ShowExceptionMessageCore(ByVal ex As Exception, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal AllowEmailSupportButton As Boolean)

        CallingForm = GetParentForm(CallingForm, CallingControl)

        'Try and get the top most form (if the CallingForm is Not already the top most form).
        Dim FormIsValidationData As CCCbaseForm = TryCast(CallingForm, CCCbaseForm)
        ' When the parent is a CCCbaseForm with open child forms, the message goes over the
        ' last entry in the array GetAllChildForms returns.
        If FormIsValidationData IsNot Nothing Then
            Dim ListOfOpenChildForms As Form() = FormIsValidationData.GetAllChildForms
            If ListOfOpenChildForms.Count > 0 Then
                CallingForm = ListOfOpenChildForms(ListOfOpenChildForms.Count - 1)
            End If
        End If

        'Make it the MAIN Exception to work out what exception 
        'we have unless we really do want the inner exception of the inner exception!
        ex = FENSALIXApplicationLoggingLibrary.GetMainException(ex)


        ' The TryCast checks run in this order: data conflict, then validation, then business,
        ' then any other exception. An exception that matches an earlier type never reaches a
        ' later branch.
        Dim DataViolationException As FENSALIXDataConflictException = TryCast(ex, FENSALIXDataConflictException)
        If DataViolationException IsNot Nothing Then
            ' PromptForOverwrite is False here, so the conflict is only shown and the Boolean
            ' result is discarded.
            ShowDataConflictMessageCore(DataViolationException, CallingForm, CallingControl, False, AllowEmailSupportButton, AutoBoolean.Auto)
        Else

            'Try to convert to a Validation Exception And link the rules to the control        
            Dim ValidationException As FENSALIXDataValidationException = TryCast(ex, FENSALIXDataValidationException)

            If ValidationException IsNot Nothing Then
                'Confirm the rules if they broke any when we tried To save our data.
                If ValidationException.Rules Is Nothing Then
                    ' A validation exception with no rules still shows its message, as a
                    ' one-entry list.
                    ShowValidationMessage(New FENSALIXBrokenRulesList() From {ValidationException.Message}, CallingForm, CallingControl)
                Else
                    ShowValidationMessage(ValidationException.Rules, CallingForm, CallingControl)
                End If


            Else

                'now try to get a business exception.
                Dim BusinessException As FENSALIXBusinessException = TryCast(ex, FENSALIXBusinessException)
                If BusinessException IsNot Nothing Then


                    Dim Message As New Text.StringBuilder


                    'Display this exception as its a normal business exception
                    Message.Append(BusinessException.Message)

                    ' This is shown modally, so the caller waits until the user closes it.
                    ShowMessage(Message.ToString, "Invalid action", CallingForm, CallingControl, MessageIconType.ErrorMessage, MessageType.DialogMessage)

                Else
                    'Play the sound - ONLY if you want to:
                    FENSALIXSoundPlayer.PlayCriticalErrorSound()

                    'Display the critical application exception
                    FENSALIXFormOpener.OpenFormModal(New FENSALIXExceptionMessage(ex), CallingForm)

                End If

            End If
        End If

    End Sub

    Protected Overridable Function ShowDataConflictMessageCore(ByVal ex As FENSALIXDataConflictException, ByVal CallingForm As System.Windows.Forms.Form, ByVal CallingControl As Control, ByVal PromptForOverwrite As Boolean, ByVal AllowEmailSupportButton As Boolean, ByVal ShowCopyButton As AutoBoolean) As Boolean


        Dim MessageText As New Text.StringBuilder()


        'Get the text of the Audit Trails
        Dim HasDeleteChange As Boolean = False

        Dim CustomMessageType As FENSALIXCustomMessageType = FENSALIXCustomMessageType.None

        If AllowEmailSupportButton Then
            CustomMessageType = FENSALIXCustomMessageType.Email
        End If


        ' If reading the audit records fails, the error text is appended after whatever
        ' entries were already built, so the conflict dialog is still shown.
        Try

            Dim H As FENSALIX_AuditTrailDataTable = ex.GetAuditRecordsToOverwrite()


            For Each R As FENSALIX_AuditTrailRow In H

                Dim ContextText As String = Nothing
                If Len(R.Context) > 0 Then
                    ContextText = " from " & R.Context
                End If


                MessageText.AppendFormat("Changes to {0} '{1}' on {2} by {3}{4}...", R.TableName, R.RowDescription, R.ModifiedOn, R.ModifiedBy, ContextText).AppendLine()

                Dim ChangeInfo As String = R.ChangeInfo
                'Truncate the Change Info so it does not show the ENTIRE meta data for  a column every time something is done to it
                ChangeInfo = FENSALIXStringLibrary.TruncateText(750, R.ChangeInfo, True)
                'Indent the change string so it stands out
                ChangeInfo = FENSALIXStringLibrary.IndentString(ChangeInfo, 2)

                MessageText.AppendLine(ChangeInfo).AppendLine()


                'A delete change
                If R.ChangeType = 3 Then
                    ' One delete entry among the audit rows is enough to switch the whole
                    ' dialog to the cannot-save form below.
                    HasDeleteChange = True
                End If

            Next R


        Catch ex2 As Exception


            MessageText.Append("Unable to correctly display the text for the FENSALIXDataConflictException due to another error:" & ex2.Message)

        End Try


        'Now add the Message from the DataViolationException exception and make any necissary adjustments.
        Dim StringMessageText As String
        ' The total text is capped at 1500 characters after each entry was capped at 750. For
        ' example, three entries of about 700 characters each are cut short here.
        StringMessageText = FENSALIXStringLibrary.TruncateText(1500, MessageText.ToString, True)
        StringMessageText = StringMessageText.TrimEnd()
        StringMessageText = FENSALIXStringLibrary.EnsureStringIsEnclosed(StringMessageText, "", vbNewLine)

        ' The same help path is given to all three conflict dialogs below.
        Const InfoArticleID As String = "4ee4a07c-ddf3-422f-abda-dd55067d8f98"

        ' A delete entry takes priority over PromptForOverwrite. The record cannot be saved,
        ' so the user is only told, and False is always returned.
        If HasDeleteChange Then

            StringMessageText = "Data Conflict: It looks like another user has deleted this record since you started editing it" & vbNewLine & vbNewLine & StringMessageText & vbNewLine & "You will not be able to save your changes. (Please Cancel your edits)"

            ShowMessageCore(StringMessageText, "Data Conflicts", CallingForm, CallingControl, MessageIconType.ErrorMessage, MessageType.DialogMessage, CustomMessageType, InfoArticleID, ShowCopyButton)

            'This User is trying to save an object that the Data conflict has been deleted from... Only option is to Cancel the Update
            Return False

        ElseIf PromptForOverwrite Then
            ' This overwrite prompt is reached only through the public
            ' ShowAskDataConflictOverrideMessage path, which passes PromptForOverwrite as
            ' True.
            StringMessageText = ex.Message & vbNewLine & vbNewLine & StringMessageText & vbNewLine & "Do you want to overwrite the other user's changes?"

            Dim Button1Option As New FENSALIXButtonOption("Overwrite", "Overwrite the other user's changes with the changes you have just made." & vbNewLine & "(Their changes will be lost)", BrivaBexResourcesLibrary.Overwrite)
            Dim Button2Option As New FENSALIXButtonOption("Cancel", "Stay on this form and do nothing." & vbNewLine & "(You could then close the form and re-open it if you want to see the up-to-date record containing the other user's changes)")

            Dim Response As FENSALIXButtonOption = ShowAskCustomQuestionCore(StringMessageText, "Data Conflicts", CallingForm, CallingControl, MessageIconType.QuestionMessage, InfoArticleID, ShowCopyButton, Button1Option, Button2Option)

            ' Reference comparison again: only the Overwrite instance created above returns
            ' True. Every other outcome returns False.
            If Response Is Button1Option Then   'Overwrite
                'They want to overwrite the other Users changes with their changes so hide any obsolete Audit Trail.
                Return True
            Else
                'User wants to leave the screen without doing anything.
                Return False
            End If

        Else

            ' This branch is informational only. ShowExceptionMessageCore passes
            ' PromptForOverwrite as False and ignores the returned value.
            StringMessageText = ex.Message & vbNewLine & vbNewLine & StringMessageText & vbNewLine & "If you want to save your changes, you will need to Cancel and then re-do the edits."

            ShowMessageCore(StringMessageText, "Data Conflicts", CallingForm, CallingControl, MessageIconType.ErrorMessage, MessageType.DialogMessage, CustomMessageType, InfoArticleID, ShowCopyButton)

            'This only has value if they WANT to overwrite the original record with their updates
            Return False

        End If

    End Function


    ''' <summary>
    ''' Determine what form to show the Message Over.  If ControlSource Is specified use This instead.
    ''' </summary>
    ''' <remarks>Don't call the CallingForm "Me" 
    ''' As you will get into a recursive situation and wind up with a memory leak.
    ''' </remarks>
    Protected Overridable Function GetParentForm(ByVal CallingForm As Form, ByVal CallingControl As Control) As Form
        ' Priority is the explicit form, then the control's form, then the main form. FindForm
        ' returns Nothing for a control that is not on a form, and that Nothing is returned
        ' without falling back to the main form.
        If CallingForm IsNot Nothing Then

            Return CallingForm

        ElseIf CallingControl IsNot Nothing Then

            'Try Getting the current Form from the calling Object
            Return CallingControl.FindForm()

        Else

            'Return the Current Main Form.
            Return BrivaBexLibrary.MainForm


        End If

    End Function

    Protected Overridable Function GetLocationForMessage(ByVal CallingForm As Form, ByVal CallingControl As Control) As Point
        'Work out which screen the FENSALIXMessage should be displayed on.
        If CallingForm Is Nothing Then

            ' The division gives a Double and CInt rounds half to even. For a working area of
            ' 1920 by 1081, the point is (960, 540).
            Return New Point(CInt(BrivaBexLibrary.MainScreen.WorkingArea.Width / 2), CInt(BrivaBexLibrary.MainScreen.WorkingArea.Height / 2))

        ElseIf CallingControl Is Nothing OrElse CallingForm Is CallingControl Then
            ' This point comes from the form's size only, not its position. A form 800 by 601
            ' gives (400, 300).
            Return New Point(CInt(CallingForm.Width / 2), CInt(CallingForm.Height / 2))

        Else

            'Get the location of the control on the Form using the screen co-ordinates
            Dim Location As Point = FENSALIXFormLibrary.GetLocationOfControlOnForm(CallingControl)


            'Now make it so that the pop up form appears BELOW and assume the [X] is in the top right hand corner of the object
            'just like the windows form Does when it gives focus to the control we are working with.
            Location.X = Location.X + CInt(CallingControl.Width * 0.8)  'So it is 20% of the width of the Control from the right hand edge of the control.
            Location.Y = Location.Y + CInt(CallingControl.Height * 0.2) 'So it is 20% of the height of the Control from the top of Control.

            ' For example, a control at (100, 200) that is 150 by 25 gives (100 + 120, 200 +
            ' 5) = (220, 205).
            Return Location

        End If

    End Function


    ''' <summary>
    ''' Shows the Default Status Notification on the System Tray.
    ''' </summary>
    ''' <remarks>HARD CODED TO TRY AND USE THE "Main Form" Passed Into the class.
    ''' If You do NOT want to use the MainForm, DON'T Create ANY Forms on the STARTUP.
    ''' Then Don't show notifications on the SystemTray until some application forms have been displayed.
    ''' Max Chars In title: 63			
    ''' Max Chars In body: 256
    ''' See: http://msdn.microsoft.com/en-us/library/system.windows.forms.notifyicon.balloontipicon.aspx#Y552
    ''' </remarks>
    Protected Overridable Sub ShowStatusNotificationCore(ByVal Title As String, ByVal StatusMessage As String)

        ' An empty or Nothing title becomes "Status Message".
        If Len(Title) = 0 Then
            Title = "Status Message"
        End If


        ' The tray balloon appears only when the main form is a CCCbaseMainForm, but the
        ' history entry below is added either way.
        Dim M As CCCbaseMainForm = TryCast(BrivaBexLibrary.MainForm, CCCbaseMainForm)
        If M IsNot Nothing Then
            M.ShowNotifyIcon(Title, StatusMessage)
        End If

        ' Only the body text is recorded, not the title, and the newest entry is last.
        StatusMessageHistory.Add(New FENSALIXMessageHistoryItem() With {.Message = StatusMessage})


    End Sub


    Protected Overridable Sub ShowFieldInfoCore(ByVal Control As Control, ByVal FieldName As String, ByVal Value As Object, ByVal BoundColumn As FENSALIXDataColumn, ByVal ColumnInfo As ICCCAvailableColumn, ByVal Lookup As FENSALIXLookup, ByVal FieldPermissions As FieldPermissions, ByVal ExtraInfo As String)

        ' The dialog appears only when a data-source column, a report column or a lookup was
        ' found. ExtraInfo or a field name on its own shows nothing.
        Dim MadeMessage As Boolean = False

        Dim Message As New System.Text.StringBuilder
        Dim DataSource As FENSALIX_DataSourceRow = Nothing

        Dim ColumnName As String = ""
        Dim ColumnDataType As String = Nothing
        Dim IsPermissionDependent As Boolean = False

        If BoundColumn IsNot Nothing AndAlso FENSALIXPermissionsLibrary.PermissionsRequiredForColumn(BoundColumn) Then
            IsPermissionDependent = True
        End If

        If Len(ExtraInfo) > 0 Then
            Message.AppendLine(ExtraInfo)
        End If

        If BoundColumn IsNot Nothing Then

            DataSource = BoundColumn.Table.DataSourceDefinitionRow
            ColumnName = BoundColumn.ColumnName
            ColumnDataType = FENSALIXDataTypeConverter.GetTypeDescription(BoundColumn.DataType, False)

        End If

        ' The report column and the original ColumnInfo are kept here because ColumnInfo may
        ' be replaced below by the metadata definition.
        Dim AReportingColumn As FENSALIX_Report_ColumnRow = TryCast(ColumnInfo, FENSALIX_Report_ColumnRow)
        Dim OriginalColumnInfo As ICCCAvailableColumn = ColumnInfo

        If ColumnInfo IsNot Nothing Then
            Dim DataSourcez As FENSALIXDataSourceDataSet = Nothing

            ' When a data source is found by ID, ColumnInfo becomes that source's column with
            ' the same name. Otherwise, a report column of database type is resolved through
            ' its table.
            If ColumnInfo.DataSourceID.HasValue Then
                DataSourcez = FENSALIXMetaData.FindDataSource(ColumnInfo.DataSourceID.Value)


            End If
            If DataSourcez IsNot Nothing Then
                ColumnInfo = DataSourcez.FindByColumnName(ColumnInfo.ColumnName)
            ElseIf AReportingColumn IsNot Nothing Then
                If AReportingColumn.ColumnExpressionType = ColumnType.DBColumn Then
                    'get the Info from the metadata.
                    ColumnInfo = AReportingColumn.Table.FindDataSourceColumnDefinition(AReportingColumn)
                End If
            End If

        End If

        ' The heading uses the first available of FieldName, the bound column name, the
        ' ColumnInfo caption, or a generic line.
        If Len(FieldName) > 0 Then
            'Make the text to say a trim of the fieldname
            Dim DisplayName As String = FieldName
            If Len(DisplayName) > 0 Then  'Then see if there Is a : on the end of the name to remove.
                ' Every colon is removed, not only a trailing one. "Amount: (ex GST):" becomes
                ' "Amount (ex GST)".
                DisplayName = DisplayName.Replace(":", "")

            End If

            Message.AppendLine("Info for the field '" & DisplayName & "':")
        ElseIf Len(ColumnName) > 0 Then
            Message.AppendLine("Info for the Data Source Column '" & ColumnName & "':")
        ElseIf ColumnInfo IsNot Nothing Then
            Message.AppendLine("Info for the Data Source Column '" & ColumnInfo.Caption & "':")
        Else
            Message.AppendLine("Info for the Data Source Column:")
        End If
        Message.AppendLine()

        Dim DataSourceColumn As FENSALIX_DataSource_ColumnRow = TryCast(ColumnInfo, FENSALIX_DataSource_ColumnRow)
        If AReportingColumn IsNot Nothing Then

            If AReportingColumn.ColumnExpressionType = ColumnType.DBColumn Then
                'get the Info from the metadata.
                DataSourceColumn = AReportingColumn.Table.FindDataSourceColumnDefinition(AReportingColumn)
            End If

        End If

        If DataSourceColumn IsNot Nothing Then

            MadeMessage = True


            Dim DataSourceColumnCaption As String = ""
            Dim DataSourceName As String = ""
            Dim MaxTextLength As Integer? = DataSourceColumn.MaxTextLength

            ' When the metadata source is found, it replaces any DataSource taken from the
            ' bound column.
            Dim DSCs As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(ColumnInfo.DataSourceID.GetValueOrDefault)
            If DSCs IsNot Nothing Then
                DataSource = DSCs.DataSourceRow
                DataSourceName = "'" & DataSource.Caption & "'"

            End If

            'Special case Bollians and Sets so the message says something a little more understandable.
            Dim ColumnType1 As Type = FENSALIXFieldLibrary.FENSALIXConvertDataTypeFromString(DataSourceColumn.CodeDataType)

            'Get the Field Information:
            If Len(ColumnDataType) = 0 AndAlso Len(DataSourceColumn.CodeDataType) > 0 Then
                ' A type description from the bound column wins. The metadata type is used
                ' only when none was found.
                ColumnDataType = FENSALIXDataTypeConverter.GetTypeDescription(ColumnType1, False)
            End If

            ColumnName = DataSourceColumn.DataSourceColumnName
            DataSourceColumnCaption = "'" & DataSourceColumn.Caption & "'"
            ' The alternative caption is added only when it differs ignoring case, giving for
            ' example "'Amount' or 'Total'".
            If Len(DataSourceColumn.AlternativeCaption) > 0 AndAlso String.Equals(DataSourceColumn.Caption, DataSourceColumn.AlternativeCaption, StringComparison.OrdinalIgnoreCase) = False Then
                DataSourceColumnCaption = DataSourceColumnCaption & " or '" & DataSourceColumn.AlternativeCaption & "'"
            End If

            If DataSource IsNot Nothing Then

                If DataSourceColumn.ColumnType.HasValue Then

                    Select Case DataSourceColumn.ColumnType.Value

                        Case ColumnType.DBColumn
                            If Len(DataSourceName) = 0 Then
                                DataSourceName = DataSourceColumn.DataSource
                            End If

                            ' For example, this adds "DB Column: [Invoice].[Amount]".
                            DataSourceColumnCaption = DataSourceColumnCaption & vbNewLine & "DB Column:                     [" & DataSource.DataSourceName & "].[" & ColumnName & "]"

                        Case ColumnType.LinkedColumn
                            DataSourceColumnCaption = DataSourceColumnCaption & vbNewLine & "DB Column:                     [" & DataSourceColumn.LinkLinkedTable & "].[" & DataSourceColumn.LinkColumnToUseFromLinkedTable & "]"
                            DataSourceColumnCaption = DataSourceColumnCaption & vbNewLine & "Linked from Column:       [" & DataSource.DataSourceName & "].[" & DataSourceColumn.LinkKeyColumnFromThisDataSource & "]"


                        Case ColumnType.SQLOnlyExpressionColumn, ColumnType.ExpressionColumn
                            If Len(DataSourceColumn.ColumnExpressionText) > 0 Then
                                DataSourceColumnCaption = DataSourceColumnCaption & vbNewLine & "DB SQL Expression: " & vbNewLine & "'" & DataSourceColumn.ColumnExpressionText & "'" & vbNewLine
                            End If

                    End Select

                End If

            End If

            ' The check is on DescriptiveText, but the version with HTML tags stripped is what
            ' gets appended.
            If Len(DataSourceColumn.DescriptiveText) > 0 Then
                Message.AppendLine(DataSourceColumn.DescriptiveTextWithoutAnyHTMLTags)
            End If
            Message.AppendLine()


            If Len(DataSourceName) > 0 Then
                Message.AppendLine("Data Source:                  " & DataSourceName)
            End If

            If DataSource IsNot Nothing Then

                If DataSource.IsFixed Then
                    Message.AppendLine("NOTE: Is Fixed System Data Source")
                Else
                    Message.AppendLine("NOTE: Is User Defined Data Source")
                End If

            End If

            'BUG 861: Fixing If DataSourcez was Nothing then the "<anObject> IsNot Nothing And FENSALIXColumnInfo IsNot DatasourceColumn" would Then bomb Out.
            Dim DataSourceColumn1 As FENSALIX_DataSource_ColumnRow = TryCast(OriginalColumnInfo, FENSALIX_DataSource_ColumnRow)
            ' This note appears only when ColumnInfo was replaced above and the original was a
            ' data-source column row, meaning the column comes from a related source.
            If OriginalColumnInfo IsNot Nothing AndAlso OriginalColumnInfo IsNot ColumnInfo AndAlso DataSourceColumn1 IsNot Nothing Then  'The column is from a related Table.


                Dim OriginalDataSources As FENSALIXDataSourceDataSet = TryCast(DataSourceColumn1.Table.DataSet, FENSALIXDataSourceDataSet)

                If DSCs IsNot Nothing AndAlso OriginalDataSources.LinkDataSourceWasMadeWith IsNot Nothing Then
                    Dim ThisDatasource As FENSALIX_DataSource_LinkRow = OriginalDataSources.LinkDataSourceWasMadeWith

                    Dim ParentDS As String = ""
                    Dim Ds As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(ThisDatasource.ParentDataSourceID.GetValueOrDefault)
                    If Ds IsNot Nothing Then
                        ParentDS = Ds.DataSourceRow.DataSourceName
                    End If


                    Dim RelationToUse As String = ""

                    Dim Ds2 As FENSALIXDataSourceDataSet = FENSALIXMetaData.FindDataSource(ThisDatasource.ChildDataSourceID.GetValueOrDefault)
                    If Ds2 IsNot Nothing Then
                        RelationToUse = Ds2.DataSourceRow.DataSourceName
                    End If

                    ' For example, "[Supplier].[SupplierID] = [Invoice].[SupplierID]". A
                    ' source that is not found leaves its brackets empty.
                    Dim Linked As String = "[" & ParentDS & "].[" & ThisDatasource.ParentKeyFields & "] = [" & RelationToUse & "].[" & ThisDatasource.ChildKeyFields & "]"

                    Message.AppendLine("NOTE: This column is from a Data Source that is Related the Main Data Source that is being used... ")
                    Message.AppendLine("Linked:                            " & Linked)

                End If

            End If
            Message.AppendLine("Column Caption:             " & DataSourceColumnCaption)

            If Len(ColumnDataType) > 0 Then
                ' Append, not AppendLine, so the length, date, boolean and range notes that
                ' follow stay on the same line.
                Message.Append("Column Data Type:         " & ColumnDataType)
            End If

            ' These compare the description text itself, so they depend on GetTypeDescription
            ' returning exactly "String" or "Boolean". A max length is shown only when it is
            ' above 0.
            If ColumnDataType = "String" AndAlso MaxTextLength.HasValue AndAlso MaxTextLength.Value > 0 Then
                Message.Append(" (Max text length:" & MaxTextLength.ToString & ")")
            ElseIf ColumnDataType = "Boolean" Then
                'Give some information about boolean values status
                If ColumnInfo.DBIsRequired Then
                    Message.AppendLine.Append("NOTE: This field can either be ticked or unticked but cannot be left blank. ")
                    If ColumnInfo.ColumnType = ColumnType.DBColumn Then
                        Message.Append("To toggle between ticked and unticked you can also press the [Space] key.")
                    End If
                Else
                    Message.AppendLine.Append("NOTE: This field can either be ticked, unticked or blank. ")
                    If ColumnInfo.ColumnType = ColumnType.DBColumn Then
                        Message.Append("To toggle between ticked and unticked you can also press the [Space] key. To make it blank (NULL) press the [Delete] key while the control has focus.")

                    End If
                End If

            End If


            If DataSourceColumn.DateTimeOptions.HasValue Then
                Message.Append(" (Date Time Options:" & FENSALIXStringLibrary.ChangeNameToFriendlyName(DataSourceColumn.DateTimeOptions.Value.ToString) & ")")
            End If

            ' For example, "(Range Min Value: 0, Range Max Value: 100)". The comma appears
            ' only when both values are present.
            If Len(DataSourceColumn.RangeMinValue) > 0 OrElse Len(DataSourceColumn.RangeMaxValue) > 0 Then
                Message.Append(" (")
                If Len(DataSourceColumn.RangeMinValue) > 0 Then
                    Message.Append("Range Min Value: " & DataSourceColumn.RangeMinValue)
                End If

                If Len(DataSourceColumn.RangeMinValue) > 0 AndAlso Len(DataSourceColumn.RangeMaxValue) > 0 Then
                    Message.Append(", ")
                End If

                If Len(DataSourceColumn.RangeMaxValue) > 0 Then
                    Message.Append("Range Max Value: " & DataSourceColumn.RangeMaxValue)
                End If

                Message.Append(")")
            End If

            ' The extra blank lines here are reduced by the Replace calls before display.
            Message.AppendLine()
            Message.AppendLine()

        ElseIf AReportingColumn IsNot Nothing Then


            MadeMessage = True

            If AReportingColumn.ColumnExpressionType = ColumnType.SQLOnlyExpressionColumn Then
                'get the Info from the metadata.
                Message.AppendLine("Report Column SQL Expression " & vbNewLine & AReportingColumn.ColumnExpressionText)

            End If


        End If

        'Check that a permission did not Override the lookup object.
        Dim LookupToUse As FENSALIXLookup = Lookup

        ' A lookup is built from the metadata only when none was passed in and the column has
        ' a LookupType.
        If LookupToUse Is Nothing AndAlso DataSourceColumn IsNot Nothing Then

            'If there is no lookup, just Hard code a name type (forn.ie) a ColourPicker, a FX rate Or An accounting cycle,
            If DataSourceColumn.LookupType.HasValue Then

                LookupToUse = FENSALIXLookupFactory.GetLookupForControl(ColumnName, DataSourceColumn.LookupDataSourceName, DataSourceColumn.LookupDataSourceColumnName, Nothing, DataSourceColumn.DataSource, Nothing, Nothing)

            End If
        End If


        If LookupToUse IsNot Nothing Then

            MadeMessage = True

            Dim LookupDataSource As String = LookupToUse.DataTable.DataSourceName
            ' Enum-based lookups are described as hard coded. An ad hoc table gets no source
            ' line, and any other table gets its caption and name.
            If LookupDataSource.StartsWith("Enum") Then
                Message.AppendLine("The Lookup for this column Is hard coded into the System (With " & LookupDataSource & ")")

            ElseIf LookupDataSource <> "FENSALIXAdHocDataTable" Then
                Dim LookupCaption As String
                LookupCaption = LookupToUse.DataTable.DataSourceDefinitionRow.Caption

                Message.Append("The Lookup for this column Is from the Data Source '" & LookupCaption & "' (Table\View: '" & LookupDataSource & "')")
                Message.AppendLine(" and joining to the column '" & LookupToUse.LookupValueMember & "'")

            End If

            ' The current value is hidden only when the column needs permissions and the field
            ' is DataHidden. It is also shown only when a FieldName was given.
            If Not IsPermissionDependent OrElse FieldPermissions <> FieldPermissions.FieldDataHidden Then
                Dim Display As String = "(Blank)"
                'if there has been a value passed in, then test for it.
                If Not FENSALIXBlankLibrary.IsBlank(Value) Then
                    Display = FENSALIXDataTypeConverter.Convert(Of String)(Value)
                End If
                If Len(FieldName) > 0 Then
                    Message.AppendLine("The Currently selected " & LookupToUse.LookupValueMember & " value for this lookup is: " & Display)
                End If
            End If


            Dim DataViewDataSet As FENSALIXDataViewDataSet = LookupToUse.DataView
            Dim LookupTable As FENSALIXDataTable = LookupToUse.DataTable


            If LookupTable IsNot Nothing Then

                Dim SortedRows As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow) = DataViewDataSet.Filters.SelectOrdered

                ' Only filters that are not user-editable are listed. A missing IsUserEditable
                ' counts as not editable.
                Dim UserFilters As IEnumerable(Of FENSALIX_DataView_FilterExpressionRow) = SortedRows.Where(Function(r As FENSALIX_DataView_FilterExpressionRow) r.IsUserEditable.GetValueOrDefault = False)

                Dim FilterExpressionSQL As String = DataViewDataSet.BuildFilterDescriptionForRows(UserFilters, True, "   ")

                If Len(FilterExpressionSQL) > 0 Then
                    Message.AppendLine("Drop Down List Filter:")
                    Message.AppendLine(FilterExpressionSQL)

                    ' When AllowReloadData is False, the user is told there may be more
                    ' filtering than is listed.
                    If LookupTable.AllowReloadData = False Then
                        Message.AppendLine("NOTE: There might also be more additional filtering done by the system.")
                    End If
                End If

            End If

        ElseIf DataSourceColumn IsNot Nothing Then
            If DataSourceColumn.LookupType = LookupType.Colour Then
                Message.AppendLine("This field is a Colour Picker.")
            End If

        End If

        If IsPermissionDependent Then
            'Information about the field's permission.
            Message.AppendLine("Permissions for the Column are Required")
            ' A permission value other than these three prints no status line.
            Select Case FieldPermissions
                Case FieldPermissions.FieldEditable
                    Message.AppendLine("Permission Status: Editable")

                Case FieldPermissions.FieldReadonly
                    Message.AppendLine("Permission Status: Readonly")

                Case FieldPermissions.FieldDataHidden
                    Message.AppendLine("Permission Status: Data Hidden")
            End Select

        End If


        If MadeMessage Then

            ' The searchable type is tested first, so a control matching both combo types is
            ' described as searchable.
            If TypeOf (Control) Is FENSALIXMultiColumnComboSearchable Then
                Message.AppendLine()
                Message.AppendLine("This control is a Searchable Lookup")

                If CType(Control, FENSALIXMultiColumnComboSearchable).KeepNotInListValueOnLeave Then
                    Message.AppendLine("NOTE: This lookup also allows you to type in text that is not present in the list")
                End If

            ElseIf TypeOf (Control) Is FENSALIXMultiColumnCombo Then
                Message.AppendLine()
                Message.AppendLine("This control is a Simple Lookup")

            ElseIf TypeOf (Control) Is FENSALIXMultiSelectField Then
                Message.AppendLine()
                Message.AppendLine("This control is a Lookup that lets you select multiple rows.")
                Message.AppendLine("NOTE: The rows are selected in the order you click them.")
            End If


            Dim MyMessage As String = Message.ToString

            ' Each Replace pass works left to right without overlap, so one pass turns a run
            ' of four line breaks into three and the second pass turns that into two. A run of
            ' five ends as three, so longer runs can keep more than two line breaks.
            MyMessage = MyMessage.Replace(vbNewLine & vbNewLine & vbNewLine, vbNewLine & vbNewLine)
            MyMessage = MyMessage.Replace(vbNewLine & vbNewLine & vbNewLine, vbNewLine & vbNewLine)

            ' When there is no column data source, the lookup's data source is used so that a
            ' help link can still be built.
            If DataSource Is Nothing AndAlso LookupToUse IsNot Nothing Then
                DataSource = LookupToUse.DataTable.DataSourceDefinitionRow
            End If

            'Make sure we don't put the help path together if there is no help file specified

            If DataSource IsNot Nothing AndAlso DataSource.IncludeInHelp Then
                Dim ID As String = ""
                'Get the Help SubString:
                'Just sends you to the correct chapter and search terms.
                If Len(ColumnName) > 0 Then

                    'If we are adding the additinal columns Eg _SnapshotID then jsut take them out too.
                    If FENSALIXMetaData.ListOfAddedExpressionColumns.Contains(ColumnName) OrElse String.Equals(ColumnName, "_snapshotid", StringComparison.OrdinalIgnoreCase) Then
                        ' Added expression columns and "_snapshotid" share one help page, with
                        ' an anchor chosen from the column name.
                        ID = "872ab82c-9733-4982-9c50-a55feb69e23a.htm"
                        If ColumnName.EndsWith("Notes", StringComparison.OrdinalIgnoreCase) Then
                            ID = ID & "#NoteFields"

                        ElseIf ColumnName.EndsWith("Attachments", StringComparison.OrdinalIgnoreCase) Then
                            ID = ID & "#AttachmentFields"

                        ElseIf String.Equals(ColumnName, "snapshotid", StringComparison.OrdinalIgnoreCase) Then
                            ID = ID & "#SnapshotIDField"

                        ElseIf String.Equals(ColumnName, "_snapshotid", StringComparison.OrdinalIgnoreCase) Then
                            ID = ID & "#SnapshotIDField"

                        End If

                    Else
                        'Otherwise you are on a FENSALIXControl
                        ID = DataSource.DataSourceID.ToString + ".htm"

                        ' For example, a data source ID of 42 and the column Amount give
                        ' "42.htm#Amount".
                        ID = ID & "#" & ColumnName
                    End If
                Else
                    'Otherwise you are on a FENSALIXControl
                    ID = DataSource.DataSourceID.ToString + ".htm"

                End If

                ' Control must not be Nothing here, because its FindForm is called. The help
                ' ID is passed as the help path with the Help message type.
                ShowMessage(MyMessage, "Field Information", Control.FindForm(), Control, MessageIconType.InfoMessage, MessageType.PersistantMessage, FENSALIXCustomMessageType.Help, ID)

            Else
                ' Without a data source marked for help, the message shows no help link.
                ShowMessage(MyMessage, "Field Information", Control.FindForm(), Control, MessageIconType.InfoMessage, MessageType.PersistantMessage, FENSALIXCustomMessageType.None, Nothing)
            End If

        End If

    End Sub
#End Region


End Class
