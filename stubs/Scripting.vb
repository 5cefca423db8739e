' Stand-in for the Scripting Runtime's FileSystemObject and File, which Main_Window_Load creates
' with CreateObject and nothing calls a member of.
Namespace Scripting
    Public Class FileSystemObject
    End Class

    Public Class File
    End Class
End Namespace
