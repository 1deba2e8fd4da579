' Builds install tasks from XML by reflection. AddTasksFromAssembly must run first to register
' task types, keyed by lowercase class name. CreateTask then maps an element's name to a
' registered type, sets RootDir and Description, and applies each child element either as a
' property assignment or as a call to a public method taking only strings. The registry and
' RootDir are shared statics, so every created task receives the same RootDir.
Imports EvlaVan.TorbeRel.VallaDor
Imports System.Reflection
Public Class InstallTaskFactory

    Protected Shared m_RootDir As String
    Protected Shared m_AvailableTasks As New Dictionary(Of String, System.Type)

    Public Shared Property AvailableTasks() As Dictionary(Of String, Type)
        Get
            Return m_AvailableTasks
        End Get
        Set(ByVal value As Dictionary(Of String, Type))
            m_AvailableTasks = value
        End Set
    End Property

    Public Shared Sub AddTasksFromAssembly(ByVal asm As System.Reflection.Assembly)
        Dim asmtypes As Type() = asm.GetExportedTypes
        For Each asmtype As Type In asmtypes
            ' Only exported subclasses of baseInstallTask are kept; when two share a lowercase
            ' name, the first one registered wins and later ones are skipped.
            If asmtype.IsSubclassOf(GetType(baseInstallTask)) AndAlso Not m_AvailableTasks.ContainsKey(asmtype.Name.ToLower) Then
                m_AvailableTasks.Add(asmtype.Name.ToLower, asmtype)
            End If
        Next asmtype
    End Sub

    Public Shared Property RootDir() As String
        Get
            Return m_RootDir
        End Get
        Set(ByVal Value As String)
            m_RootDir = Value
        End Set
    End Property


    Public Shared Function CreateTask(ByVal tasknode As System.Xml.XmlNode) As baseInstallTask
        ' Element names match case-insensitively, so <DeleteDirectoryTask> and
        ' <deletedirectorytask> give the same type.
        If Not m_AvailableTasks.ContainsKey(tasknode.Name.ToLower) Then
            Throw New FENSALIXTechnicalException("The task '" & tasknode.Name & "' is not contained within the AvailableTasks. AddTasksFromAssembly needs executing.")
        End If
        Dim newtask As baseInstallTask = CType(FENSALIXObjectFactory.CreateObject(m_AvailableTasks.Item(tasknode.Name.ToLower), Nothing), baseInstallTask)
        newtask.RootDir = RootDir
        ' Every task element needs a name attribute; it becomes the Description used in trace and
        ' error messages.
        If tasknode.Attributes.GetNamedItem("name") Is Nothing Then
            Throw New FENSALIXTechnicalException("Task name/description cannot be nothing on task: " & newtask.GetType.Name)
        Else
            newtask.Description = tasknode.Attributes.GetNamedItem("name").Value
        End If
        Dim taskname As String = String.Format("task '{0}' ({1})", newtask.GetType.Name, newtask.Description)
        For Each childnode As System.Xml.XmlNode In tasknode.ChildNodes
            If childnode.Name.ToLower = "property" Then
                Dim propname As String = childnode.Attributes.GetNamedItem("name").Value
                Dim propvalue As String
                If Not childnode.Attributes.GetNamedItem("value") Is Nothing Then
                    propvalue = childnode.Attributes.GetNamedItem("value").Value
                Else
                    ' Without a value attribute the text content is used, as in <property
                    ' name="HomeDir">C:\App</property>.
                    propvalue = childnode.FirstChild.Value
                End If
                Dim prop As PropertyInfo = newtask.GetType.GetProperty(propname, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.IgnoreCase)
                If prop Is Nothing Then
                    Throw New FENSALIXTechnicalException("Cannot find property '" & propname & "' on " & taskname)
                End If
                Try
                    ' The raw string is converted to the setter's parameter type; for example
                    ' <property name="WebsiteID" value="1"/> sets WebsiteID to the Integer 1.
                    prop.GetSetMethod.Invoke(newtask, New Object() {GetParameterValue(prop.GetSetMethod.GetParameters()(0), propvalue)})
                Catch ex As Exception
                    ' Exceptions thrown inside the setter arrive wrapped in
                    ' TargetInvocationException, so the inner one is reported instead.
                    Throw New FENSALIXTechnicalException("Error invoking property '" & propname & "' on " & taskname, If(TypeOf ex Is TargetInvocationException, ex.InnerException, ex))
                End Try
            ElseIf childnode.NodeType <> System.Xml.XmlNodeType.Comment AndAlso childnode.Attributes.Count > 0 Then
                'find the matching method
                Dim props As New List(Of Type)
                For Each attr As System.Xml.XmlAttribute In childnode.Attributes
                    props.Add(GetType(String))
                Next attr
                ' Candidates are public instance methods, matched case-insensitively, whose
                ' parameter count equals the attribute count and whose parameters are all String.
                ' For example, <Exclude SubFolderOrFile="C:\App\logs"/> calls
                ' DeleteDirectoryTask.Exclude.
                Dim method As MethodInfo = newtask.GetType.GetMethod(childnode.Name, System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.Public Or System.Reflection.BindingFlags.IgnoreCase, Nothing, System.Reflection.CallingConventions.Any, props.ToArray, Nothing)
                If method Is Nothing Then
                    Throw New FENSALIXTechnicalException("Cannot find matching method '" & childnode.Name & "' on " & taskname)
                End If
                Dim parameters As New List(Of String) 'as of the moment we are only supporting strings as method parameters
                ' Arguments follow the method's parameter order, not the attribute order, and
                ' attribute names must equal parameter names ignoring case. A misnamed attribute
                ' leaves the count short and raises the mismatch error below.
                For Each prm As ParameterInfo In method.GetParameters
                    For Each attr As System.Xml.XmlAttribute In childnode.Attributes
                        If attr.Name.ToLower = prm.Name.ToLower Then
                            parameters.Add(attr.Value)
                        End If
                    Next attr
                Next prm
                If parameters.Count <> method.GetParameters.Length Then
                    Throw New FENSALIXTechnicalException("Paramater mismatch on method '" & childnode.Name & "' on " & taskname)
                End If
                Try
                    method.Invoke(newtask, parameters.ToArray)
                Catch ex As Exception
                    Throw New FENSALIXTechnicalException("Error invoking method '" & childnode.Name & "' on " & taskname, ex.InnerException)
                End Try
            End If


        Next childnode
        Return newtask
    End Function

    Protected Shared Function GetParameterValue(ByVal param As ParameterInfo, ByVal strValue As String) As Object
        If param.ParameterType Is GetType(Boolean) Then
            ' CBool accepts "True", "False" and numeric text such as "1"; CBool and CInt throw on
            ' other text, which CreateTask wraps in its property error.
            Return CBool(strValue)
        ElseIf param.ParameterType Is GetType(Integer) Then
            Return CInt(strValue)
        Else
            Return strValue
        End If

    End Function

End Class
