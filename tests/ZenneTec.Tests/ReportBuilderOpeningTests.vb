Imports Infragistics.Win.UltraWinToolbars
Imports ZenneTec

''' <summary>Report builder: it opens without an error box; its tab handler runs once the user changes the tab.</summary>
<Collection("program")>
Public Class ReportBuilderOpeningTests
    <Fact>
    Public Sub ReportBuilder_OpensWithoutAnErrorBox()
        Dim oForm As FReportBuilder = Nothing
        Dim oMessages = ProgramFixture.AnswerMessageBoxes(Sub()
                                                              oForm = New FReportBuilder
                                                              oForm.Show()
                                                          End Sub, "FReportsList")
        Using oForm
            Assert.True(oMessages.Count = 0, String.Join(" | ", oMessages))
            ' The audits tab hides the builder's Save tool.
            oForm.UltraTabControl1.SelectedTab = oForm.UltraTabControl1.Tabs("TAB_AUDITS")
            Dim oSave = oForm.Controls.Find("Ribbon", True).Cast(Of MenuStrip).Single().Items.Cast(Of ToolStripMenuItem).SelectMany(Function(t) t.DropDownItems.Cast(Of ToolStripItem)).First(Function(i) i.Name = "Save")
            Assert.False(CType(oSave.Tag, ToolBase).SharedProps.Visible)
        End Using
    End Sub
End Class
