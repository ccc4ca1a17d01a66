Imports Xunit

''' <summary>
''' The Admin and Labs screens: the PDF merge, the module permissions and the application log.
''' </summary>
Public Class AdminTests

    Public Sub New()
        Init()
    End Sub

    <Fact>
    Public Sub PdfZipper_MergesThePickedFilesIntoOnePdf()
        Dim sFolder = Path.Combine(BMScommon.TorsatraSharedData.MainAppFolder, "Zipper")
        Directory.CreateDirectory(sFolder)
        For Each oFile In {("A.pdf", 2), ("B.pdf", 1)}
            Using oPdf As New PdfSharp.Pdf.PdfDocument
                For i = 1 To oFile.Item2
                    oPdf.AddPage()
                Next
                oPdf.Save(Path.Combine(sFolder, oFile.Item1))
            End Using
        Next
        Dim sLastFolder = Global.ZENDEVIK.My.MySettings.Default.LastPDFfolderUsed

        Using oForm As New FPDFzipper, oTimer As New Timer With {.Interval = 100}
            ' Picks both files in the program's file dialog, as the user does.
            AddHandler oTimer.Tick, Sub()
                                        For Each oDialog In Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Text.StartsWith("Select PDF files")).ToList()
                                            Dim oName = oDialog.Controls.OfType(Of ComboBox)().First(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown AndAlso c.GetType() Is GetType(ComboBox))
                                            oName.Text = """" & Path.Combine(sFolder, "A.pdf") & """ """ & Path.Combine(sFolder, "B.pdf") & """"
                                            CType(oDialog.AcceptButton, Button).PerformClick()
                                        Next
                                    End Sub
            oTimer.Start()
            Dim oMessages = MessagesShownBy(Sub()
                                                oForm.Show()
                                                oForm.Btn_BrowseFolder.PerformClick()
                                                oForm.TB_MERGE_PDF_NAME.Text = "Merged.PDF"
                                                oForm.Btn_MergePDF.PerformClick()
                                            End Sub)
            Global.ZENDEVIK.My.MySettings.Default.LastPDFfolderUsed = sLastFolder
            Global.ZENDEVIK.My.MySettings.Default.Save()

            Assert.Contains("view the PDF", Assert.Single(oMessages))
            Assert.Equal(sFolder, oForm.TB_FOLDER.Text)
            Using oMerged = PdfSharp.Pdf.IO.PdfReader.Open(Path.Combine(sFolder, "Merged.pdf"), PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import)
                Assert.Equal(3, oMerged.PageCount)
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub Permissions_AGrantToAnErpUserIsSavedAndOpensOnlyThatModule()
        Sql("INSERT INTO SYSUSERAUTH (NAME) VALUES ('ADM3_ANNA')")
        Sql("INSERT INTO SYSUSERAUTH (NAME) VALUES ('DB_ADM3')")
        Dim sConnection = AppSettings.ConnectionStringSysadmSql
        Dim oGrant As New VelviDex.Settings.Permission With {.Module = VelviDex.Settings.AppModule.Travellers, .UserId = "ADM3_ANNA"}
        Dim bPermissionsCtrol = AppSettings.MainAppSettings.EnablePermissionsCtrol
        AppSettings.MainAppSettings.EnablePermissionsCtrol = True
        Using oForm As New FPermissionCtrl
            Try
                Dim oMessages = MessagesShownBy(Sub()
                                                    oForm.Show()
                                                    oForm.CMBO_USERS.Value = "ADM3_ANNA"
                                                    oForm.Btn_Add_Permission.PerformClick()
                                                    oForm.DGV_PERMISSION_CTRL.Rows.Last().Cells("Module").Value = VelviDex.Settings.AppModule.Travellers
                                                    oForm.Btn_Save.PerformClick()
                                                End Sub)

                Dim oUsers = oForm.CMBO_USERS.Items.Cast(Of Infragistics.Win.ValueListItem)().Select(Function(i) i.DataValue.ToString()).ToList()
                Assert.Contains("ADM3_ANNA", oUsers)
                Assert.DoesNotContain("DB_ADM3", oUsers)
                Assert.Equal({"Config Saved!"}, oMessages)
                Assert.Contains(oGrant, AppSettings.Permissions)
                Assert.True(HAS_PERMISSION_TO_ACCESS_MODULE(VelviDex.Settings.AppModule.Travellers, "ADM3_ANNA"))
                Assert.False(HAS_PERMISSION_TO_ACCESS_MODULE(VelviDex.Settings.AppModule.Invoices, "ADM3_ANNA"))
            Finally
                AppSettings.Permissions.Remove(oGrant)
                AppSettings.MainAppSettings.EnablePermissionsCtrol = bPermissionsCtrol
                AppSettings.ConnectionStringSysadmSql = sConnection
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub Permissions_PickingAUserShowsOnlyThatUsersGrants()
        Sql("INSERT INTO SYSUSERAUTH (NAME) VALUES ('ADM3_CARL')")
        Dim oOther As New VelviDex.Settings.Permission With {.Module = VelviDex.Settings.AppModule.Invoices, .UserId = "ADM3_DORA"}
        Dim oOwn As New VelviDex.Settings.Permission With {.Module = VelviDex.Settings.AppModule.Invoices, .UserId = "ADM3_CARL"}
        AppSettings.Permissions.Add(oOther)
        AppSettings.Permissions.Add(oOwn)
        Using oForm As New FPermissionCtrl
            Try
                Dim oMessages = MessagesShownBy(Sub()
                                                    oForm.Show()
                                                    oForm.CMBO_USERS.Value = "ADM3_CARL"
                                                End Sub)

                Assert.Empty(oMessages)
                Assert.Equal({"ADM3_CARL"}, oForm.DGV_PERMISSION_CTRL.Rows.GetFilteredInNonGroupByRows().Select(Function(r) CStr(r.Cells("UserId").Value)).ToArray())
            Finally
                AppSettings.Permissions.Remove(oOther)
                AppSettings.Permissions.Remove(oOwn)
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub LogReader_ShowsTheLinesTheProgramLogged()
        Dim sLine = "Admin test entry " & Guid.NewGuid().ToString("N")
        LOG_TO_FILE(sLine)

        Using oForm As New FLogReader
            Dim oMessages = MessagesShownBy(Sub() oForm.Show())

            Assert.Empty(oMessages)
            Dim oRow = oForm.DGV_APP_LOG.Rows.Last()
            Assert.Equal(" " & sLine, oRow.Cells("Msg").Value)
            Assert.Equal("SYSADM", oRow.Cells("UserId").Value.ToString().Trim())
            Assert.InRange(CDate(oRow.Cells("EventDateTime").Value), Now.AddMinutes(-1), Now)
            Assert.EndsWith("(" & oForm.DGV_APP_LOG.Rows.Count & ")", oForm.LblDGV_APP_LOG.Text)
        End Using
    End Sub

End Class
