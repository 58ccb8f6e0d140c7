' Shared globals pass the chosen parent month, year and id and the chosen child id between forms.
Namespace NoteBook
Module ModuleTransfer
    Public gv_parentInt As String
    Public gv_parentMonth As String
    Public gv_parentYear As String
    Public gv_childInt As Integer
    Public gv_doEdit As Boolean

    Public gv_dbName As String = "Notes.db"
End Module
End Namespace
