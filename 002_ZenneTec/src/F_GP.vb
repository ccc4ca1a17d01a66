' Designer-generated part of the F_GP form: it disposes the component container, holds the form's
' shared field state, and its constructor builds the designed controls.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class F_GP
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, and only if any were created.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' In Finally so the base form is still disposed if releasing the components throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

#Region "variables, enums, properties, events "

    Dim CstringSysadm_GP As String
    Dim CstringSysadm_DW As String = ""
    Private ReadOnly DGV_GROSS_PROFIT_DETAILS_LAYOUT_VERSION As Integer = 20200802
    Dim oControlsLoaded As Boolean = False
    Dim oFinBoardHelper As ZenneTec.FinBoardHelper
    Dim oVisualInfoAllApps As BMScommon.VisualInfoAllApps

    Dim SelectedSitesList As System.Collections.Generic.List(Of String)
    Dim SelectedSitesStringForInClauseSql As String = ""
    Dim AuxDtVoidedInvoices As System.Data.DataTable

    Dim GP_Version As Int16 = 4

#End Region

    ''' <summary>
    ''' Controls are created here, before any other code can use them.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
