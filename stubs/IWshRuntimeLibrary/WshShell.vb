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
        Public Property Arguments As String Implements IWshShortcut.Arguments
        Public Property Description As String Implements IWshShortcut.Description
        Public Property Hotkey As String Implements IWshShortcut.Hotkey
        Public Property IconLocation As String Implements IWshShortcut.IconLocation

        Public WriteOnly Property RelativePath As String Implements IWshShortcut.RelativePath
            ' The interface lists it for its slot order; nothing in the program sets it.
            Set(value As String)
            End Set
        End Property

        Public Property TargetPath As String Implements IWshShortcut.TargetPath
        Public Property WindowStyle As Integer Implements IWshShortcut.WindowStyle
        Public Property WorkingDirectory As String Implements IWshShortcut.WorkingDirectory

        ' The interface lists Load for its slot order; nothing in the program loads a shortcut.
        Public Sub Load(ByVal PathLink As String) Implements IWshShortcut.Load
            Throw New NotSupportedException("The shortcut stand-in only saves shortcuts.")
        End Sub

        Public Sub Save() Implements IWshShortcut.Save
            File.WriteAllLines(FullName, {"Target=" & TargetPath, "WorkingDirectory=" & WorkingDirectory, "Description=" & Description, "IconLocation=" & IconLocation, "WindowStyle=" & WindowStyle})
        End Sub
    End Class
End Namespace
