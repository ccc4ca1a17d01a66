''' <summary>
''' Subclasses the WPF Application type, adding no members of its own.
''' </summary>
Public Class GoXamActivation
    Inherits System.Windows.Application
End Class
