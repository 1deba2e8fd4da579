' Declares an empty public class with no members, fields or behavior.
Imports EvlaVan.TorbeRel.VallaDor

Public Class FENSALIXDataSourceManagerColumnDetailsInner

End Class
