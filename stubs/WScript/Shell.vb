' Stands in for the COM object "WScript.Shell" (Windows Script Host): CreateShortcut and the
' shortcut's Save, as used by CreateObject("WScript.Shell") in Instalacion.vb. The shortcut is
' written as a plain text file holding its target.
Imports System.IO
Imports System.Runtime.InteropServices

Namespace WScript

    <ProgId("WScript.Shell")>
    Public Class Shell
        Public Function CreateShortcut(PathLink As String) As WshShortcut
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Public Class WshShortcut
        Public ReadOnly Property FullName As String
        Public Property TargetPath As String = ""
        Public Property IconLocation As String = ""
        Public Property WindowStyle As Integer = 1
        Public Property Description As String = ""

        Public Sub New(PathLink As String)
            FullName = PathLink
        End Sub

        Public Sub Save()
            File.WriteAllText(FullName, TargetPath)
        End Sub
    End Class

End Namespace
