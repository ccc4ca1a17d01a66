' Builds the form's two charts from inventory data. REFRESH_MAIN_CHART groups the backdated
' inventory table by the field chosen in one combo box, scales the totals to millions and binds
' them to the main chart. It then calls CHANGE_MAIN_CHART_TYPE, which applies the chart type,
' label formats and 3D preset from another combo box and copies that preset into the rotation and
' scale track bars. REFRESH_INVENTORY_EVOLUTION loads balance totals per date through a SQL
' command, retrying itself on failure, and then calls REFRESH_INVENTORY_EVOLUTION_CHART, which
' charts the rows currently filtered in on the evolution grid. Each chart refresh catches its own
' errors and reports them in a message box.
Imports TORSATRACommon
Partial Public Class FInventoryBackdated
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Hides the chart first. It is shown again only when the chosen grouping yields at least one
    ''' row, so an unmatched grouping text or an empty table leaves it hidden.
    ''' </summary>
    Private Sub REFRESH_MAIN_CHART()

        Try
            UltraChart1.Visible = False

            Select Case CMBO_CHART_GROUPEDBY.Text
                Case "Commodity"
                    ' Sums TotCost per commodity. The next query divides by 1,000,000 so the
                    ' $#0.0M label formats read in millions: a group total of 2,500,000 becomes
                    ' 2.5 and shows as $2.5M.
                    Dim MM1 = From X In DsInventory.T_INV_BACKDATED Group X By oGROUP = X.Cmdty Into TotByGroup = Sum(X.TotCost)

                    Dim MM2 = From e In MM1 Select oGROUP = e.oGROUP, TotByGroup = e.TotByGroup / 1000000

                    Dim MM = From e In MM2 Order By e.oGROUP
                    ' Exit Select skips the binding, so when there are no groups the chart stays
                    ' hidden and keeps its old data source.
                    If Not MM.ToList.Count > 0 Then Exit Select
                    UltraChart1.DataSource = MM.ToList
                    UltraChart1.DataBind()
                    UltraChart1.Visible = True

                Case "Product Code"
                    Dim MM1 = From X In DsInventory.T_INV_BACKDATED Group X By oGROUP = X.ProdCode Into TotByGroup = Sum(X.TotCost)

                    Dim MM2 = From e In MM1 Select oGROUP = e.oGROUP, TotByGroup = e.TotByGroup / 1000000

                    Dim MM = From e In MM2 Order By e.oGROUP
                    If Not MM.ToList.Count > 0 Then Exit Select
                    UltraChart1.DataSource = MM.ToList
                    UltraChart1.DataBind()
                    UltraChart1.Visible = True

                Case "Warehouse"
                    ' When FIFO is not by location, warehouse totals come from
                    ' CalcValByWhsWhenFIFObyPart instead of TotCost. Otherwise the path matches
                    ' the other groupings.
                    If Not oFIFO_BY_LOCATION Then
                        Dim MM1 = From X In DsInventory.T_INV_BACKDATED Group X By oGROUP = X.Whs Into TotByGroup = Sum(X.CalcValByWhsWhenFIFObyPart)

                        Dim MM2 = From e In MM1 Select oGROUP = e.oGROUP, TotByGroup = e.TotByGroup / 1000000

                        Dim MM = From e In MM2 Order By e.oGROUP
                        If Not MM.ToList.Count > 0 Then Exit Select
                        UltraChart1.DataSource = MM.ToList
                        UltraChart1.DataBind()
                        UltraChart1.Visible = True
                    Else
                        Dim MM1 = From X In DsInventory.T_INV_BACKDATED Group X By oGROUP = X.Whs Into TotByGroup = Sum(X.TotCost)

                        Dim MM2 = From e In MM1 Select oGROUP = e.oGROUP, TotByGroup = e.TotByGroup / 1000000

                        Dim MM = From e In MM2 Order By e.oGROUP
                        If Not MM.ToList.Count > 0 Then Exit Select
                        UltraChart1.DataSource = MM.ToList
                        UltraChart1.DataBind()
                        UltraChart1.Visible = True
                    End If

            End Select

            ' Runs even when the chart stayed hidden. Exceptions raised here, such as a track bar
            ' value outside its range, land in the Catch below.
            CHANGE_MAIN_CHART_TYPE()
        Catch ex As Exception
            MsgBox("Error while updating chart... " & vbNewLine & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Applies the chart type named in CMBO_CHART_TYPE together with its label formats. A value
    ''' that matches no case leaves the chart type unchanged. Because the bound values are already
    ''' in millions, &lt;DATA_VALUE:$#0.0M&gt; shows 3.7 as $3.7M.
    ''' </summary>
    Private Sub CHANGE_MAIN_CHART_TYPE()
        Select Case CMBO_CHART_TYPE.Value
            Case "PieChart"

                UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.PieChart
                ' <PERCENT_VALUE:#> prints each slice's share as a whole number, so a slice
                ' holding a quarter of the total reads 25%.
                UltraChart1.PieChart.Labels.FormatString = "<ITEM_LABEL>: <DATA_VALUE:$#0.0M> (<PERCENT_VALUE:#>%)"

            Case "PieChart3D"
                UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.PieChart3D
                UltraChart1.PieChart.Labels.FormatString = "<ITEM_LABEL>: <DATA_VALUE:$#0.0M> (<PERCENT_VALUE:#>%)"

                UltraChart1.Transform3D.XRotation = 50
                UltraChart1.Transform3D.YRotation = -90

                ' The track bars are read back from the chart after the preset so the sliders
                ' match the new view. Z rotation and scale are not set for this type and keep the
                ' chart's current values. A track bar Value outside its Minimum to Maximum range
                ' throws, so TrackBarY must allow -90.
                trackBarX.Value = CInt(UltraChart1.Transform3D.XRotation)
                TrackBarY.Value = CInt(UltraChart1.Transform3D.YRotation)
                TrackBarZ.Value = CInt(UltraChart1.Transform3D.ZRotation)
                TrackBarScale.Value = CInt(UltraChart1.Transform3D.Scale)


            Case "BarChart"
                UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart

                UltraChart1.Axis.X.Labels.ItemFormatString = ""
                UltraChart1.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:$#0.0M>"


            Case "BarChart3D"
                UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.BarChart3D
                UltraChart1.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:$#0.0M>"

                ' Fixed 3D view for bar charts, which the same read-back into the track bars then
                ' mirrors.
                UltraChart1.Transform3D.XRotation = 180
                UltraChart1.Transform3D.YRotation = 0
                UltraChart1.Transform3D.ZRotation = 0
                UltraChart1.Transform3D.Scale = 50.0F

                trackBarX.Value = CInt(UltraChart1.Transform3D.XRotation)
                TrackBarY.Value = CInt(UltraChart1.Transform3D.YRotation)
                TrackBarZ.Value = CInt(UltraChart1.Transform3D.ZRotation)
                TrackBarScale.Value = CInt(UltraChart1.Transform3D.Scale)



            Case "ColumnChart"
                UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart

                UltraChart1.Axis.X.Labels.ItemFormatString = ""
                UltraChart1.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:$#0.0M>"

            Case "ColumnChart3D"
                UltraChart1.ChartType = Infragistics.UltraChart.Shared.Styles.ChartType.ColumnChart3D
                UltraChart1.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:$#0.0M>"

                UltraChart1.Transform3D.XRotation = 120
                UltraChart1.Transform3D.YRotation = 75
                UltraChart1.Transform3D.ZRotation = 0
                UltraChart1.Transform3D.Scale = 45.0F

                trackBarX.Value = CInt(UltraChart1.Transform3D.XRotation)
                TrackBarY.Value = CInt(UltraChart1.Transform3D.YRotation)
                TrackBarZ.Value = CInt(UltraChart1.Transform3D.ZRotation)
                TrackBarScale.Value = CInt(UltraChart1.Transform3D.Scale)

        End Select
    End Sub

    ''' <summary>
    ''' Reloads totals per posting date into INVENTORY_BALANCE_EVOLUTION and redraws the evolution
    ''' chart. oATTEMPT_NUMBER goes up on every call, retries included, and is not reset here. How
    ''' many retries remain therefore depends on its value before the first call.
    ''' </summary>
    Private Sub REFRESH_INVENTORY_EVOLUTION()


        Try
            oATTEMPT_NUMBER += 1
            Me.DsInventory.INVENTORY_BALANCE_EVOLUTION.Clear()

            Dim oQUERY As String

            ' Chooses the currency join by database version. Both queries add material, labor,
            ' burden and service amounts per posting date and cast the sum to int. The cast drops
            ' fractions, and the server raises an error if a day's total exceeds the int range.
            If oDB_VERSION < 709 Then


                ' The CDATA block inside an XML literal holds the multi-line SQL verbatim, and
                ' .Value returns it as plain text.
                Dim MsgCx As XElement = <s><![CDATA[

SELECT     INVENTORY_BALANCE.POSTING_DATE,
                      CAST(SUM(INVENTORY_BALANCE.MATERIAL_AMOUNT + INVENTORY_BALANCE.LABOR_AMOUNT + INVENTORY_BALANCE.BURDEN_AMOUNT + INVENTORY_BALANCE.SERVICE_AMOUNT)
                       AS int) AS Tot_Amnt
FROM         INVENTORY_BALANCE INNER JOIN
                      PART ON INVENTORY_BALANCE.PART_ID = PART.ID INNER JOIN
                      APPLICATION_GLOBAL ON INVENTORY_BALANCE.CURRENCY_ID = APPLICATION_GLOBAL.SYSTEM_CURRENCY_ID
GROUP BY INVENTORY_BALANCE.POSTING_DATE
ORDER BY INVENTORY_BALANCE.POSTING_DATE

 ]]></s>

                oQUERY = MsgCx.Value

            Else



                ' Keeps only balances in the functional currency of an active accounting entity,
                ' picked with TOP (1), rather than the system currency from APPLICATION_GLOBAL.
                Dim MsgCx As XElement = <s><![CDATA[

                   SELECT     INVENTORY_BALANCE.POSTING_DATE,
                      CAST(SUM(INVENTORY_BALANCE.MATERIAL_AMOUNT + INVENTORY_BALANCE.LABOR_AMOUNT + INVENTORY_BALANCE.BURDEN_AMOUNT + INVENTORY_BALANCE.SERVICE_AMOUNT)
                       AS int) AS Tot_Amnt
FROM         INVENTORY_BALANCE INNER JOIN
                      PART ON INVENTORY_BALANCE.PART_ID = PART.ID INNER JOIN
                       (SELECT     TOP (1) FUNCTIONAL_CURRENCY_ID
                            FROM          ACCOUNTING_ENTITY
                            WHERE      (STATUS = 'A')) AS ae ON INVENTORY_BALANCE.CURRENCY_ID = ae.FUNCTIONAL_CURRENCY_ID
GROUP BY INVENTORY_BALANCE.POSTING_DATE
ORDER BY INVENTORY_BALANCE.POSTING_DATE

 ]]></s>

                oQUERY = MsgCx.Value




            End If



            Dim COMANDO As New SqlClient.SqlCommand

            COMANDO.CommandText = oQUERY
            ' The table was cleared above, so rows from an earlier load are gone before this query
            ' fills it.
            GenericTableFiller(Me.DsInventory.INVENTORY_BALANCE_EVOLUTION, COMANDO, oPRIVATE_CSTRING_SYSADM)
            COMANDO = Nothing

            ' REFRESH_INVENTORY_EVOLUTION_CHART catches its own errors, so a chart failure never
            ' triggers the retry below.
            REFRESH_INVENTORY_EVOLUTION_CHART()

        Catch ex As Exception

            ' Retries by calling itself. Starting from 0, failures on attempts 1 to 3 each retry,
            ' and a failure with the counter at 4 shows the message. Exit Try keeps an outer call
            ' from also showing the message once a nested call has handled the outcome.
            If oATTEMPT_NUMBER < 4 Then
                oChiv.TE("Server not responding while calc Inventory Evolution")
                Lbl_now_doing.Text = "Server not responding. Trying again.."
                Lbl_now_doing.Refresh()
                Call REFRESH_INVENTORY_EVOLUTION()
                Exit Try
            End If
            MsgBox("Error while calculating Inventory Evolution" & vbCrLf & ex.Message)
        End Try


    End Sub

    ''' <summary>
    ''' Reads the grid rows that pass its current filter rather than the dataset, so filtering the
    ''' grid changes the chart. A null or unconvertible cell makes CDate or CDec throw into the
    ''' Catch. With no rows the method exits and the chart keeps its previous data.
    ''' </summary>
    Private Sub REFRESH_INVENTORY_EVOLUTION_CHART()
        Try

            Dim MM = From X In Me.DGV_INV_EVOLUTION.Rows.GetFilteredInNonGroupByRows.ToList Select Period = CDate(X.Cells("POSTING_DATE").Value), TotByPeriod = CDec(X.Cells("Tot_Amnt").Value) / 1000000

            Dim MM2 = From e In MM Order By e.Period

            If Not MM2.ToList.Count > 0 Then Exit Try

            ' The keys match the custom tags in the format strings below: <LABELS> in tooltips and
            ' <oX_Axis_Labels> on the X axis series labels. The table is assigned only when none
            ' is set, so later calls keep the first label objects.
            Dim DIC As New Hashtable
            DIC.Add("LABELS", New Labels)
            DIC.Add("oX_Axis_Labels", New X_Axis_Labels)

            If CHART_INV_EVOL.LabelHash Is Nothing Then
                CHART_INV_EVOL.LabelHash = DIC
            End If

            'format statements

            CHART_INV_EVOL.Axis.Y.Labels.ItemFormatString = "<DATA_VALUE:$#0.0M>"
            CHART_INV_EVOL.Axis.X.Labels.SeriesLabels.FormatString = "<oX_Axis_Labels>"

            'databind
            CHART_INV_EVOL.DataSource = MM2.ToList

            CHART_INV_EVOL.DataBind()

            CHART_INV_EVOL.Tooltips.Format = Infragistics.UltraChart.Shared.Styles.TooltipStyle.CustomString
            CHART_INV_EVOL.Tooltips.FormatString = "<LABELS>"
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the chart's invalid-data message with a refresh prompt, sized by best fit and drawn
    ''' in a light color.
    ''' </summary>
    Private Sub CHART_INV_EVOL_InvalidDataReceived(sender As Object, e As Infragistics.UltraChart.Shared.Events.ChartDataInvalidEventArgs) Handles CHART_INV_EVOL.InvalidDataReceived
        e.Text = "Please Refresh Data..."
        e.LabelStyle.FontSizeBestFit = True

        e.LabelStyle.FontColor = Drawing.Color.WhiteSmoke
    End Sub


End Class
