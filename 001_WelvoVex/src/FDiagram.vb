' Sets up the details grid's filter UI, number formats, alignment, a caption and column order when
' the form loads, and exports that grid to Excel on a button click.
Imports TorroRo.InfraWinHelper

Public Class FDiagram

    Private Sub Btn_export_to_excel_Click(sender As Object, e As EventArgs) Handles Btn_export_to_excel.Click
        ExcelExporterCommon(DGV_DETAILS, "", False, False)
    End Sub

    Private Sub FDiagram_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        UcGoXam1.BtnAddSample.Visibility = Windows.Visibility.Collapsed
        DGV_DETAILS.DisplayLayout.Override.FilterUIProvider = UltraGridFilterUIProvider1
        ' N0 shows values with thousands separators and no decimals, so 12345.6 displays as
        ' 12,346.
        DGV_DETAILS.DisplayLayout.Bands(0).Columns("Op").Format = "N0"
        DGV_DETAILS.DisplayLayout.Bands(0).Columns("Piece").Format = "N0"

        DGV_DETAILS.DisplayLayout.Bands(0).Columns("Op").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        DGV_DETAILS.DisplayLayout.Bands(0).Columns("Piece").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right

        DGV_DETAILS.DisplayLayout.Bands(0).Columns("WoType").Header.Caption = "Node #"
        DGV_DETAILS.DisplayLayout.Bands(0).Columns("WoType").CellAppearance.TextHAlign = Infragistics.Win.HAlign.Right
        ' Position 0 moves Comments to the far left without changing the bound column order.
        DGV_DETAILS.DisplayLayout.Bands(0).Columns("Comments").Header.VisiblePosition = 0
    End Sub
End Class
