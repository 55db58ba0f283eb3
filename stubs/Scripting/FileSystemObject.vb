' Stand-in for the Microsoft Scripting Runtime's FileSystemObject (COM ProgId "Scripting.FileSystemObject"),
' which the program makes with CreateObject: the VB runtime makes the class of the program's folder whose
' ProgId fits. Only FolderExists, by Windows' path rules: case does not count and a trailing separator is
' ignored. Off Windows a path such as C:\Temp1 is one name in the working folder, as MkDir makes it.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace Scripting

    <ProgId("Scripting.FileSystemObject")>
    Public Class FileSystemObject

        Public Function FolderExists(ByVal FolderSpec As String) As Boolean
            Dim full As String = Path.GetFullPath(FolderSpec.TrimEnd("\"c, "/"c))
            Dim parent As String = Path.GetDirectoryName(full)
            Return Directory.Exists(full) OrElse (parent IsNot Nothing AndAlso Directory.Exists(parent) AndAlso
                Directory.GetDirectories(parent).Any(Function(d) String.Equals(d, full, StringComparison.OrdinalIgnoreCase)))
        End Function

    End Class

End Namespace
