''' <summary>
''' Class-level attribute, which may be repeated, that lets a spell checker skip members by name.
''' The constructor turns a LimitTo flag set into one switch per member category and stores the
''' pattern lowercased and trimmed. Each ShouldIgnore...FromSpellChecking method checks its category
''' switch and then calls DoesFilterMatchName. That function compares by case-insensitive equality
''' or by wildcard, and says whether to ignore nothing, just the member, or the member and its
''' sub-elements.
''' </summary>
<AttributeUsage(AttributeTargets.Class, AllowMultiple:=True)> _
Public Class CCCSpellCheckerFilteredIgnoreAttribute
  Inherits Attribute

  ''' <summary>
  ''' Bit flags meant to be combined with Or; All (1) overrides every other bit, and 0 selects no
  ''' category at all.
  ''' </summary>
  Public Enum LimitToEnum

    All = 1
    Methods = 2
    Properties = 4
    Events = 8
    Fields = 16
    Constructors = 32

  End Enum

  Public Enum FilterTypeEnum

    DirectMatch
    Wildcard

  End Enum


  ''' <summary>
  ''' Result of a match: IgnoreAll covers the matched member and its sub-elements, IgnoreElementOnly
  ''' the member alone.
  ''' </summary>
  Public Enum IgnoreModeEnum

    IgnoreNone
    IgnoreElementOnly
    IgnoreAll

  End Enum

  Private m_blnAppliesTo_Methods As Boolean
  Private m_blnAppliesTo_Properties As Boolean
  Private m_blnAppliesTo_Constructors As Boolean
  Private m_blnAppliesTo_Events As Boolean
  Private m_blnAppliesTo_Fields As Boolean
  Private m_FilterType As FilterTypeEnum
  Private m_ValueToMatch As String

  Private m_blnIgnoreSubElements As Boolean

  ''' <summary>
  ''' Single-argument form: exact name match across every member category, not ignoring
  ''' sub-elements.
  ''' </summary>
  Public Sub New(ByVal ValueToMatch As String)
    Me.New(LimitToEnum.All, FilterTypeEnum.DirectMatch, ValueToMatch, False)
  End Sub

  Public Sub New( _
                ByVal LimitTo As LimitToEnum, _
                ByVal FilterType As FilterTypeEnum, _
                ByVal ValueToMatch As String, _
                ByVal IgnoreSubElements As Boolean _
                )
    MyBase.New()

    ' Example: Methods Or Fields is 18; 18 And 1 is 0, so only the methods and fields switches
    ' become true.
    If ((LimitTo And LimitToEnum.All) > 0) Then
      Me.m_blnAppliesTo_Methods = True
      Me.m_blnAppliesTo_Properties = True
      Me.m_blnAppliesTo_Constructors = True
      Me.m_blnAppliesTo_Events = True
      Me.m_blnAppliesTo_Fields = True
    Else
      Me.m_blnAppliesTo_Methods = ((LimitTo And LimitToEnum.Methods) > 0)
      Me.m_blnAppliesTo_Properties = ((LimitTo And LimitToEnum.Properties) > 0)
      Me.m_blnAppliesTo_Constructors = ((LimitTo And LimitToEnum.Constructors) > 0)
      Me.m_blnAppliesTo_Events = ((LimitTo And LimitToEnum.Events) > 0)
      Me.m_blnAppliesTo_Fields = ((LimitTo And LimitToEnum.Fields) > 0)
    End If

    Me.m_FilterType = FilterType
    ' Stored lowercased so the wildcard branch can compare it against LCase(Name) without further
    ' case handling.
    Me.m_ValueToMatch = Trim(LCase(ValueToMatch))
    Me.m_blnIgnoreSubElements = IgnoreSubElements

  End Sub

  Public ReadOnly Property AppliesTo_Methods() As Boolean
    Get
      Return Me.m_blnAppliesTo_Methods
    End Get
  End Property

  Public ReadOnly Property AppliesTo_Properties() As Boolean
    Get
      Return Me.m_blnAppliesTo_Properties
    End Get
  End Property

  Public ReadOnly Property AppliesTo_Constructors() As Boolean
    Get
      Return Me.m_blnAppliesTo_Constructors
    End Get
  End Property

  Public ReadOnly Property AppliesTo_Events() As Boolean
    Get
      Return Me.m_blnAppliesTo_Events
    End Get
  End Property

  Public ReadOnly Property AppliesTo_Fields() As Boolean
    Get
      Return Me.m_blnAppliesTo_Fields
    End Get
  End Property

  Public ReadOnly Property FilterType() As FilterTypeEnum
    Get
      Return Me.m_FilterType
    End Get
  End Property

  Public ReadOnly Property ValueToMatch() As String
    Get
      Return Me.m_ValueToMatch
    End Get
  End Property

  Public ReadOnly Property IgnoreSubElements() As Boolean
    Get
      Return Me.m_blnIgnoreSubElements
    End Get
  End Property

  Private Function DoesFilterMatchName(ByVal Name As String) As IgnoreModeEnum

    Dim DoesMatch As Boolean = False

    ' Len(Name) = Nothing compares with 0, so a null or empty name never matches.
    If (Len(Name) = Nothing) Then
      Return IgnoreModeEnum.IgnoreNone
    End If

    ' A pattern that was empty or only spaces never matches, even as a wildcard.
    If (Len(Me.m_ValueToMatch) = 0) Then
      Return IgnoreModeEnum.IgnoreNone
    End If

    ' Any exception from the wildcard or the comparison is treated as no match rather than passed
    ' on.
    Try
      If (Me.m_FilterType = FilterTypeEnum.Wildcard) Then
        DoesMatch = CCCStringLibraryAdditional.IsLike(LCase(Name), Me.m_ValueToMatch)
      Else
        ' Name is not trimmed, so a name with surrounding spaces would not equal the trimmed
        ' pattern.
        DoesMatch = String.Equals(Name, Me.m_ValueToMatch, StringComparison.OrdinalIgnoreCase)
      End If
    Catch ex As Exception
      DoesMatch = False
    End Try

    If (DoesMatch = True) Then
      If (Me.m_blnIgnoreSubElements = True) Then
        Return IgnoreModeEnum.IgnoreAll
      Else
        Return IgnoreModeEnum.IgnoreElementOnly
      End If
    Else
      Return IgnoreModeEnum.IgnoreNone
    End If

  End Function

  ''' <summary>
  ''' Every ShouldIgnore method has this shape: IgnoreNone when its category is switched off or the
  ''' member is Nothing, otherwise the name match result.
  ''' </summary>
  Public Function ShouldIgnoreMethodFromSpellChecking(ByVal Method As Reflection.MethodInfo) As IgnoreModeEnum

    If (Me.m_blnAppliesTo_Methods = False) OrElse (Method Is Nothing = True) Then Return IgnoreModeEnum.IgnoreNone

    Return DoesFilterMatchName(Method.Name)

  End Function

  Public Function ShouldIgnorePropertyFromSpellChecking(ByVal [Property] As Reflection.PropertyInfo) As IgnoreModeEnum

    If (Me.m_blnAppliesTo_Properties = False) OrElse ([Property] Is Nothing = True) Then Return IgnoreModeEnum.IgnoreNone

    Return DoesFilterMatchName([Property].Name)

  End Function

  Public Function ShouldIgnoreConstructorFromSpellChecking(ByVal Constructor As Reflection.ConstructorInfo) As IgnoreModeEnum

    If (Me.m_blnAppliesTo_Constructors = False) OrElse (Constructor Is Nothing = True) Then Return IgnoreModeEnum.IgnoreNone

    Return DoesFilterMatchName(Constructor.Name)

  End Function

  Public Function ShouldIgnoreEventFromSpellChecking(ByVal [Event] As Reflection.EventInfo) As IgnoreModeEnum

    If (Me.m_blnAppliesTo_Events = False) OrElse ([Event] Is Nothing = True) Then Return IgnoreModeEnum.IgnoreNone

    Return DoesFilterMatchName([Event].Name)

  End Function

  Public Function ShouldIgnoreFieldFromSpellChecking(ByVal Field As Reflection.FieldInfo) As IgnoreModeEnum

    If (Me.m_blnAppliesTo_Fields = False) OrElse (Field Is Nothing = True) Then Return IgnoreModeEnum.IgnoreNone

    Return DoesFilterMatchName(Field.Name)

  End Function

End Class
