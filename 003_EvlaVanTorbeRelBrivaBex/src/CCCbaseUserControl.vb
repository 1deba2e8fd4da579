Imports System.ComponentModel
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Root CCC user control
''' </summary>
<ToolboxItem(True)>
<DesignTimeVisible(True)>
Partial Public Class CCCbaseUserControl
    Inherits UserControl

    ''' <summary>
    ''' When we create new objects at runtime, we want to add them to this list so that we can use the <see cref="DisposeItemsToDispose"/>
    ''' method to make sure that we dispose the objects that we created in the case where we throw a handled exception.
    ''' </summary>
    <Browsable(False)>
    <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
    Public Property ItemsToDispose As New List(Of IDisposable)

    ''' <summary>
    ''' Each Dispose failure is swallowed so one bad item cannot stop the rest from being disposed.
    ''' </summary>
    Public Sub DisposeItemsToDispose()
        For Each disposable As IDisposable In ItemsToDispose

            Try
                disposable.Dispose()
            Catch ex As Exception
                'do nothing to ensure that we can dispose more
            End Try
        Next
        ' Clearing makes a later call, such as the one made from Dispose, a no-op instead of
        ' disposing the same objects twice.
        ItemsToDispose.Clear()
    End Sub

    Public ReadOnly Property IsDesignTime As Boolean
        Get
            Dim CCCbaseFormSelf = TryCast(Me.FindForm(), CCCbaseForm)
            If CCCbaseFormSelf IsNot Nothing Then
                Return CCCbaseFormSelf.IsDesignTime
            Else
                Return CCCEnvironmentLibrary.IsDesignTime()
            End If
        End Get
    End Property

End Class
