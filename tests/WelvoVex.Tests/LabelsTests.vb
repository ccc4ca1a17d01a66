Imports System.Diagnostics
Imports System.Drawing
Imports BMScommon

''' <summary>The label generator: a label template's query, one part per grid row, its barcode in the report.</summary>
<Collection("App")>
Public Class LabelsTests

    <Fact>
    Public Sub Label_ForTheSelectedRow_CarriesItsBarcodeImage()
        Dim oServer = StartSqlServerStandIn("labels_sql")
        Try
            Using oConnection As New SqlClient.SqlConnection("Data Source=" & oSERVER_NAME & ";Initial Catalog=DEMO;User ID=SYSADM;Password=SYSADM")
                oConnection.Open()
                Call New SqlClient.SqlCommand("INSERT INTO PART (ID, DESCRIPTION) VALUES ('P-1', 'BOLT M8'), ('P-2', 'NUT M8 ZINC')", oConnection).ExecuteNonQuery()
            End Using
            Directory.CreateDirectory(TorsatraSharedData.RdlFilesFolder)
            File.WriteAllText(Path.Combine(TorsatraSharedData.RdlFilesFolder, "PartLabel.rdl"),
                "<Report><DataSets><DataSet Name=""DataSet1""><Query><CommandText>SELECT ID, ID AS LABEL_UNIQUE_ID, DESCRIPTION AS DATA_FOR_GENERATING_BARCODE_IMAGE FROM PART WHERE ID LIKE @LabelFilter ORDER BY ID</CommandText></Query></DataSet></DataSets>" &
                "<ReportParameters><ReportParameter Name=""LabelFilter""><DataType>String</DataType><Prompt>Part</Prompt></ReportParameter></ReportParameters></Report>")

            Using oWatcher As New MessageBoxWatcher, oForm As New FLabels With {.oPathToLabelTemplatesFolder = TorsatraSharedData.RdlFilesFolder}
                oForm.CMBO_DATABASES.DataSource = oDATABASE_NAMES_ARRAY
                oForm.CMBO_DATABASES.Text = oDATABASE_NAMES_ARRAY(0)
                oForm.Show()
                oWatcher.Pump()
                oForm.BtnSearch.PerformClick()
                Dim oGrid = CType(oForm.Controls.Find("DGV_LABELS_GENERATOR", True)(0), Infragistics.Win.UltraWinGrid.UltraGrid)
                Assert.Equal(2, oGrid.Rows.Count)
                oGrid.ActiveRow = oGrid.Rows(1)
                oWatcher.Pump(300)

                Dim oLabel = CType(CType(oForm.Controls.Find("ReportViewer1", True)(0), Microsoft.Reporting.WinForms.ReportViewer).LocalReport.DataSources.Single(Function(d) d.Name = "DataSet1").Value, DataTable).Rows.Cast(Of DataRow).Single()
                Assert.Equal("P-2", oLabel("LABEL_UNIQUE_ID"))
                Using oPng As New MemoryStream(CType(oLabel("BARCODE_IMAGE"), Byte())), oImage As New Bitmap(oPng)
                    Assert.Equal(Imaging.ImageFormat.Png, oImage.RawFormat)
                    Assert.Equal("NUT M8 ZINC", New ZXing.BarcodeReader().Decode(oImage).Text)
                End Using
                oForm.Close()
                Assert.Empty(oWatcher.Messages)
            End Using
        Finally
            oServer.Kill()
            oServer.WaitForExit(5000)
        End Try
    End Sub
End Class
