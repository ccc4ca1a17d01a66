' Designer-side part of a Windows Forms form: it builds its controls in the constructor, declares
' the check boxes, label, text editor and background worker it raises events from, and holds
' private fields for sites, a ledger processor and helper objects, while Dispose releases the
' designer's component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FGeneralLedger
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form release its own resources even if disposing the
        ' container throws.
        Try
            ' The container is disposed only on an explicit Dispose call and only if the designer
            ' created one.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents CHK_DISABLE_DRILLDOWN_IN_SUMMARY As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents UltraLabel2 As Infragistics.Win.Misc.UltraLabel
    Friend WithEvents TbAccountFilter As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents CHK_SPLIT_REF_INTO_COLUMNS As Infragistics.Win.UltraWinEditors.UltraCheckEditor
    Friend WithEvents BGW_SplitColumns As System.ComponentModel.BackgroundWorker

    Private oFormAfterShown As Boolean = False
    Private CstringSysadmFGeneralLedger As String
    Private SelectedSitesList As List(Of String)
    ''' <summary>
    ''' Unlike the site list above, which stays Nothing until assigned, this starts as an empty
    ''' string.
    ''' </summary>
    Private SelectedSitesStringForInClauseSqlGeneralLedger As String = ""
    Private GeneralLedgerProcessor As GeneralLedgerProcessor
    Private oVisualInfoAllApps As BMScommon.VisualInfoAllApps
    Private oFinBoardHelper As FinBoardHelper

End Class
