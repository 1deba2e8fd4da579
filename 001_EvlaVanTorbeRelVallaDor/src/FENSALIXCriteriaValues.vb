' Serializable dictionary mapping string keys to criteria values, with no added members.
Imports System.Collections.Generic

<Serializable()>
Public Class FENSALIXCriteriaValues
    Inherits Dictionary(Of String, FENSALIXCriteriaValue)

End Class
