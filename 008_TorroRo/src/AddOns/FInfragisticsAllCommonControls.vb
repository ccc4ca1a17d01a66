Imports System.Windows.Forms.Integration
Imports Infragistics.Win.Misc
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports Infragistics.Win.UltraWinToolbars

Namespace AddOns
	''' <summary>
	''' Holds one of each common control library control, so that creating it at start loads their
	''' assemblies; add-ons that ask for them are then resolved from memory by
	''' AddOnsManager.ResolveMissingAssembly.
	''' </summary>
	Public Class FInfragisticsAllCommonControls
		Inherits Form

		Public Sub New()
			Controls.AddRange(New Control() {New UltraGrid, New UltraButton, New UltraComboEditor, New ElementHost With {.Child = New UC_InfragisticsAllCommonControls}})
			Dim oToolbarsManager As New UltraToolbarsManager(New ComponentModel.Container) With {.DockWithinContainer = Me}
		End Sub
	End Class
End Namespace
