Partial Public Class PivotGridBusyIndicator
    Inherits System.Windows.Controls.UserControl

    ''' <summary>
    ''' Named XAML elements such as rotateTransform stay Nothing until InitializeComponent runs.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Visual Studio Designer.
        InitializeComponent()
        ' Insert code required on object creation below this point.
    End Sub

End Class
