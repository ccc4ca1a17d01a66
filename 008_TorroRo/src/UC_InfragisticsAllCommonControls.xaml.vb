' Declares a WPF user control class that adds no members or behavior of its own.
Imports System.Windows.Controls
Imports Infragistics.Windows.Controls

Public Class UC_InfragisticsAllCommonControls
    Inherits UserControl
End Class
