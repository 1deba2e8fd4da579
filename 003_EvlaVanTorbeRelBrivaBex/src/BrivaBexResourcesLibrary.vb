' Supplies the application's toolbar and dialog icons as shared Bitmap instances taken from the
' assembly's resources. Most properties call GetImageSmall or GetImageMedium, which fix a 16x16 or
' 24x24 size and hand off to GetImage. GetImage loads the named resource, recolours it with
' ControlColour when asked, scales it, and caches the result in a dictionary keyed by name and
' size. A smaller group of properties instead reads a typed My.Resources member, scales it without
' a size or recolouring, and keeps it in its own shared field. All reads and writes of both caches
' happen under the single m_Lock, and ClearImages empties the dictionary so that those images are
' rebuilt, for example after ControlColour changes.
Imports EvlaVan.TorbeRel.VallaDor

''' <summary>
''' Every member is Shared, so all state here is process-wide and common to every caller.
''' </summary>
Public Class BrivaBexResourcesLibrary

    ''' <summary>
    ''' Cache for GetImage, keyed by the resource name with the size text appended, e.g.
    ''' "Arrow{Width=16, Height=16}". The key leaves out the colour arguments, so the first request
    ''' for a given name and size decides how that bitmap is coloured for every later caller. Values
    ''' are handed out as they are, so every caller of one key shares a single Bitmap instance.
    ''' </summary>
    Private Shared m_ResourceImages As New Generic.Dictionary(Of String, Bitmap)
    ''' <summary>
    ''' Single lock guarding the dictionary, the lazily filled image fields and the ControlColour
    ''' getter. GetImage reads ControlColour while it already holds this lock; SyncLock is
    ''' re-entrant on the same thread, so that nested entry does not block.
    ''' </summary>
    Private Shared m_Lock As New Object

    ''' <summary>
    ''' Passed as the ControlColourToReplace argument by many of the properties below. It is read on
    ''' each such call, but a bitmap that is already cached keeps whatever value was in force when
    ''' it was first built.
    ''' </summary>
    Public Shared Property DefaultControlColour As Color? = Color.Red

    ''' <summary>
    ''' Backing value of ControlColour. When it holds no value, the getter falls back to
    ''' GridHighlightColour.
    ''' </summary>
    Public Shared m_ControlColour As Color?
    ''' <summary>
    ''' Colour that GetImage applies to images requested with UseStandardImageColour set to True.
    ''' Changing it does not touch images that are already cached; call ClearImages afterwards so
    ''' they are rebuilt with the new colour.
    ''' </summary>
    Public Shared Property ControlColour As Color?

        Get
            SyncLock m_Lock

                If m_ControlColour.HasValue Then

                    Return m_ControlColour.Value

                End If

                ' Fallback used when no explicit colour is set. It is read on every call, so a
                ' change to GridHighlightColour affects images loaded after that change.
                Return BrivaBexStandardAppearanceLibrary.GridHighlightColour

            End SyncLock
        End Get
        Set(value As Color?)

            m_ControlColour = value

        End Set
    End Property

    ''' <summary>
    ''' Empties the name-and-size cache so that the next GetImage call for any key reloads,
    ''' recolours and rescales from resources. The bitmaps held in the individual shared fields,
    ''' such as those for AllocateAll, Up and SelectAll, are not reset. Bitmaps that callers already
    ''' hold are not affected.
    ''' </summary>
    Public Shared Sub ClearImages()

        SyncLock m_Lock

            m_ResourceImages.Clear()
            ' Runs inside the same lock as the dictionary clear, so no GetImage call can run
            ' between the two clears.
            FENSALIXImageStore.ImageListClear()

        End SyncLock

    End Sub

    ''' <summary>
    ''' 16x16 request with no colour to replace. The two-argument Small and Medium overloads both
    ''' pass Nothing for ControlColourToReplace.
    ''' </summary>
    Public Shared Function GetImageSmall(OriginalImageName As String, UseStandardImageColour As Boolean) As Bitmap

        Return GetImage(OriginalImageName, UseStandardImageColour, New Size(16, 16), Nothing)

    End Function

    ''' <summary>
    ''' Same 16x16 request, but ControlColourToReplace is forwarded to the recolouring step.
    ''' </summary>
    Public Shared Function GetImageSmall(OriginalImageName As String, UseStandardImageColour As Boolean, ControlColourToReplace As Color?) As Bitmap

        Return GetImage(OriginalImageName, UseStandardImageColour, New Size(16, 16), ControlColourToReplace)

    End Function

    ''' <summary>
    ''' 24x24 counterpart of GetImageSmall; the overload below forwards a colour to replace.
    ''' </summary>
    Public Shared Function GetImageMedium(OriginalImageName As String, UseStandardImageColour As Boolean) As Bitmap

        Return GetImage(OriginalImageName, UseStandardImageColour, New Size(24, 24), Nothing)

    End Function

    Public Shared Function GetImageMedium(OriginalImageName As String, UseStandardImageColour As Boolean, ControlColourToReplace As Color?) As Bitmap

        Return GetImage(OriginalImageName, UseStandardImageColour, New Size(24, 24), ControlColourToReplace)

    End Function

    ''' <summary>
    ''' Returns the resource named OriginalImageName, recoloured and scaled, from the cache when it
    ''' is there, and otherwise loads it and stores it. The whole lookup-load-store sequence runs
    ''' inside m_Lock, so two threads asking for the same key load it only once. A missing or
    ''' non-bitmap resource returns Nothing and is not cached, so each later call tries the resource
    ''' again. Example: GetImageSmall("Arrow", True) looks up "Arrow{Width=16, Height=16}"; on a
    ''' miss it loads "Arrow", recolours it with ControlColour, scales it to 16x16 and stores it
    ''' under that key.
    ''' </summary>
    Public Shared Function GetImage(OriginalImageName As String, UseStandardImageColour As Boolean, ImageSize As Size?, ControlColourToReplace As Color?) As Bitmap

        SyncLock m_Lock

            Dim ResourceImage As Bitmap = Nothing

            Dim ImageIndex As String
            ' With a size, the key gains the size text, so one resource can be cached at several
            ' sizes. For example, "AttachmentLarge" is held once at 16x16 for AttachmentSmall and
            ' once at 24x24 for Attachment. Without a size, the key is the bare name.
            If ImageSize.HasValue Then
                ImageIndex = OriginalImageName & ImageSize.ToString()
            Else
                ImageIndex = OriginalImageName
            End If

            ' On a miss, TryGetValue leaves ResourceImage as Nothing. This lookup is
            ' case-sensitive even though the resource lookup below is not, so "Lists" and "lists"
            ' would be cached as separate entries.
            m_ResourceImages.TryGetValue(ImageIndex, ResourceImage)

            If ResourceImage Is Nothing Then

                Dim m_ResourceManager As Resources.ResourceManager = My.Resources.ResourceManager
                ' Setting IgnoreCase lets names such as "categories", "collapseup" and "back"
                ' match their resources whatever the letter case of the stored name.
                m_ResourceManager.IgnoreCase = True

                Dim m_Object As Object = Nothing
                Try
                    ' The lookup uses My.Resources.Culture, the culture the generated resource
                    ' class uses. GetObject returns Nothing for a name it does not find, and that
                    ' case is then handled like any other missing image.
                    m_Object = m_ResourceManager.GetObject(OriginalImageName, My.Resources.Culture)
                Catch ex As Exception
                    ' A failing lookup is logged together with the cache key and otherwise
                    ' swallowed. m_Object stays Nothing, so this call returns Nothing.
                    FENSALIXApplicationLoggingLibrary.WriteException(ex, "ImageIndex=" & ImageIndex, Nothing)
                End Try
                ' TryCast turns any resource that is not a Bitmap, such as an Icon or a string,
                ' into Nothing instead of throwing.
                ResourceImage = TryCast(m_Object, Bitmap)
                If ResourceImage IsNot Nothing Then
                    ' Recolouring happens only when the caller asks for the standard colour and
                    ' ControlColour has a value; otherwise the resource keeps its own colours.
                    ' ControlColourToReplace is passed through unchanged, and it is Nothing when
                    ' the call comes from one of the shorter overloads.
                    If UseStandardImageColour Then
                        If ControlColour.HasValue Then
                            ' The result of ChangeImageColour replaces the loaded resource, and
                            ' that result is what gets scaled and cached.
                            ResourceImage = FENSALIXImageLibrary.ChangeImageColour(ResourceImage, ControlColour.Value, True, ControlColourToReplace)
                        End If
                    End If
                    ' Scaling runs after recolouring, so the cached bitmap is both recoloured and
                    ' scaled. A Nothing ImageSize is passed on to GetScaledImage as it is.
                    ResourceImage = BrivaBexStandardAppearanceLibrary.GetScaledImage(ResourceImage, ImageSize)
                    ' Indexer assignment adds or overwrites, so a duplicate key cannot throw here.
                    m_ResourceImages(ImageIndex) = ResourceImage
                End If
            End If

            ' Returned while still inside the lock. The caller gets the cached instance itself, or
            ' Nothing when loading failed.
            Return ResourceImage
        End SyncLock

    End Function

    ''' <summary>
    ''' Built lazily from the typed resource member and kept in m_AllocateAll, outside the
    ''' dictionary. It is scaled by the one-argument GetScaledImage, never recoloured, and
    ''' ClearImages does not reset it. The null check and the assignment sit inside m_Lock, so
    ''' concurrent first reads create it only once.
    ''' </summary>
    Public Shared ReadOnly Property AllocateAll As Bitmap
        Get
            SyncLock m_Lock
                If m_AllocateAll Is Nothing Then
                    m_AllocateAll = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.AllocateAll)
                End If
                Return m_AllocateAll
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Stays Nothing until AllocateAll is first read; after that it holds the same instance for the
    ''' rest of the process.
    ''' </summary>
    Private Shared m_AllocateAll As Bitmap

    ''' <summary>
    ''' Returns the very same bitmap as NextRecord.
    ''' </summary>
    Public Shared ReadOnly Property Allocate As Bitmap
        Get
            Return NextRecord
        End Get
    End Property

    ''' <summary>
    ''' Built and held the same way as AllocateAll, but in its own field, so the two never share an
    ''' instance.
    ''' </summary>
    Public Shared ReadOnly Property AllocateAllVertical As Bitmap
        Get
            SyncLock m_Lock
                If m_AllocateAllVertical Is Nothing Then
                    m_AllocateAllVertical = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.AllocateAllVertical)
                End If
                Return m_AllocateAllVertical
            End SyncLock

        End Get
    End Property

    Private Shared m_AllocateAllVertical As Bitmap

    ''' <summary>
    ''' Returns Info, the 24x24 recoloured image.
    ''' </summary>
    Public Shared ReadOnly Property AuditRecordsExplorer As Bitmap
        Get
            Return Info
        End Get
    End Property
    ''' <summary>
    ''' The lower-case name "back" still resolves because GetImage sets IgnoreCase on the resource
    ''' manager.
    ''' </summary>
    Public Shared ReadOnly Property BackSmall As Bitmap
        Get
            Return GetImageSmall("back", True)
        End Get
    End Property

    ''' <summary>
    ''' Critical, CriticalSmall, ExcelIcon, Exclamation and ExclamationSmall pass False, so they
    ''' keep their own colours whatever ControlColour holds.
    ''' </summary>
    Public Shared ReadOnly Property Critical As Bitmap
        Get
            Return GetImageMedium("Critical", False)
        End Get
    End Property

    Public Shared ReadOnly Property CriticalSmall As Bitmap
        Get
            Return GetImageSmall("CriticalSmall", False)
        End Get
    End Property

    ''' <summary>
    ''' Shares the key "CheckSpellingSmall{Width=16, Height=16}" with ValidateSmall, so both
    ''' properties return one Bitmap instance.
    ''' </summary>
    Public Shared ReadOnly Property CheckSpelling As Bitmap
        Get
            Return GetImageSmall("CheckSpellingSmall", True)
        End Get
    End Property

    Public Shared ReadOnly Property Builder As Bitmap
        Get
            Return GetImageSmall("Builder", True)
        End Get
    End Property


    Public Shared ReadOnly Property BulkUpdate As Bitmap
        Get
            ' The third argument, DefaultControlColour, only matters when ControlColour has a
            ' value, because GetImage uses it only in the recolouring call.
            Return GetImageSmall("BulkUpdate", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property BulkUpdateAction As Bitmap
        Get
            Return GetImageSmall("BulkUpdateAction", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property BulkUpdatesAction As Bitmap
        Get
            Return GetImageSmall("BulkUpdatesAction", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Categories As Bitmap
        Get
            Return GetImageSmall("categories", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property ChangePassword As Bitmap
        Get
            ' Loads the "Login" resource, not one named after the property.
            Return GetImageSmall("Login", True)
        End Get
    End Property

    Public Shared ReadOnly Property Collapse As Bitmap
        Get
            Return GetImageSmall("Collapse", True)
        End Get
    End Property

    ''' <summary>
    ''' Same lazy pattern as AllocateAll, using m_CollapseAll, so it is also untouched by
    ''' ClearImages and ControlColour.
    ''' </summary>
    Public Shared ReadOnly Property CollapseAll As Bitmap
        Get
            SyncLock m_Lock
                If m_CollapseAll Is Nothing Then
                    m_CollapseAll = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.CollapseAll)
                End If
                Return m_CollapseAll
            End SyncLock
        End Get
    End Property

    Private Shared m_CollapseAll As Bitmap

    Public Shared ReadOnly Property CollapseUp As Bitmap
        Get
            Return GetImageSmall("collapseup", True)
        End Get
    End Property

    Private Shared m_CategoriseSmall As Bitmap
    ''' <summary>
    ''' Built from the CategoryIcon resource, not one named after the property.
    ''' </summary>
    Public Shared ReadOnly Property CategoriseSmall As Bitmap
        Get
            SyncLock m_Lock
                If m_CategoriseSmall Is Nothing Then
                    m_CategoriseSmall = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.CategoryIcon)
                End If
                Return m_CategoriseSmall
            End SyncLock
        End Get
    End Property

    ''' <summary>
    ''' Commands and CommandsSmall load the same "Arrow" resource; the size in the key keeps the
    ''' 24x24 and 16x16 copies apart.
    ''' </summary>
    Public Shared ReadOnly Property Commands As Bitmap
        Get
            Return GetImageMedium("Arrow", True)
        End Get
    End Property

    Public Shared ReadOnly Property CommandsSmall As Bitmap
        Get
            Return GetImageSmall("Arrow", True)
        End Get
    End Property

    Public Shared ReadOnly Property CloseAllButThis As Bitmap
        Get
            Return GetImageSmall("CloseAllButThis", True)
        End Get
    End Property

    Public Shared ReadOnly Property CloseAllTabs As Bitmap
        Get
            Return GetImageSmall("CloseAllTabs", True)
        End Get
    End Property


    Public Shared ReadOnly Property CloseTab As Bitmap
        Get
            Return GetImageSmall("CloseTab", True)
        End Get
    End Property
    Public Shared ReadOnly Property ClearAll As Bitmap
        Get
            Return GetImageSmall("ClearAll", True)
        End Get
    End Property

    Public Shared ReadOnly Property Clear As Bitmap
        Get
            Return GetImageSmall("Clear", True)
        End Get
    End Property

    Public Shared ReadOnly Property Copy As Bitmap
        Get
            Return GetImageSmall("Copy", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property DataExplorer As Bitmap
        Get
            Return GetImageSmall("DataExplorer", True)
        End Get
    End Property

    Public Shared ReadOnly Property DataSourceManager As Bitmap
        Get
            Return GetImageSmall("DataSourceManager", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Delete As Bitmap
        Get
            ' The resource name "DeleteSmall" is only the lookup key; the 16x16 size still comes
            ' from GetImageSmall.
            Return GetImageSmall("DeleteSmall", True, DefaultControlColour)
        End Get
    End Property

    Private Shared m_Details As Bitmap
    ''' <summary>
    ''' Lazily built from the typed "details" resource member and kept for the rest of the process.
    ''' </summary>
    Public Shared ReadOnly Property Details As Bitmap
        Get
            SyncLock m_Lock
                If m_Details Is Nothing Then
                    m_Details = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.details)
                End If
                Return m_Details
            End SyncLock
        End Get
    End Property

    Private Shared m_Down As Bitmap
    Public Shared ReadOnly Property Down As Bitmap
        Get
            SyncLock m_Lock
                If m_Down Is Nothing Then
                    m_Down = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.Down)
                End If
                Return m_Down
            End SyncLock
        End Get
    End Property

    Public Shared ReadOnly Property ErrorIcon As Bitmap
        Get
            ' Loads the resource "_Error". ErrorIconSmall uses a separate "ErrorSmall" resource
            ' rather than a 16x16 copy of this one.
            Return GetImageMedium("_Error", True)
        End Get
    End Property

    Public Shared ReadOnly Property ErrorIconSmall As Bitmap
        Get
            Return GetImageSmall("ErrorSmall", True)
        End Get
    End Property

    Public Shared ReadOnly Property ExcelIcon As Bitmap
        Get
            Return GetImageSmall("ExcelIcon", False)
        End Get
    End Property

    Public Shared ReadOnly Property Exclamation As Bitmap
        Get
            Return GetImageMedium("Exclamation", False)
        End Get
    End Property

    Public Shared ReadOnly Property ExclamationSmall As Bitmap
        Get
            Return GetImageSmall("ExclamationSmall", False)
        End Get
    End Property

    Public Shared ReadOnly Property Expand As Bitmap
        Get
            Return GetImageSmall("Expand", True)
        End Get
    End Property

    ''' <summary>
    ''' Held in m_ExpandAll with the same lazy, lock-guarded pattern as AllocateAll.
    ''' </summary>
    Public Shared ReadOnly Property ExpandAll As Bitmap
        Get
            SyncLock m_Lock
                If m_ExpandAll Is Nothing Then
                    m_ExpandAll = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.ExpandAll)
                End If
                Return m_ExpandAll
            End SyncLock
        End Get
    End Property

    Private Shared m_ExpandAll As Bitmap

    Public Shared ReadOnly Property Export As Bitmap
        Get
            Return GetImageSmall("Export", True)
        End Get
    End Property

    Public Shared ReadOnly Property Eye As Bitmap
        Get
            Return GetImageSmall("Eye", True)
        End Get
    End Property

    Public Shared ReadOnly Property Folder As Bitmap
        Get
            Return GetImageSmall("Folder", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property FilterBySelection As Bitmap
        Get
            Return GetImageSmall("FilterBySelection", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property FilterExcludeSelection As Bitmap
        Get
            Return GetImageSmall("FilterExcludeSelection", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property FilterRemove As Bitmap
        Get
            Return GetImageSmall("FilterRemove", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Find As Bitmap
        Get
            Return GetImageSmall("Find", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property FolderExplore As Bitmap
        Get
            Return GetImageSmall("folder_explore", True, DefaultControlColour)
        End Get
    End Property

    ''' <summary>
    ''' format_indent and format_outdent pass False, so they keep their original colours.
    ''' </summary>
    Public Shared ReadOnly Property format_indent As Bitmap
        Get
            Return GetImageSmall("format_indent", False)
        End Get
    End Property

    Public Shared ReadOnly Property format_outdent As Bitmap
        Get
            Return GetImageSmall("format_outdent", False)
        End Get
    End Property

    Public Shared ReadOnly Property HorizontalTabGroupIcon As Bitmap
        Get
            Return GetImageSmall("HorizontalTabGroupIcon", True)
        End Get
    End Property

    Public Shared ReadOnly Property Import As Bitmap
        Get
            Return GetImageSmall("Import", True)
        End Get
    End Property

    Public Shared ReadOnly Property ImportBuilder As Bitmap
        Get
            Return GetImageSmall("ImportBuilder", True)
        End Get
    End Property

    Public Shared ReadOnly Property ImportWizard As Bitmap
        Get
            Return GetImageSmall("ImportWizard", True)
        End Get
    End Property

    Public Shared ReadOnly Property ImportWizardAdHoc As Bitmap
        Get
            Return GetImageSmall("ImportWizardAdHoc", True)
        End Get
    End Property

    ''' <summary>
    ''' Also returned by AuditRecordsExplorer, so both properties share one cached 24x24 bitmap.
    ''' </summary>
    Public Shared ReadOnly Property Info As Bitmap
        Get
            Return GetImageMedium("Info", True)
        End Get
    End Property
    Public Shared ReadOnly Property InfoSmall As Bitmap
        Get
            Return GetImageSmall("InfoSmall", True)
        End Get
    End Property
    Public Shared ReadOnly Property MessageHistory As Bitmap
        Get
            Return GetImageSmall("MessageHistory", True, DefaultControlColour)
        End Get
    End Property

    Private Shared m_MessageDocument As Bitmap
    ''' <summary>
    ''' Lazily built from the typed MessageDocument resource. MessageEmail and MessageSMS below
    ''' follow the same pattern with their own fields.
    ''' </summary>
    Public Shared ReadOnly Property MessageDocument As Bitmap
        Get
            SyncLock m_Lock
                If m_MessageDocument Is Nothing Then
                    m_MessageDocument = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.MessageDocument)
                End If
                Return m_MessageDocument
            End SyncLock
        End Get
    End Property

    Private Shared m_MessageEmail As Bitmap
    Public Shared ReadOnly Property MessageEmail As Bitmap
        Get
            SyncLock m_Lock
                If m_MessageEmail Is Nothing Then
                    m_MessageEmail = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.MessageEmail)
                End If
                Return m_MessageEmail
            End SyncLock
        End Get
    End Property

    Public Shared ReadOnly Property MessageExplorer As Bitmap
        Get
            Return GetImageSmall("MessageExplorer", True)
        End Get
    End Property

    Private Shared m_MessageSMS As Bitmap
    Public Shared ReadOnly Property MessageSMS As Bitmap
        Get
            SyncLock m_Lock
                If m_MessageSMS Is Nothing Then
                    m_MessageSMS = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.MessageSMS)
                End If
                Return m_MessageSMS
            End SyncLock
        End Get
    End Property

    Public Shared ReadOnly Property Navigate As Bitmap
        Get
            Return GetImageSmall("Navigate", True)
        End Get
    End Property

    ''' <summary>
    ''' Backs both this property and Allocate. Because the field is filled only once, both return
    ''' the identical instance.
    ''' </summary>
    Public Shared ReadOnly Property NextRecord As Bitmap
        Get
            SyncLock m_Lock
                If m_NextRecord Is Nothing Then
                    m_NextRecord = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.NextRecord)
                End If
                Return m_NextRecord
            End SyncLock
        End Get
    End Property

    Private Shared m_NextRecord As Bitmap

    ''' <summary>
    ''' NewDocument and NewLinkedFile both forward to NewRecord, so all three share one cached
    ''' bitmap.
    ''' </summary>
    Public Shared ReadOnly Property NewDocument As Bitmap
        Get
            Return NewRecord
        End Get
    End Property

    Public Shared ReadOnly Property NewRecord As Bitmap
        Get
            Return GetImageSmall("NewRecord", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property NewLinkedFile As Bitmap
        Get
            Return NewRecord
        End Get
    End Property

    Public Shared ReadOnly Property NotificationBuilder As Bitmap
        Get
            Return GetImageSmall("NotificationBuilder", True)
        End Get
    End Property

    Public Shared ReadOnly Property Notifications As Bitmap
        Get
            ' Loads the singular "Notification" resource.
            Return GetImageSmall("Notification", True)
        End Get
    End Property

    Public Shared ReadOnly Property Overwrite As Bitmap
        Get
            Return GetImageSmall("Overwrite", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Play As Bitmap
        Get
            Return GetImageSmall("Play", True)
        End Get
    End Property

    Public Shared ReadOnly Property Permissions As Bitmap
        Get
            Return GetImageSmall("Permissions", True)
        End Get
    End Property

    ''' <summary>
    ''' Also returned by Unallocate, so both properties share the instance held in m_PreviousRecord.
    ''' </summary>
    Public Shared ReadOnly Property PreviousRecord As Bitmap
        Get
            SyncLock m_Lock
                If m_PreviousRecord Is Nothing Then
                    m_PreviousRecord = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.PreviousRecord)
                End If
                Return m_PreviousRecord
            End SyncLock
        End Get
    End Property

    Private Shared m_PreviousRecord As Bitmap

    Public Shared ReadOnly Property Pen As Bitmap
        Get
            Return GetImageSmall("Pen", True)
        End Get
    End Property

    Public Shared ReadOnly Property PenBuilder As Bitmap
        Get
            Return GetImageSmall("PenBuilder", True)
        End Get
    End Property


    Public Shared ReadOnly Property Envelope As Bitmap
        Get
            Return GetImageSmall("Envelope", True)
        End Get
    End Property


    Public Shared ReadOnly Property Toolbar_SendEnvelope As Bitmap
        Get
            Return GetImageSmall("Toolbar_SendEnvelope", True)
        End Get
    End Property


    Public Shared ReadOnly Property Print As Bitmap
        Get
            Return GetImageSmall("Print", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property PrintPreview As Bitmap
        Get
            Return GetImageSmall("PrintPreview", True, DefaultControlColour)
        End Get
    End Property

    ''' <summary>
    ''' Loads the "PushArrow" resource.
    ''' </summary>
    Public Shared ReadOnly Property PushOutDashboard As Bitmap
        Get
            Return GetImageSmall("PushArrow", True)
        End Get
    End Property

    Public Shared ReadOnly Property PermissionsLinkedFilter As Bitmap
        Get
            ' Loads the "GroupLink" resource.
            Return GetImageSmall("GroupLink", True)
        End Get
    End Property
    Public Shared ReadOnly Property Edit As Bitmap
        Get
            Return GetImageSmall("Edit", True)
        End Get
    End Property
    ''' <summary>
    ''' Question and QuestionSmall forward to HelpLarge and HelpSmall, so they share those cached
    ''' bitmaps.
    ''' </summary>
    Public Shared ReadOnly Property Question As Bitmap
        Get
            Return HelpLarge
        End Get
    End Property

    Public Shared ReadOnly Property QuestionSmall As Bitmap
        Get
            Return HelpSmall
        End Get
    End Property

    Public Shared ReadOnly Property Refresh As Bitmap
        Get
            Return GetImageSmall("Refresh", True)
        End Get
    End Property

    Public Shared ReadOnly Property ReportBuilder As Bitmap
        Get
            Return GetImageSmall("ReportBuilder", True, DefaultControlColour)
        End Get
    End Property

    ''' <summary>
    ''' The only property here that calls GetImage with its own size. It requests 10x10, is cached
    ''' under "RequiredField{Width=10, Height=10}", and passes no colour to replace.
    ''' </summary>
    Public Shared ReadOnly Property RequiredField As Bitmap
        Get
            Return GetImage("RequiredField", True, New Size(10, 10), Nothing)
        End Get
    End Property


    Public Shared ReadOnly Property Save As Bitmap
        Get
            Return GetImageSmall("Save", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property SaveAll As Bitmap
        Get
            Return GetImageSmall("SaveAll", True, DefaultControlColour)
        End Get
    End Property
    Public Shared ReadOnly Property ScriptBuilder As Bitmap
        Get
            Return GetImageSmall("ScriptBuilder", True, DefaultControlColour)
        End Get
    End Property
    Public Shared ReadOnly Property Search As Bitmap
        Get
            ' Loads the "SearchHS" resource at 16x16.
            Return GetImageSmall("SearchHS", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Signature As Bitmap
        Get
            Return GetImageSmall("signature", True)
        End Get
    End Property

    Public Shared ReadOnly Property SortAsc As Bitmap
        Get
            Return GetImageSmall("SortAsc", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property SortDesc As Bitmap
        Get
            Return GetImageSmall("SortDesc", True, DefaultControlColour)
        End Get
    End Property

    'fnb-591 to prevent design time error as .NET would try to convert My.Resources.System to type system
    Public Shared ReadOnly Property System As Bitmap
        Get
            ' Looked up by name through GetImageMedium, so it is loaded at 24x24 and recoloured.
            Return GetImageMedium("System", True)
        End Get
    End Property

    'fnb-592
    Public Shared ReadOnly Property SystemValues As Bitmap
        Get
            Return GetImageSmall("SystemValues", True)
        End Get
    End Property

    Public Shared ReadOnly Property SystemSettings As Bitmap
        Get
            Return GetImageSmall("SystemSettings", True)
        End Get
    End Property


    Public Shared ReadOnly Property TaskBuilder As Bitmap
        Get
            Return GetImageSmall("TaskBuilder", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property ThumbsUpSmall As Bitmap
        Get
            Return GetImageSmall("ThumbsUpSmall", True)
        End Get
    End Property

    ''' <summary>
    ''' Returns PreviousRecord's bitmap.
    ''' </summary>
    Public Shared ReadOnly Property Unallocate As Bitmap
        Get
            Return PreviousRecord
        End Get
    End Property


    Private Shared m_UnallocateAll As Bitmap
    ''' <summary>
    ''' Lazily built from the typed UnallocateAll resource under m_Lock; UnallocateAllVertical below
    ''' is built the same way with its own field.
    ''' </summary>
    Public Shared ReadOnly Property UnallocateAll As Bitmap
        Get
            SyncLock m_Lock
                If m_UnallocateAll Is Nothing Then
                    m_UnallocateAll = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.UnallocateAll)
                End If
                Return m_UnallocateAll
            End SyncLock
        End Get
    End Property

    Private Shared m_UnallocateAllVertical As Bitmap
    Public Shared ReadOnly Property UnallocateAllVertical As Bitmap
        Get
            SyncLock m_Lock
                If m_UnallocateAllVertical Is Nothing Then
                    m_UnallocateAllVertical = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.UnallocateAllVertical)
                End If
                Return m_UnallocateAllVertical
            End SyncLock
        End Get
    End Property

    Public Shared ReadOnly Property Undo As Bitmap
        Get
            Return GetImageSmall("Undo", True, DefaultControlColour)
        End Get
    End Property

    Private Shared m_Up As Bitmap
    ''' <summary>
    ''' Same lazy pattern as Down, held in m_Up and never recoloured.
    ''' </summary>
    Public Shared ReadOnly Property Up As Bitmap
        Get
            SyncLock m_Lock
                If m_Up Is Nothing Then
                    m_Up = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.Up)
                End If
                Return m_Up
            End SyncLock
        End Get
    End Property

    Public Shared ReadOnly Property UserPreferences As Bitmap
        Get
            Return GetImageSmall("UserPreferences", True)
        End Get
    End Property

    Public Shared ReadOnly Property UserChange As Bitmap
        Get
            Return GetImageSmall("UserChange", True)
        End Get
    End Property

    Public Shared ReadOnly Property TeamsExplorer As Bitmap
        Get
            Return GetImageSmall("TeamsExplorer", True)
        End Get
    End Property

    Public Shared ReadOnly Property Teams As Bitmap
        Get
            Return GetImageSmall("Teams", True)
        End Get
    End Property

    Public Shared ReadOnly Property Toolbar_SendTeams As Bitmap
        Get
            Return GetImageSmall("Toolbar_SendTeams", True)
        End Get
    End Property

    Public Shared ReadOnly Property VerticalTabGroupIcon As Bitmap
        Get
            Return GetImageSmall("VerticalTabGroupIcon", True)
        End Get
    End Property

    Public Shared ReadOnly Property ViewSettings As Bitmap
        Get
            Return GetImageSmall("ViewSettings", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property ViewSettingsFilteredPurple As Bitmap
        Get
            Return GetImageSmall("ViewSettingsFilteredPurple", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Web As Bitmap
        Get
            Return GetImageSmall("Web", True)
        End Get
    End Property

    Public Shared ReadOnly Property Grid As Bitmap
        Get
            Return GetImageSmall("Grid", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property OpenFile As Bitmap
        Get
            ' Returns Folder, so both properties share its cached 16x16 bitmap.
            Return Folder
        End Get
    End Property

    Private Shared m_SelectAll As Bitmap
    ''' <summary>
    ''' Lazily built from the typed SelectAll resource, kept outside the dictionary and not reset by
    ''' ClearImages.
    ''' </summary>
    Public Shared ReadOnly Property SelectAll As Bitmap
        Get
            SyncLock m_Lock
                If m_SelectAll Is Nothing Then
                    m_SelectAll = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.SelectAll)
                End If
                Return m_SelectAll
            End SyncLock
        End Get
    End Property

    'fnb-640
    Public Shared ReadOnly Property Validate As Bitmap
        Get
            ' Loads "CheckSpelling" at 24x24, which is a different resource from the
            ' "CheckSpellingSmall" that ValidateSmall uses.
            Return GetImageMedium("CheckSpelling", True)
        End Get
    End Property

    Public Shared ReadOnly Property ValidateSmall As Bitmap
        Get
            Return GetImageSmall("CheckSpellingSmall", True)
        End Get
    End Property


    Public Shared ReadOnly Property ReportSmall As Bitmap
        Get
            Return GetImageSmall("ReportSmall", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property ReportLarge As Bitmap
        Get
            ' Medium images that pass a colour to replace go through the three-argument
            ' GetImageMedium.
            Return GetImageMedium("ReportLarge", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property MessageSmall As Bitmap
        Get
            Return GetImageSmall("MessageSmall", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property MessageLarge As Bitmap
        Get
            Return GetImageMedium("MessageLarge", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property AddToList As Bitmap
        Get
            Return GetImageSmall("AddToList", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Notes As Bitmap
        Get
            Return GetImageMedium("Notes", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property RemoveFromList As Bitmap
        Get
            Return GetImageSmall("RemoveFromList", True, DefaultControlColour)
        End Get
    End Property

    ''' <summary>
    ''' ListSmall and ListLarge both load "Lists"; the size text in the key gives each its own cache
    ''' entry.
    ''' </summary>
    Public Shared ReadOnly Property ListSmall As Bitmap
        Get
            Return GetImageSmall("Lists", True)
        End Get
    End Property

    Public Shared ReadOnly Property ListLarge As Bitmap
        Get
            Return GetImageMedium("Lists", True)
        End Get
    End Property

    Public Shared ReadOnly Property HelpLarge As Bitmap
        Get
            Return GetImageMedium("Help", True)
        End Get
    End Property
    Public Shared ReadOnly Property HelpSmall As Bitmap
        Get
            Return GetImageSmall("HelpSmall", True)
        End Get
    End Property

    Public Shared ReadOnly Property RecentRecordSmall As Bitmap
        Get
            Return GetImageSmall("RecentRecordSmall", True, DefaultControlColour)
        End Get
    End Property
    Public Shared ReadOnly Property RecentRecord As Bitmap
        Get
            Return GetImageMedium("RecentRecord", True, DefaultControlColour)
        End Get
    End Property


    Public Shared ReadOnly Property AttachmentSmall As Bitmap
        Get
            ' Uses the "AttachmentLarge" resource scaled to 16x16. Attachment below scales the
            ' same resource to 24x24, under a separate key.
            Return GetImageSmall("AttachmentLarge", True, DefaultControlColour)
        End Get
    End Property
    Public Shared ReadOnly Property Attachment As Bitmap
        Get
            Return GetImageMedium("AttachmentLarge", True, DefaultControlColour)
        End Get
    End Property

    Private Shared m_LaunchURL As Bitmap
    ''' <summary>
    ''' Backed by m_LaunchURL, whose name differs from the property's. It is built lazily from the
    ''' typed Toolbar_LaunchURL resource and not recoloured.
    ''' </summary>
    Public Shared ReadOnly Property Toolbar_LaunchURL As Bitmap
        Get
            SyncLock m_Lock
                If m_LaunchURL Is Nothing Then
                    m_LaunchURL = BrivaBexStandardAppearanceLibrary.GetScaledImage(My.Resources.Toolbar_LaunchURL)
                End If
                Return m_LaunchURL
            End SyncLock
        End Get
    End Property

    Public Shared ReadOnly Property Toolbar_PreviewDocument As Bitmap
        Get
            ' This property and the Toolbar_ preview, print, save and send properties after it all
            ' request 16x16 with DefaultControlColour as the colour to replace.
            ' Toolbar_SendEnvelope and Toolbar_SendTeams, earlier in the class, pass no colour.
            Return GetImageSmall("Toolbar_PreviewDocument", True, DefaultControlColour)
        End Get
    End Property


    Public Shared ReadOnly Property Toolbar_PreviewExport As Bitmap
        Get
            Return GetImageSmall("Toolbar_PreviewExport", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Toolbar_PreviewGrid As Bitmap
        Get
            Return GetImageSmall("Toolbar_PreviewGrid", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Toolbar_PreviewPaper As Bitmap
        Get
            Return GetImageSmall("Toolbar_PreviewPaper", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Toolbar_PrintDocument As Bitmap
        Get
            Return GetImageSmall("Toolbar_PrintDocument", True, DefaultControlColour)
        End Get
    End Property


    Public Shared ReadOnly Property Toolbar_PrintExport As Bitmap
        Get
            Return GetImageSmall("Toolbar_PrintExport", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Toolbar_PrintPaper As Bitmap
        Get
            Return GetImageSmall("Toolbar_PrintPaper", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Toolbar_SaveExport As Bitmap
        Get
            Return GetImageSmall("Toolbar_SaveExport", True, DefaultControlColour)
        End Get
    End Property

    Public Shared ReadOnly Property Toolbar_SendDocument As Bitmap
        Get
            Return GetImageSmall("Toolbar_SendDocument", True, DefaultControlColour)
        End Get
    End Property


    Public Shared ReadOnly Property Toolbar_SendEmail As Bitmap
        Get
            Return GetImageSmall("Toolbar_SendEmail", True, DefaultControlColour)
        End Get
    End Property


    Public Shared ReadOnly Property Toolbar_SendSMS As Bitmap
        Get
            ' Like every GetImageSmall caller, this returns Nothing when the resource is missing,
            ' because GetImage catches lookup failures and returns Nothing.
            Return GetImageSmall("Toolbar_SendSMS", True, DefaultControlColour)
        End Get
    End Property

End Class
