Imports Infragistics.Win
Imports Infragistics.Win.UltraWinToolbars

''' <summary>
''' Implements the Infragistics creation filter hooks so the ribbon and toolbar element tree can be
''' adjusted around the creation of child elements.
''' </summary>
Public Class CreationFilter
    Implements IUIElementCreationFilter

    Sub AfterCreateChildElements(ByVal parent As UIElement) Implements IUIElementCreationFilter.AfterCreateChildElements

        Try
            Dim rGRouparea As UltraWinToolbars.RibbonGroupAreaUIElement = TryCast(parent, UltraWinToolbars.RibbonGroupAreaUIElement)
            If Not rGRouparea Is Nothing Then
                ' When the group area is not exactly 4 pixels narrower than its parent, it is
                ' resized to that width; for example, a parent width of 204 gives 200. Only on a
                ' later pass, once the width already matches, is the last child moved.
                If (rGRouparea.Rect.Width <> rGRouparea.Parent.Rect.Width - 4) Then
                    Dim iRibbonGroupWidth As Integer = rGRouparea.Parent.Rect.Width - 4
                    Dim rNewRect As Rectangle = rGRouparea.Rect
                    rNewRect.Width = iRibbonGroupWidth
                    rGRouparea.Rect = rNewRect
                ElseIf rGRouparea.ChildElements.Count > 0 Then
                    Dim index As Integer = rGRouparea.ChildElements.Count - 1
                    Dim rNextElementRect As Rectangle = rGRouparea.ChildElements(index).Rect
                    ' Right-aligns the last child while keeping its width: an area Right of 300
                    ' and a child width of 40 give X 260.
                    rNextElementRect.X = rGRouparea.Rect.Right - rNextElementRect.Width
                    rGRouparea.ChildElements(index).Rect = rNextElementRect
                End If
            End If

        Catch ex As Exception
            MsgBox("Error with the menu " & ex.Message.ToString)
        End Try
    End Sub

    Function BeforeCreateChildElements(ByVal parent As UIElement) As Boolean Implements IUIElementCreationFilter.BeforeCreateChildElements
        Try
            ' Returning True for toolbar elements tells the framework the filter has handled their
            ' children, so default child creation is skipped for them; every other element is
            ' built normally.
            If TypeOf parent Is UltraWinToolbars.ToolbarUIElement Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            MsgBox("Error with the menu 2" & ex.Message.ToString)
            Return False
        End Try
    End Function
End Class
