' Sets up an UltraTree-derived control with a fixed flat look: solid dark blue connectors, green
' hot-tracking, clicks that only select, and read-only unsorted columns. The constructor applies
' these defaults, ApplyDefaultPropertiesAndBehaviour can be called again to restore them, and
' ResizeAllColumns is called separately to fit the column widths.
Imports System
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports Infragistics.Win.UltraWinTree
Imports Infragistics.Win

''' <summary>
''' This is designed to mimig the default tree view that I like.
''' Note only tested on a  ROOT Node structure where the child node is shown directly beneith the parent.
''' </summary>
''' <remarks></remarks>
Public Class ClsMyTree
    Inherits UltraTree


#Region "Specials"
    Public Property TreeType As String
#End Region


    Public Sub New()
        Me.DisplayStyle = UltraTreeDisplayStyle.Standard
        'apply default propertes specially to look "not *too* Vista .
        Me.ApplyDefaultPropertiesAndBehaviour()

    End Sub

    ''' <summary>
    ''' Every value here is assigned unconditionally, so calling this again overwrites any
    ''' appearance changes made since.
    ''' </summary>
    Public Sub ApplyDefaultPropertiesAndBehaviour()
        Me.UseFlatMode = Infragistics.Win.DefaultableBoolean.True
        Me.UseAppStyling = False
        Me.DisplayStyle = Infragistics.Win.UltraWinTree.UltraTreeDisplayStyle.Standard

        Me.BorderStyle = Infragistics.Win.UIElementBorderStyle.None
        Me.NodeConnectorColor = Color.DarkBlue
        Me.NodeConnectorStyle = Infragistics.Win.UltraWinTree.NodeConnectorStyle.Solid

        ' 17x17 images fit inside the 18-pixel rows set below.
        Me.LeftImagesSize = New System.Drawing.Size(17, 17)

        Me.Override.ItemHeight = 18

        Me.Override.HotTracking = Infragistics.Win.DefaultableBoolean.True
        Me.Override.HotTrackingNodeAppearance.BackColor = System.Drawing.ColorTranslator.FromHtml("#66EE9F")
        Me.Override.HotTrackingNodeAppearance.ForeColor = System.Drawing.Color.Black


        Me.Override.CellClickAction = Infragistics.Win.UltraWinTree.CellClickAction.SelectNodeOnly

        Me.ColumnSettings.RootColumnSet.BorderStyleCell = Infragistics.Win.UIElementBorderStyle.Solid

        Me.ColumnSettings.RootColumnSet.CellAppearance.BorderColor = Color.Silver

        Me.ColumnSettings.AllowCellEdit = Infragistics.Win.UltraWinTree.AllowCellEdit.Disabled

        Me.ColumnSettings.RootColumnSet.HeaderStyle = HeaderStyle.Standard
        Me.ColumnSettings.AllowSorting = DefaultableBoolean.False

        ' With AutoFitColumns off, widths only change when ResizeAllColumns or the user resizes
        ' them.
        Me.ColumnSettings.ColumnAutoSizeMode = ColumnAutoSizeMode.SiblingNodesOnly
        Me.ColumnSettings.AutoFitColumns = AutoFitColumns.None

    End Sub

    Public Sub ResizeAllColumns()
        Dim LoopColumn As UltraTreeColumn

        ' Only the root column set is walked, so columns of any other column set keep their
        ' widths.
        For Each LoopColumn In Me.ColumnSettings.RootColumnSet.Columns
            LoopColumn.PerformAutoResize()
        Next
    End Sub

End Class
