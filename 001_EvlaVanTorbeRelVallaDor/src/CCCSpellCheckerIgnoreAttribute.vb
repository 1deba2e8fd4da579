''' <summary>
''' Marks a class, constructor, method, property or event for the spell checker to skip;
''' IgnoreSubElements, false by default, extends that to the element's contents.
''' </summary>
<AttributeUsage(AttributeTargets.Class Or AttributeTargets.Constructor Or AttributeTargets.Method Or AttributeTargets.Property Or AttributeTargets.Event)> _
Public Class CCCSpellCheckerIgnoreAttribute
  Inherits Attribute

  Private m_blnIgnoreSubElements As Boolean = False

  Public Sub New()
    Me.New(False)
  End Sub

  Public Sub New(ByVal IgnoreSubElements As Boolean)
    MyBase.New()
    Me.m_blnIgnoreSubElements = IgnoreSubElements
  End Sub

  Public ReadOnly Property IgnoreSubElements() As Boolean
    Get
      Return Me.m_blnIgnoreSubElements
    End Get
  End Property

End Class
