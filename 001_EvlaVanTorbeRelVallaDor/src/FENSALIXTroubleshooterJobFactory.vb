Public Class FENSALIXTroubleshooterJobFactory

#Region " Constructor "

    Public Sub New()
        'nufink
    End Sub

#End Region

#Region " Helper Methods "

    ''' <summary>
    ''' True only for a concrete class with FENSALIXBaseTroubleshootingJob somewhere above it.
    ''' The base itself is abstract and fails the first test.
    ''' </summary>
    Private Shared Function TypeIsAJob(ByVal Typ As Type) As Boolean
        If Typ IsNot Nothing Then
            If Typ.IsAbstract = False AndAlso Typ.IsClass = True Then
                'Loop through the parents to see if the user derived this from FENSALIXBaseTroubleshootingJob
                Dim TypeToCheck As Type = Typ.BaseType
                While TypeToCheck IsNot Nothing
                    If TypeToCheck Is GetType(FENSALIXBaseTroubleshootingJob) Then
                        Return True
                    End If
                    TypeToCheck = TypeToCheck.BaseType
                End While
            End If
        End If
        Return False
    End Function

    Private Shared Function CreateJobFromType(ByVal Typ As Type) As FENSALIXBaseTroubleshootingJob
        Try
            If Typ IsNot Nothing Then
                ' True allows non-public constructors. Any failure, or a result that is not a
                ' job, yields Nothing.
                Return TryCast(Activator.CreateInstance(Typ, True), FENSALIXBaseTroubleshootingJob)
            End If
            Return Nothing
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

#Region " Get Troubleshooting Jobs "

    ''' <summary>
    ''' Looks for jobs only in this assembly and creates each one just to read its name and
    ''' description. Types of the assembly that cannot be loaded (an assembly it references lacks
    ''' what they name) are passed over; any other exception, such as one from a JobName, gives an
    ''' empty array rather than a partial list.
    ''' </summary>
    Public Shared Function GetAllTroubleshooterJobs() As FENSALIXTroubleshooterJobInfo()
        Try
            'First get the Corvid assembly
            Dim corvidAssembly As System.Reflection.Assembly = GetType(FENSALIXTroubleshooterJobFactory).Assembly
            If corvidAssembly IsNot Nothing Then

                'Now go through each type to see if it is a FENSALIXBaseTroubleshootingJob
                Dim assemblyDefinedTypes As New List(Of FENSALIXTroubleshooterJobInfo)()
                Dim corvidTypes As Type()
                Try
                    corvidTypes = corvidAssembly.GetTypes()
                Catch ex As System.Reflection.ReflectionTypeLoadException
                    ' The types that did load, Nothing in place of each that did not.
                    corvidTypes = ex.Types
                End Try
                For Each corvidType As Type In corvidTypes
                    If TypeIsAJob(corvidType) = True Then
                        Dim Job As FENSALIXBaseTroubleshootingJob = CreateJobFromType(corvidType)
                        ' Types that cannot be constructed are skipped without a message.
                        If Job IsNot Nothing Then
                            assemblyDefinedTypes.Add(New FENSALIXTroubleshooterJobInfo() With {.JobType = corvidType, .Name = Job.JobName, .Description = Job.JobDescription})
                        End If
                    End If
                Next
                Return assemblyDefinedTypes.ToArray()

            End If

            'Fall through
            Return New FENSALIXTroubleshooterJobInfo() {}

        Catch ex As Exception
            Return New FENSALIXTroubleshooterJobInfo() {}
        End Try
    End Function

#End Region

#Region " Create Specific Job "

    ''' <summary>
    ''' Returns Nothing for a type that is not a concrete job or cannot be created, so callers
    ''' must check.
    ''' </summary>
    Public Shared Function CreateSpecificTroubleshooter(ByVal Typ As Type) As FENSALIXBaseTroubleshootingJob
        Try
            If TypeIsAJob(Typ) = True Then
                Return CreateJobFromType(Typ)
            End If
            'Fall through
            Return Nothing

        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#End Region

End Class
