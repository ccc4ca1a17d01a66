' Stand-in for the Windows Script Host shell (COM IWshRuntimeLibrary.WshShell): CreateShortcut gives a shortcut whose
' Save writes its target, arguments of the link and working folder as a plain text file at the shortcut's path.
Imports System.IO

Namespace Global.IWshRuntimeLibrary

    Public Class WshShell

        Public Function CreateShortcut(ByVal PathLink As String) As Object
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Public Class WshShortcut
        Implements IWshShortcut

        Public Sub New(ByVal fullName As String)
            Me.FullName = fullName
        End Sub

        Public ReadOnly Property FullName As String Implements IWshShortcut.FullName
        Public Property Description As String Implements IWshShortcut.Description
        Public Property IconLocation As String Implements IWshShortcut.IconLocation
        Public Property TargetPath As String Implements IWshShortcut.TargetPath
        Public Property WindowStyle As Integer Implements IWshShortcut.WindowStyle
        Public Property WorkingDirectory As String Implements IWshShortcut.WorkingDirectory

        Public Sub Save() Implements IWshShortcut.Save
            File.WriteAllLines(FullName, {"Target=" & TargetPath, "WorkingDirectory=" & WorkingDirectory, "Description=" & Description, "IconLocation=" & IconLocation, "WindowStyle=" & WindowStyle})
        End Sub
    End Class
End Namespace
