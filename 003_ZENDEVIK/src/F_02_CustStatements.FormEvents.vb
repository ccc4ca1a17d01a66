' Sets up the customer statement form's grid, report viewer and email options when the form opens,
' and stores their state again when it closes. Load styles the grid columns by data type, pins two
' columns to the end, restores a saved layout unless a one-time reset flag is set, then applies
' the summary format and the stored report zoom. Closing saves the grid layout and zoom back to
' settings, so the next Load reads them. Activated keeps the top panel from taking up nearly the
' whole form.
Imports System.Data.OleDb
Imports VelviDex
Imports Microsoft.Reporting.WinForms
Imports System.Reflection
Imports BMScommon.ColorsTorsatra
Imports BMScommon.TorsatraLanguage
Imports BMScommon.TorsatraCommon
Imports TorroRo
Imports TorroRo.Configurations
Imports TorroRo.InfraWinHelper
Imports TorroRo.WinHelper
Imports SynoNo
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinGrid
Imports ZENDEVIK.CommonVariables
Imports ZENDEVIK.GeneratePdfFilesHelper
Imports ZENDEVIK.SiteContext


Partial Public Class F_02_CustStatements
    Inherits System.Windows.Forms.Form


#Region " Dare e Avere"


    Private WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Private WithEvents LineShape1 As Microsoft.VisualBasic.PowerPacks.LineShape
    Private WithEvents ReportViewer1 As Microsoft.Reporting.WinForms.ReportViewer

#End Region

    Private Sub F_02_CustStatements_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            oChiv.TE("Open Cust Statement")
            oTorsatraSsrsHelper = New TorsatraSsrsHelper()
            ' With constraint checking off, rows that break keys or relations in the dataset load
            ' without raising an error.
            Ds.EnforceConstraints = False

            ' Both email table adapters use the same SQL connection string from application
            ' settings.
            Aux_for_Emails652TableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            Aux_for_EmailsTableAdapter.Connection.ConnectionString = AppSettings.ConnectionStringSysadmSql
            oDATE_FILTER.Value = Now

            ' Decimal columns become right-aligned, read-only and shown as currency with two
            ' decimals. Int16 columns are only right-aligned and read-only. Columns of any other
            ' type keep their defaults.
            Dim oColEnum As ColumnEnumerator = DGV_CUST_STATEMENT.DisplayLayout.Bands(0).Columns.GetEnumerator()
            Dim oCurCol As UltraGridColumn
            While oColEnum.MoveNext()
                oCurCol = oColEnum.Current
                If oCurCol.DataType.ToString = "System.Decimal" Then
                    oCurCol.CellAppearance.TextHAlign = HAlign.Right
                    oCurCol.Width = 80
                    oCurCol.CellActivation = Activation.NoEdit
                    oCurCol.Format = "C2"

                End If
                If oCurCol.DataType.ToString = "System.Int16" Then
                    oCurCol.CellAppearance.TextHAlign = HAlign.Right
                    oCurCol.Width = 80
                    oCurCol.CellActivation = Activation.NoEdit
                End If
            End While
            ' These positions are set before the saved layout loads, so emailAddress and Flag sort
            ' after every other column.
            DGV_CUST_STATEMENT.DisplayLayout.Bands(0).Columns("emailAddress").Header.VisiblePosition = 99
            DGV_CUST_STATEMENT.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100
            'To reorder the columns in original positions with latest version having the columns added by torsatra software
            If oRESET_GRID_LAYOUTS_CUST_STMT Then
                oRESET_GRID_LAYOUTS_CUST_STMT = False
            Else
                LoadGridLayoutCommon(DGV_CUST_STATEMENT)
            End If
            AdjustCaptionTimeBuckets()

            For Each oSumm In DGV_CUST_STATEMENT.DisplayLayout.Bands(0).Summaries
                oSumm.Appearance.TextHAlign = HAlign.Right
                ' The dollar sign is literal text. For example, 1234567.8 shows as
                ' "$1,234,567.80", and 0.5 shows as "$.50" because "#" drops a leading zero.
                oSumm.DisplayFormat = "${0:###,###,###.00}"
            Next

            ' Visibility is read from the checkbox only once, at load time.
            LBL_Number_of_Copies.Visible = CHK_PRINT_HARD_COPIES.Checked
            TB_NUMBER_OF_COPIES.Visible = CHK_PRINT_HARD_COPIES.Checked

            TopPanel.Height = My.Settings.CUST_STMET_SPLIT_LOC.Y
            ' the visible position of Columns["Flag"] must 100 (always as the highest) otherwise it will reset other columns (due to ordering by position) and grid layout not read correctly
            DGV_CUST_STATEMENT.DisplayLayout.Bands(0).Columns("Flag").Header.VisiblePosition = 100

            ' The stored zoom percent applies only in Percent mode. Other modes set their own
            ' zoom.
            ReportViewer1.ZoomMode = My.Settings.ReportZoomMode
            If My.Settings.ReportZoomMode = ZoomMode.Percent Then
                ReportViewer1.ZoomPercent = My.Settings.ReportZoomPercent
            End If
            ReportViewer1.ShowContextMenu = True
            ReportViewer1.LocalReport.EnableHyperlinks = True

            PopulateComboSites(CMBO_SITE, LabelSite, DGV_CUST_STATEMENT)
            Format_DGV_and_Summaries_Common(DGV_CUST_STATEMENT, True, AddressOf UpdateGridRowCountLabelAction)

            AdditionalFormatGridPaperless(DGV_CUST_STATEMENT)


            ' The checkbox is shown only when settings do not already keep emails open and SMTP is
            ' not used instead of Outlook.
            ChkKeepEmailsOpenForFinalVerification2.Visible = Not AppSettings.CustomerStatementSettings.KeepEmailsOpen
            If AppSettings.CustomerStatementSettings.UseSmtpInsteadOfOutlook Then
                ChkKeepEmailsOpenForFinalVerification2.Visible = False
            End If
        Catch ex As Exception
            ' Any failure stops the remaining setup steps, but the form still opens.
            MsgBox("Error while opening Customer Statement module. " & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    Private Sub F_02_CustStatements_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' The panel is capped at 90% of the form height. For a form 800 high, a restored height of
        ' 750 becomes 720.
        If TopPanel.Height > 0.9 * Me.Height Then
            TopPanel.Height = CInt(0.9 * Me.Height)
        End If
    End Sub


    Private Sub Form_Shown(sender As Object, e As EventArgs) Handles Me.Shown

        TorsatraAddMagicToDgv(DGV_CUST_STATEMENT, (LBL_TOT_ROWS_DGV))

    End Sub

    ''' <summary>
    ''' Closing mirrors Load. The zoom percent is saved only in Percent mode, so the previous
    ''' percent stays stored in other modes.
    ''' </summary>
    Private Sub F_02_CustStatements_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        SaveGridLayoutCommon(DGV_CUST_STATEMENT)
        My.Settings.ReportZoomMode = ReportViewer1.ZoomMode
        If ReportViewer1.ZoomMode = ZoomMode.Percent Then
            My.Settings.ReportZoomPercent = ReportViewer1.ZoomPercent
        End If
        My.Settings.Save()
    End Sub

End Class
