' Binds the generic CCCbaseDetailsForm to CCC_SystemUserRow and CCCDataSet, so all behavior comes
' from that base.
Imports EvlaVan.TorbeRel.VallaDor

Public Class CCCPermissionUserDetailsInner
    Inherits CCCbaseDetailsForm(Of CCC_SystemUserRow, CCCDataSet)



End Class
