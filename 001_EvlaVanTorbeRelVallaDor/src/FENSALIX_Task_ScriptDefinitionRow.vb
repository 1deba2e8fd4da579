Option Strict On
Option Explicit On

Partial Public Class FENSALIX_Task_ScriptDefinitionRow

End Class
