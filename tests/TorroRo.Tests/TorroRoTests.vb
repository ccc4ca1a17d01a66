Imports System.Globalization
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Text
Imports BMScommon
Imports BMScommon.SingleSignOn
Imports ClosedXML.Excel
Imports Infragistics.Win
Imports Infragistics.Win.UltraWinGrid
Imports Xunit

''' <summary>
''' The program's folders, set up once per process as the programs do.
''' </summary>
Public Class AppFolderFixture
	Public Sub New()
		TorsatraSharedData.InitializeFoldersAndConfigDb("TorroRoTests", Path.Combine(Path.GetTempPath(), "TorroRoTests_" & Guid.NewGuid().ToString("N")))
	End Sub
End Class

Public Class TorroRoTests
	Implements IClassFixture(Of AppFolderFixture)

	''' <summary>
	''' A grid DGV_TEST on a form FGridTest, bound to two rows.
	''' </summary>
	Private Shared Function NewGrid(Optional bind As Boolean = True) As UltraGrid
		Dim oForm As New Form With {.Name = "FGridTest"}
		Dim oGrid As New UltraGrid With {.Name = "DGV_TEST"}
		oForm.Controls.Add(oGrid)
		If bind Then BindRows(oGrid)
		Return oGrid
	End Function

	Private Shared Sub BindRows(oGrid As UltraGrid)
		Dim oTable As New DataTable("SALES")
		oTable.Columns.Add("NAME", GetType(String))
		oTable.Columns.Add("AMOUNT", GetType(Decimal))
		oTable.Columns.Add("QTY", GetType(Integer))
		oTable.Columns.Add("DATE", GetType(Date))
		oTable.Rows.Add("A", 1234.5D, 3, New Date(2024, 1, 31))
		oTable.Rows.Add("B", 100D, 1, New Date(2024, 2, 29))
		oGrid.DataSource = oTable
	End Sub

	''' <summary>
	''' Runs the job while answering each message box it shows; returns their texts.
	''' </summary>
	Private Shared Function AnswerMessageBoxes(job As Action, answer As DialogResult) As List(Of String)
		Dim texts As New List(Of String)
		Dim answered As New List(Of Form)
		Using oTimer As New Timer With {.Interval = 100}
			AddHandler oTimer.Tick, Sub()
										For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
											If f.GetType().Name = "MessageBoxForm" AndAlso Not answered.Contains(f) Then
												answered.Add(f)
												texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic).GetValue(f)))
												f.DialogResult = answer
											End If
										Next
									End Sub
			oTimer.Start()
			job()
		End Using
		Return texts
	End Function

	<Fact>
	Public Sub GridLayout_IsSavedPerUserAndGridAndLoadedBackOnANewGrid()
		TorsatraSharedData.CurrentUser = "ANN"
		Dim oGrid As UltraGrid = NewGrid()
		With oGrid.DisplayLayout.Bands(0)
			.Columns("NAME").Header.Caption = "Customer"
			.Columns("QTY").Hidden = True
			.Columns("DATE").Header.VisiblePosition = 1
		End With
		InfraWinHelper.SaveGridLayoutCommon(oGrid)
		oGrid.FindForm().Dispose()

		Assert.True(File.Exists(Path.Combine(TorsatraSharedData.GridLayoutsFolder, "ANN", "FGridTest.DGV_TEST.xml")))
		Dim oNewGrid As UltraGrid = NewGrid()
		InfraWinHelper.LoadGridLayoutCommon(oNewGrid)

		With oNewGrid.DisplayLayout.Bands(0)
			Assert.Equal("Customer", .Columns("NAME").Header.Caption)
			Assert.True(.Columns("QTY").Hidden)
			Assert.Equal(1, .Columns("DATE").Header.VisiblePosition)
		End With
		oNewGrid.FindForm().Dispose()
	End Sub

	<Fact>
	Public Sub ExcelExport_WritesTheGridAsShownAndOffersToOpenIt()
		Dim oGrid As UltraGrid = NewGrid()
		oGrid.DisplayLayout.Bands(0).Columns("NAME").Header.Caption = "Customer"
		oGrid.DisplayLayout.Bands(0).Columns("QTY").Hidden = True
		oGrid.DisplayLayout.Bands(0).ColumnFilters("NAME").FilterConditions.Add(FilterComparisionOperator.NotEquals, "B")
		Dim sFile As String = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") & ".xlsx")

		Dim texts As List(Of String) = AnswerMessageBoxes(Sub() InfraWinHelper.ExcelExporterCommon(oGrid, sFile), DialogResult.No)

		Assert.Contains("open the file", texts.Single())
		Using oWorkbook As New XLWorkbook(sFile)
			Dim oSheet As IXLWorksheet = oWorkbook.Worksheet(1)
			Assert.Equal({"Customer", "AMOUNT", "DATE"}, oSheet.Row(1).CellsUsed().Select(Function(c) c.GetString()).ToArray())
			Assert.Equal(2, oSheet.LastRowUsed().RowNumber())
			Assert.Equal("A", oSheet.Cell(2, 1).GetString())
			Assert.Equal(1234.5, oSheet.Cell(2, 2).GetDouble())
		End Using
		oGrid.FindForm().Dispose()
	End Sub

	<Fact>
	Public Sub GridReport_IsMailedAsPdfThroughOutlook()
		Dim oGrid As UltraGrid = NewGrid()
		Directory.CreateDirectory(TorsatraSharedData.GridSsrsForGridsFolder)
		File.WriteAllText(Path.Combine(TorsatraSharedData.GridSsrsForGridsFolder, "DGV_TEST.rdl"), "<Report><DataSets><DataSet Name=""Rows"" /></DataSets></Report>")
		' The form asks for a running Outlook; here a process of that name stands for it.
		Dim sOutlook As String = Path.Combine(TorsatraSharedData.MainAppFolder, "Outlook")
		File.Copy("/bin/sleep", sOutlook, True)
		Dim dStart As Date = Date.Now
		Using oOutlook As Process = Process.Start(sOutlook, "60")
			InfraWinHelper.CreateSsrsReportFromUltraGrid(oGrid)
			Dim oViewer As Form = Application.OpenForms.OfType(Of FSsrsReportViewerForGrids)().Single()
			Dim texts As List(Of String) = AnswerMessageBoxes(Sub() oViewer.GetType().GetMethod("SendReportAsPDFEmail", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(oViewer, Nothing), DialogResult.OK)
			oOutlook.Kill()
			oViewer.Dispose()

			Assert.Empty(texts)
		End Using
		Dim sMail As String = File.ReadAllText(Directory.GetFiles(Path.GetTempPath(), "mail-*.eml").Single(Function(f) File.GetLastWriteTime(f) >= dStart))
		Assert.Contains("Subject: PDF from TORSATRA - DGV_TEST.pdf", sMail)
		Assert.Contains("filename=""DGV_TEST.pdf""" & vbCrLf & "Content-Transfer-Encoding: base64" & vbCrLf & vbCrLf & "JVBERi", sMail)
		oGrid.FindForm().Dispose()
	End Sub

	<Fact>
	Public Sub GridReportVariations_ListOnlyThisReportsOwnByTheirWholeNames()
		Dim oGrid As UltraGrid = NewGrid()
		oGrid.Name = "DGV_ORDERS"
		Directory.CreateDirectory(TorsatraSharedData.GridSsrsForGridsFolder)
		For Each sReport As String In {"DGV_ORDERS", "DGV_ORDERS~By~Region", "DGV_ORDERS_OPEN", "DGV_ORDERS_OPEN~Late"}
			File.WriteAllText(Path.Combine(TorsatraSharedData.GridSsrsForGridsFolder, sReport & ".rdl"), "<Report><DataSets><DataSet Name=""Rows"" /></DataSets></Report>")
		Next

		InfraWinHelper.CreateSsrsReportFromUltraGrid(oGrid)
		Using oViewer As Form = Application.OpenForms.OfType(Of FSsrsReportViewerForGrids)().Single()
			Dim oCombo = DirectCast(oViewer.Controls.Find("ComboReportVariations", True).Single(), UltraWinEditors.UltraComboEditor)

			Assert.Equal({"Main Report", "By~Region"}, oCombo.Items.Cast(Of ValueListItem).Select(Function(i) i.DisplayText).ToArray())
			oCombo.SelectedIndex = 1
			Assert.True(File.Exists(DirectCast(oViewer.Controls.Find("ReportViewer1", True).Single(), Microsoft.Reporting.WinForms.ReportViewer).LocalReport.ReportPath))
		End Using
		oGrid.FindForm().Dispose()
	End Sub

	<Fact>
	Public Sub FormatDgvAndSummaries_FormatsColumnsOnBindingAndSummariesInTheirColumnsFormat()
		Threading.Thread.CurrentThread.CurrentCulture = New CultureInfo("en-US")
		Dim counts As Integer = 0
		Dim oGrid As UltraGrid = NewGrid(False)
		InfraWinHelper.Format_DGV_and_Summaries_Common(oGrid, True, Sub() counts += 1)
		BindRows(oGrid)

		With oGrid.DisplayLayout.Bands(0)
			Assert.Equal("#,##0.00", .Columns("AMOUNT").Format)
			Assert.Equal("d", .Columns("DATE").Format)
			Assert.Equal(HAlign.Right, .Columns("QTY").CellAppearance.TextHAlign)
			DirectCast(oGrid.Tag, TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName = "Sales"
			.Summaries.Add("SAMOUNT", SummaryType.Sum, .Columns("AMOUNT"))
		End With
		InfraWinHelper.Format_DGV_and_Summaries_Common(oGrid, True, Sub() counts += 1)

		Assert.Equal("1,334.50", oGrid.Rows.SummaryValues(0).SummaryText)
		Assert.Equal("Sales", DirectCast(oGrid.Tag, TorsatraUltraGridTagObject).GridFriendlyAndDescriptiveName)
		Assert.Equal(DefaultableBoolean.True, oGrid.DisplayLayout.Override.AllowRowFiltering)
		Assert.Contains("Export to Excel", oGrid.ContextMenuStrip.Items.Cast(Of ToolStripItem).Select(Function(i) i.Text))
		oGrid.DisplayLayout.Bands(0).ColumnFilters("NAME").FilterConditions.Add(FilterComparisionOperator.Equals, "A")
		Assert.Equal(1, counts)
		oGrid.FindForm().Dispose()
	End Sub

	<Fact>
	Public Sub DecryptCommon_DecryptsDesWithTheKeysFirstEightBytesAndAZeroIV()
		Dim sKey As String = "TestKey-for-this-test"
		Dim sEncrypted As String
		Using oDes As New DESCryptoServiceProvider, oStream As New MemoryStream
			Using oCrypto As New CryptoStream(oStream, oDes.CreateEncryptor(Encoding.UTF8.GetBytes(sKey.Substring(0, 8)), New Byte(7) {}), CryptoStreamMode.Write)
				Dim oBytes As Byte() = Encoding.UTF8.GetBytes("plain text 42")
				oCrypto.Write(oBytes, 0, oBytes.Length)
			End Using
			sEncrypted = Convert.ToBase64String(oStream.ToArray())
		End Using

		Assert.Equal("plain text 42", SupportingRoutinesVb.Decrypt_Common(sEncrypted, sKey))
	End Sub

	<Theory>
	<InlineData("", "DOMAIN\ann", "null/empty Visual User Id")>
	<InlineData("ANN", "DOMAIN\bob", "Network Login DOMAIN\bob is duplicated")>
	<InlineData("ANN", "DOMAIN\BOB", "Network Login DOMAIN\bob is duplicated")>
	Public Sub SingleSignOnsSave_RejectsEmptyAndDuplicatedMappingsAndSavesNothing(firstUser As String, firstLogin As String, expectedMessage As String)
		Dim oSSO As New SSO
		oSSO.SSOMappings.Add(New SSOMapping With {.VisualUserId = firstUser, .NetworkLogin = firstLogin})
		oSSO.SSOMappings.Add(New SSOMapping With {.VisualUserId = "BOB", .NetworkLogin = "DOMAIN\bob"})
		Using oForm As New FSingleSignOns With {.oSSO = oSSO, .oAddOnSharedData = New AddOnSharedData With {.SqlDatabasesArray = New String() {}}}
			' No database is named, so the user list fails at once and its message is answered.
			AnswerMessageBoxes(Sub() oForm.Show(), DialogResult.OK)

			Dim texts As List(Of String) = AnswerMessageBoxes(Sub() DirectCast(oForm.Controls.Find("Btn_Save", True).Single(), Button).PerformClick(), DialogResult.OK)

			Assert.Contains(expectedMessage, texts.Single())
		End Using
		Assert.False(File.Exists(TorsatraSharedData.SingleSignOnFilePath))
	End Sub
End Class
