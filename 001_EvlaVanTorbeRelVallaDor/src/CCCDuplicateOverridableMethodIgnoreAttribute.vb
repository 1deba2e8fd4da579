''' <summary>
''' Marker attribute, allowed only on methods, that carries no data.
''' </summary>
<AttributeUsage(AttributeTargets.Method)> _
Public Class CCCDuplicateOverridableMethodIgnoreAttribute
  Inherits Attribute


End Class
