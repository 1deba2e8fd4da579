Imports System.Xml

''' <summary>
''' DatabaseName is serialized as an element of the stored step XML, so renaming it breaks step
''' settings that are already saved.
''' </summary>
Public Class FENSALIXDatabaseActionData
    Inherits CCCbaseActionData
#Region " Properties : Settings "


    Private _DatabaseName As String


    Public Property DatabaseName As String
        Get
            Return _DatabaseName
        End Get
        Set(ByVal value As String)
            _DatabaseName = value
        End Set
    End Property

#End Region
#Region " Function: Validate "


    ''' <summary>Validate Row</summary>
    Public Overrides Function Validate(Row As FENSALIX_Task_ConfiguredTask_StepRow) As FENSALIXBrokenRulesList


        Dim rules As New FENSALIXBrokenRulesList

        'Check Basics

        FENSALIXValidationLibrary.ValidateNotBlank(DatabaseName, "Database Name", EnforcementLevel.StrictEnforcement, rules)




        Return rules
    End Function
#End Region
End Class

''' <summary>
''' Typed, static-only wrapper over FENSALIXActionDataLibrary. Any failure is rethrown as
''' FENSALIXTechnicalException, with the original exception as the inner exception.
''' </summary>
Public Class FENSALIXActionDataLibrary(Of T As CCCbaseActionData)

#Region " Private Constructor"

    Private Sub New()
    End Sub

#End Region
#Region " Functions : Serialization/ DeSerialization "

    Public Shared Function GetActionFromXML(ByVal XMLdata As String) As T
        Dim result As T = Nothing
        Try
            result = CType(FENSALIXActionDataLibrary.GetActionFromXML(XMLdata, GetType(T)), T)
        Catch ex As Exception
            Throw New FENSALIXTechnicalException("Error occurred loading data from the serialized Action XML Data.", ex)
        End Try
        Return result
    End Function

    Public Shared Function GetXMLFromAction(ByVal Action As T) As String
        Dim result As String = Nothing
        Try
            result = FENSALIXActionDataLibrary.GetXMLFromAction(Action, GetType(T))
        Catch ex As Exception
            Throw New FENSALIXTechnicalException("Error occurred serializing data held in the Action Data.", ex)
        End Try
        Return result
    End Function


#End Region
#Region " Functions : Serialization Factory "


    Private Shared Function GetSerializer() As Xml.Serialization.XmlSerializer
        Return FENSALIXActionDataLibrary.GetSerializer(GetType(T))
    End Function

#End Region

End Class

Public Class FENSALIXActionDataLibrary

    Public Sub New()
    End Sub
#Region " Functions : Serialization/ DeSerialization "


    ''' <summary>
    ''' The serializer is chosen by reading the XML itself, so the import options subtype named in
    ''' the data is known before deserializing.
    ''' </summary>
    Public Shared Function GetActionFromXML(ByVal XMLdata As String, ByVal ActionDataType As Type) As CCCbaseActionData
        Dim ser As Xml.Serialization.XmlSerializer = GetSerializer(XMLdata, ActionDataType)
        Dim strm As New System.IO.StringReader(XMLdata)
        Return DirectCast(ser.Deserialize(DirectCast(strm, IO.TextReader)), CCCbaseActionData)
    End Function

    ''' <summary>
    ''' The serializer is chosen from the runtime type of ImportOptionData, so that subtype's fields
    ''' are written with an xsi:type attribute.
    ''' </summary>
    Public Shared Function GetXMLFromAction(ByVal Action As CCCbaseActionData, ByVal ActionDataType As Type) As String
        ' NOTE : V16: Specialised routine that allows a special import to serialize extra information.
        Dim strm As New IO.StringWriter
        Dim ser As Xml.Serialization.XmlSerializer = GetSerializer(Action, ActionDataType)
        ser.Serialize(strm, Action)
        strm.Flush()
        strm.Close()
        Return strm.ToString()
    End Function

#End Region
#Region " Functions : Serialization Factory "

    ''' <summary>
    ''' Only an import action whose ImportOptionData is set gets the extra type. Every other action
    ''' uses the plain serializer.
    ''' </summary>
    Friend Shared Function GetSerializer(ByVal Action As CCCbaseActionData, ByVal ActionDataType As Type) As Xml.Serialization.XmlSerializer
        ' NOTE : V16: Specialised routine that allows a special import to serialize extra information.
        Dim serializer As Xml.Serialization.XmlSerializer = Nothing

        ' Where the relationship to the configured task is an import action...
        If TypeOf (Action) Is FENSALIXImportActionData AndAlso DirectCast(Action, FENSALIXImportActionData).ImportOptionData IsNot Nothing Then
            ' ...and the import action has import options defined, then attempt to specialise the serialization.
            Dim importOptionType As Type = DirectCast(Action, FENSALIXImportActionData).ImportOptionData.GetType()
            serializer = GetSerializer(ActionDataType, New Type() {importOptionType})

        Else
            ' ...otherwise return the default serializer.
            serializer = GetSerializer(ActionDataType)

        End If

        Return serializer
    End Function

    ''' <summary>
    ''' For import actions, the options subtype is read from the xsi:type attribute of the first
    ''' ImportOptionData element. If the name is missing or cannot be found, only the base import
    ''' type is registered, and deserializing XML that names another subtype then throws.
    ''' </summary>
    Friend Shared Function GetSerializer(ByVal XMLdata As String, ByVal ActionDataType As Type) As Xml.Serialization.XmlSerializer
        ' NOTE : V16: Specialised routine that allows a special import to serialize extra information.
        Dim serializer As Xml.Serialization.XmlSerializer = Nothing

        ' The type must match exactly, so a subclass of FENSALIXImportActionData takes the plain
        ' serializer.
        If ActionDataType.IsEquivalentTo(GetType(FENSALIXImportActionData)) Then
            ' Locate the import options subtype of the early serialized import action.
            Dim strTypeName As String = ""
            Dim otherXmlDocument As New XmlDocument()
            otherXmlDocument.XmlResolver = Nothing
            otherXmlDocument.LoadXml(XMLdata)
            ' The element is looked up without a namespace. An ImportOptionData element in a
            ' namespace is not found, and the base type is used instead.
            Dim otherXmlImportOptionDataNode As XmlNode = otherXmlDocument.SelectSingleNode(".//ImportOptionData")
            If otherXmlImportOptionDataNode IsNot Nothing Then
                For Each otherXmlAttribute As XmlAttribute In otherXmlImportOptionDataNode.Attributes
                    ' The name is compared case-insensitively, but the prefix must literally be
                    ' "xsi".
                    If otherXmlAttribute.Name.ToLower() = "xsi:type" Then
                        strTypeName = otherXmlAttribute.Value
                        Exit For

                    End If
                Next
            End If

            ' Where there is import options, then map a specialised serializer
            ' to the extra import options type in the serialization of the action.
            If FENSALIXBlankLibrary.IsBlank(strTypeName) = False Then
                Dim otherImportOptionDataType As Type = FENSALIXObjectFactory.FindType(strTypeName, GetType(CCCbaseImportData), AssemblyType.Unspecified)

                If otherImportOptionDataType IsNot Nothing Then
                    serializer = GetSerializer(ActionDataType, New Type() {otherImportOptionDataType})
                Else
                    ' Alternatively, ensure that the unknown subtype is not accidently accepted in orer to maintain validation integrity.
                    serializer = GetSerializer(ActionDataType, New Type() {GetType(CCCbaseImportData)})
                End If

            Else
                ' Alternatively, ensure that the unknown subtype is not accidently accepted in orer to maintain validation integrity.
                serializer = GetSerializer(ActionDataType, New Type() {GetType(CCCbaseImportData)})

            End If

        Else
            serializer = GetSerializer(ActionDataType)

        End If

        Return serializer
    End Function

    Private Shared ReadOnly _typeSerializers As New Dictionary(Of Type, Xml.Serialization.XmlSerializer)
    Private Shared ReadOnly _extraTypeSerializers As New Dictionary(Of String, Xml.Serialization.XmlSerializer)

    ''' <summary>
    ''' FromTypes returns one serializer per type given. With a single type, index 0 is the
    ''' serializer for ActionDataType.
    ''' </summary>
    Friend Shared Function GetSerializer(ByVal ActionDataType As Type) As Xml.Serialization.XmlSerializer
        Dim serializer As Xml.Serialization.XmlSerializer = Nothing
        SyncLock _typeSerializers
            If _typeSerializers.TryGetValue(ActionDataType, serializer) Then
                Return serializer
            End If
            Dim serializers As Xml.Serialization.XmlSerializer() = Xml.Serialization.XmlSerializer.FromTypes(New Type() {ActionDataType})
            If (serializers IsNot Nothing AndAlso Enumerable.Count(serializers) > 0) Then
                serializer = serializers(0)
            Else
                serializer = Nothing
            End If
            _typeSerializers(ActionDataType) = serializer
        End SyncLock
        Return serializer
    End Function

    ''' <summary>
    ''' The framework does not cache serializers built with extra types, so they are cached here
    ''' by the type and its extra types.
    ''' </summary>
    Friend Shared Function GetSerializer(ByVal ActionDataType As Type, ByVal extraTypes As Type()) As Xml.Serialization.XmlSerializer
        Dim key As String = ActionDataType.AssemblyQualifiedName
        If extraTypes IsNot Nothing Then
            key &= "|" & String.Join("|", extraTypes.Select(Function(t) If(t IsNot Nothing, t.AssemblyQualifiedName, "")))
        End If
        Dim serializer As Xml.Serialization.XmlSerializer = Nothing
        SyncLock _extraTypeSerializers
            If Not _extraTypeSerializers.TryGetValue(key, serializer) Then
                serializer = New Xml.Serialization.XmlSerializer(ActionDataType, extraTypes)
                _extraTypeSerializers(key) = serializer
            End If
        End SyncLock
        Return serializer
    End Function

#End Region
#Region " Functions : Object Factory "

    ''' <summary>
    ''' Unknown action types return Nothing, and callers must handle that. ActionID does not affect
    ''' the result.
    ''' </summary>
    Public Shared Function GetActionDataType(ByVal ActionType As TaskActionType, ByVal ActionID As Guid) As Type
        Select Case ActionType
            Case TaskActionType.Report
                Return GetType(FENSALIXReportActionData)
            Case TaskActionType.Message
                Return GetType(FENSALIXMessageActionData)
            Case TaskActionType.Import
                Return GetType(FENSALIXImportActionData)
            Case TaskActionType.Script
                Return GetType(FENSALIXScriptActionData)
            Case Else
                Return Nothing
        End Select
    End Function

#End Region

End Class

''' <summary>
''' The base check returns an empty list. Overrides start from MyBase.Validate and append to it.
''' </summary>
Public Class CCCbaseActionData

#Region " Function: Validate "

    ''' <summary>Validate Row</summary>
    Public Overridable Function Validate(ByVal Row As FENSALIX_Task_ConfiguredTask_StepRow) As FENSALIXBrokenRulesList

        Dim rules As New FENSALIXBrokenRulesList

        Return rules
    End Function
#End Region
End Class

''' <summary>
''' These public fields are serialized by XmlSerializer under their own names, so renaming one
''' breaks saved step XML.
''' </summary>
Public Class FENSALIXImportActionData
    Inherits CCCbaseActionData
#Region " Vars: Settings "
    Public OLEDBSource As String
    Public OLEDBSourceIsQuery As Boolean?
    Public ImportFilePath As String
    Public ImportOptionData As CCCbaseImportData
    Public OLEDBConnection As CCCOLEDBBaseConnectionType

#End Region
#Region " Function: Validate "

    ''' <summary>Validate Row</summary>
    Public Overrides Function Validate(ByVal Row As FENSALIX_Task_ConfiguredTask_StepRow) As FENSALIXBrokenRulesList

        Dim rules As FENSALIXBrokenRulesList = MyBase.Validate(Row)

        'Validate the Task Action data.
        If Me.ImportOptionData IsNot Nothing Then
            rules.AppendRules(Me.ImportOptionData.Validate(Row))
        End If

        ' SQL Server connections skip the path check. For other connections, DataSource is checked
        ' first, and ImportFilePath only when DataSource is blank. All path problems are Warnings.
        If Me.OLEDBConnection IsNot Nothing Then
            'Check the file system if required by the data creation OLEDB Method.
            If Me.OLEDBConnection.ConnectionTypeKey <> ImportSourceType.SQLServer.ToString Then
                If FENSALIXBlankLibrary.IsBlank(Me.OLEDBConnection.DataSource) = False Then
                    'Validate file systems.
                    FENSALIXValidationLibrary.ValidatePathForWorkerService(Me.OLEDBConnection.DataSource, rules, EnforcementLevel.WarningEnforcement)
                Else
                    If FENSALIXBlankLibrary.IsBlank(Me.ImportFilePath) = False Then
                        'Legacy - OLEDB Connector is text file.
                        FENSALIXValidationLibrary.ValidatePathForWorkerService(Me.ImportFilePath, rules, EnforcementLevel.WarningEnforcement)
                    End If
                End If
            End If
        Else
            If FENSALIXBlankLibrary.IsBlank(Me.ImportFilePath) = False Then
                'Validate text file import location.
                FENSALIXValidationLibrary.ValidatePathForWorkerService(Me.ImportFilePath, rules, EnforcementLevel.WarningEnforcement)
            End If
        End If

        Return rules
    End Function
#End Region
End Class

Public Class FENSALIXMessageActionData
    Inherits CCCbaseActionData
    ''' <summary>
    ''' Criteria starts as an empty list, so a new instance validates without a null check.
    ''' </summary>
    Public Sub New()
        Me.Criteria = New List(Of FENSALIXCriteriaValue)
    End Sub
#Region " Properties: Settings "
    Private _Criteria As List(Of FENSALIXCriteriaValue)
    Public Property Criteria As List(Of FENSALIXCriteriaValue)
        Get
            Return _Criteria
        End Get
        Set(value As List(Of FENSALIXCriteriaValue))
            _Criteria = value
        End Set
    End Property
#End Region

#Region " Properties: Validate "
    ''' <summary>
    ''' Criteria problems and the definition's own broken rules go into the returned list, with the
    ''' definition's rules downgraded to Warning. Missing or wrong-kind definitions are written to
    ''' Row.BrokenRules instead.
    ''' </summary>
    Public Overrides Function Validate(ByVal Row As FENSALIX_Task_ConfiguredTask_StepRow) As FENSALIXBrokenRulesList

        Dim rules As FENSALIXBrokenRulesList = MyBase.Validate(Row)

        'Validate the report action against this configured task step.
        rules.AppendRules(FENSALIXCriteriaValue.ValidateCriteria(Me.Criteria))

        'Validate the report definition.
        Dim rptDataSet As FENSALIXReportDataSet = FENSALIXMetaData.FindReport(Row.ActionID.GetValueOrDefault)
        If rptDataSet Is Nothing Then
            'Catastrophic - Report metadata is missing.
            Row.BrokenRules.Add("Message Definition cannot be located")
        Else
            'Check if the report is not a report anymore, someone converted it into a definition.
            Dim report As FENSALIX_ReportRow = rptDataSet.Report(0)
            If report.IsMessage.GetValueOrDefault = False Then
                Row.BrokenRules.Add("The Message Definition isn't a report (It may have been converted into a Report)")
            ElseIf report.IsEmail.GetValueOrDefault = False AndAlso report.IsSMS.GetValueOrDefault = False Then
                Row.BrokenRules.Add("Only Email or SMS messages can be used in a task")
            End If

            'Invoke validate of the report definition.
            Dim rptBrokenRules As FENSALIXBrokenRulesList = rptDataSet.Validate
            For Each brokenRule As FENSALIXBrokenRule In rptBrokenRules
                'Validate the underlying report definition and update the rules if they are broken, but don't re-validate criteria.
                rules.Add("Message validation: " & brokenRule.Description, EnforcementLevel.WarningEnforcement)
            Next

        End If

        Return rules
    End Function
#End Region
End Class
