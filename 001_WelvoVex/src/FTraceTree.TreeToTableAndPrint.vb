' Builds, converts and exports part trace trees on this form. Btn_Build_Tree_Click either seeds a
' forward tree root with part and trace filters and expands it, or passes the backward-tree
' control its connection string, document type, document id and lot/line filter. TREE_TO_TABLE
' flattens the tree named by LastTabSelected into the shared DataTable dt and binds it to
' DGV_EXPORT_TREE, whose caption later becomes the package folder name. CreateDocumentPackage
' needs that table: it copies every file listed in its "Document Reference" column into a fresh
' folder and can merge the PDFs. The expected order is build tree, convert to table, then package.
Option Strict Off
Option Explicit On
Partial Public Class FTraceTree
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills T_ECN for the part, then writes each distinct EC_ID in ascending order on its own line
    ''' in TB_ECN; the box is emptied first, so a failure leaves it blank instead of showing the
    ''' previous part's ECNs.
    ''' </summary>
    Private Sub CHECK_ECN(ByVal oPART As String)
        Try
            TB_ECN.Text = ""
            Dim strTextEcn As String = ""
            Me.T_ECNTableAdapter.Fill(Me.DsPartTracing.T_ECN, oPART)

            ' Distinct runs before the sort so an ECN found on several rows is listed once, e.g.
            ' rows "B","A","B" produce "A" and "B", each followed by CRLF.
            Dim oEC_ID As IEnumerable(Of String) = (From E As DsPartTracing.T_ECNRow
                                                    In Me.DsPartTracing.T_ECN
                                                    Select E.EC_ID).Distinct()

            Dim oSorted = From EC_ID In oEC_ID
                          Order By EC_ID Ascending
                          Select EC_ID

            For Each i In oSorted
                strTextEcn += i.ToString & vbCrLf
            Next
            TB_ECN.Text = strTextEcn
        Catch ex As Exception
            MsgBox("Error while finding ECN's." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' START_BACKWARD_TREE takes no arguments, so every input field on UC_BackwardTree must be
    ''' assigned before it is called.
    ''' </summary>
    Private Sub RUN_BACKWARD_TREE()
        Try
            UC_BackwardTree.oCSTRING_SYSADM_UC_BackwardTree = Me.oCSTRING_SYSADM_TRACE_TREE
            UC_BackwardTree.oDOC_TYPE = OP_DOC_TYPE_BACKWARD_TREE.Value
            UC_BackwardTree.oDOC_ID_INFO = TB_DOC_ID_BACKWARD_TREE.Text

            ' An empty lot/line box gets a default that is written back into the textbox so the
            ' user sees what was used: 1 for document type "CO", otherwise the wildcard "%".
            If TB_LOT_OR_LINE_BACKWARD_TREE.TextLength = 0 Then

                If OP_DOC_TYPE_BACKWARD_TREE.Value = "CO" Then
                    TB_LOT_OR_LINE_BACKWARD_TREE.Text = 1
                Else
                    TB_LOT_OR_LINE_BACKWARD_TREE.Text = "%"
                End If
            End If
            UC_BackwardTree.oLOT_OR_LINE = TB_LOT_OR_LINE_BACKWARD_TREE.Text

            UC_BackwardTree.START_BACKWARD_TREE()
        Catch ex As Exception
            MsgBox("Error while staring Backward tree..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' dt is cleared and rebound rather than set to Nothing, so the export grid shows an empty
    ''' table and CreateDocumentPackage reports that there are no rows.
    ''' </summary>
    Private Sub CLEAR_DATA()
        TREE_FORWARD.Nodes.Clear()
        Me.DsPartTracing.Clear()
        If IsNothing(dt) = False Then
            dt.Clear()
            DGV_EXPORT_TREE.DataSource = dt
        End If
    End Sub
    ''' <summary>
    ''' Writes one row per visible node in display order into a new dt, then binds and formats the
    ''' export grid and switches to its tab; nodes under collapsed parents are not reached because
    ''' the walk follows NextVisibleNode.
    ''' </summary>
    Private Sub TREE_TO_TABLE()

        Try
            ' A fresh table each time means columns from a previously converted tree do not
            ' linger; if the method exits early for an empty tree, dt stays this new empty table.
            If IsNothing(dt) = False Then dt = Nothing
            dt = New DataTable

            Dim oTREE As Infragistics.Win.UltraWinTree.UltraTree
            ' LastTabSelected, not the current tab, picks the source, so converting while on the
            ' export tab uses the tree tab visited last.
            Select Case LastTabSelected
                Case "Tab_ForwardTree"
                    If TREE_FORWARD.GetNodeCount(True) = 0 Then
                        MsgBox("The selected tree is empty.", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If
                    oTREE = TREE_FORWARD
                    DGV_EXPORT_TREE.Text = "Forward Trace Tree for part " + TB_PART.Text

                Case "Tab_BackwardTree"

                    ' If the backward tree control is not found on its tab page, nothing is
                    ' converted and no message is shown.
                    If IsNothing(UltraTabControl1.Tabs("Tab_BackwardTree").TabPage.Controls("UC_BackwardTree")) Then
                        Exit Sub
                    End If

                    oTREE = TryCast(UltraTabControl1.Tabs("Tab_BackwardTree").TabPage.Controls("UC_BackwardTree"), UC_BackwardTree).TREE
                    If oTREE.GetNodeCount(True) = 0 Then
                        MsgBox("The selected tree is empty.", MsgBoxStyle.Information, "TORSATRA365")
                        Exit Sub
                    End If

                    ' This caption is also the source of the folder name built in
                    ' CreateDocumentPackage.
                    DGV_EXPORT_TREE.Text = "Backward Trace Tree - " + TB_DOC_ID_BACKWARD_TREE.Text + "-Lot " + TB_LOT_OR_LINE_BACKWARD_TREE.Text
                Case Else
                    MsgBox("Please select a tab containing a Trace Tree and try again.", MsgBoxStyle.Information, "TORSATRA365")
                    Exit Sub
            End Select

            ' oIcon and oAppearance carry each node's first left image and its appearance object,
            ' typed Object because they hold UI objects rather than data.
            Dim col_Icon As New DataColumn()
            col_Icon.ColumnName = "oIcon"
            col_Icon.DataType = System.Type.GetType("System.Object")
            col_Icon.Caption = "Icon"
            dt.Columns.Add(col_Icon)

            Dim col_App As New DataColumn()
            col_App.ColumnName = "oAppearance"
            col_App.DataType = System.Type.GetType("System.Object")
            col_App.Caption = "App"
            dt.Columns.Add(col_App)

            Dim enumerator As Infragistics.Win.UltraWinTree.TreeColumnsCollection.UltraTreeNodeColumnEnumerator = oTREE.ColumnSettings.RootColumnSet.Columns.GetEnumerator()
            Do While enumerator.MoveNext()
                Dim col As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = enumerator.Current
                ' NodeType is not exported; SetOrdinal moves each column to its tree index,
                ' pushing the two helper columns right, e.g. tree columns at 0 and 1 give ordinals
                ' A,B,oIcon,oAppearance.
                If col.Key <> "NodeType" Then
                    Dim column As New DataColumn()
                    column.ColumnName = col.Key
                    column.DataType = col.DataType
                    column.Caption = col.Text
                    dt.Columns.Add(column)
                    column.SetOrdinal(col.Index)
                End If
            Loop

            ' The post-test loop handles the first root before checking for Nothing, which relies
            ' on the non-empty tree check above.
            Dim n As Infragistics.Win.UltraWinTree.UltraTreeNode = oTREE.Nodes(0)
            Do
                Dim dr As DataRow = dt.NewRow()

                If n.LeftImages.Count > 0 Then dr("oIcon") = n.LeftImages(0)
                dr("oAppearance") = n.Override.NodeAppearance

                Dim cell As Infragistics.Win.UltraWinTree.TreeNodeCellsCollection.UltraTreeNodeCellEnumerator = n.Cells.GetEnumerator()
                Do While cell.MoveNext()
                    Dim oucell As Infragistics.Win.UltraWinTree.UltraTreeNodeCell = cell.Current
                    ' Only cells whose key has a matching dt column are copied; Nothing values are
                    ' skipped and stay DBNull.
                    If dr.Table.Columns.Contains(oucell.Key) = True Then
                        If IsNothing(oucell.Value) = False Then
                            If oucell.Key = "NodeTypeStr" Then  'Remove indentation of NodeTypeStr
                                If Not CHK_DO_NOT_INDENT_NODE_TYPE.Checked Then
                                    ' Indents by four spaces per level, e.g. a node at Level 2
                                    ' gets eight leading spaces, so the hierarchy stays readable
                                    ' in the flat table; the checkbox turns this off.
                                    dr(oucell.Key) = Space(n.Level * 4) & oucell.Value
                                Else
                                    dr(oucell.Key) = oucell.Value
                                End If
                            Else
                                dr(oucell.Key) = oucell.Value
                            End If
                        End If
                    End If
                Loop
                dt.Rows.Add(dr)
                n = n.NextVisibleNode
            Loop While IsNothing(n) = False

            DGV_EXPORT_TREE.DataSource = dt
            DGV_EXPORT_TREE.DisplayLayout.Bands(0).Columns("oAppearance").Hidden = True

            If DGV_EXPORT_TREE.Rows.Count > 0 Then
                For i As Integer = 0 To DGV_EXPORT_TREE.Rows.Count - 1
                    ' Each grid row's NodeTypeStr cell shows the image held in its oIcon cell, or
                    ' none when TryCast returns Nothing; without a NodeTypeStr column the catch
                    ' below reports the error.
                    DGV_EXPORT_TREE.DisplayLayout.Rows(i).Cells("NodeTypeStr").Appearance.Image = TryCast(DGV_EXPORT_TREE.DisplayLayout.Rows(i).Cells("oIcon").Value, Image)
                Next
            End If

            TorroRo.InfraWinHelper.Format_DGV_and_Summaries_Common(DGV_EXPORT_TREE, True)

            ' This second pass runs after the common formatting call, so these tree column back
            ' colours are the last ones assigned to matching grid columns.
            Dim enumerator1 As Infragistics.Win.UltraWinTree.TreeColumnsCollection.UltraTreeNodeColumnEnumerator = oTREE.ColumnSettings.RootColumnSet.Columns.GetEnumerator()
            Do While enumerator1.MoveNext()
                Dim col As Infragistics.Win.UltraWinTree.UltraTreeNodeColumn = enumerator1.Current
                If DGV_EXPORT_TREE.DisplayLayout.Bands(0).Columns.Exists(col.Key) = True Then
                    DGV_EXPORT_TREE.DisplayLayout.Bands(0).Columns(col.Key).CellAppearance.BackColor = col.CellAppearance.BackColor
                End If
            Loop

            ' The count is of rows passing any grid filter, excluding group-by rows.
            LBL_DGV_EXPORT_TREE_ROWS.Text = "Total rows number: " & DGV_EXPORT_TREE.Rows.FilteredInNonGroupByRowCount
            LBL_DGV_EXPORT_TREE_ROWS.Refresh()

            UltraTabControl1.SelectedTab = UltraTabControl1.Tabs("Tab_ExportExcel")
        Catch ex As Exception
            MsgBox("Error while converting tree to table" & vbCrLf & ex.Message, MsgBoxStyle.Information, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Margins and paper size are in hundredths of an inch, so 25 is a quarter inch, the top margin
    ''' half an inch, and 850 by 1400 is 8.5 by 14 inches; the Using blocks dispose the document and
    ''' dialog after the modal preview closes.
    ''' </summary>
    Private Sub PRINT_TREE(oTREE_PRINT As Infragistics.Win.UltraWinTree.UltraTree)
        Try
            Using document As New Infragistics.Win.UltraWinTree.UltraTreePrintDocument()
                document.Tree = oTREE_PRINT
                document.DefaultPageSettings.Landscape = True

                document.DefaultPageSettings.Margins.Left = 25
                document.DefaultPageSettings.Margins.Right = 25
                document.DefaultPageSettings.Margins.Top = 50
                document.DefaultPageSettings.Margins.Bottom = 25

                Dim paperSize As New Printing.PaperSize("Legal", 850, 1400)
                paperSize.PaperName = Printing.PaperKind.Legal
                document.DefaultPageSettings.PaperSize = paperSize

                Using ppd As New Infragistics.Win.Printing.UltraPrintPreviewDialog()

                    ppd.AutoSize = True
                    ppd.ThumbnailAreaVisible = False
                    ppd.Width = 850
                    ppd.Document = document
                    ppd.ShowDialog()
                End Using
            End Using

        Catch ex As Exception
            MsgBox("Error while printing..." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds CMBO_TRACE from TRACES_FOR_PART: an "All" entry with value "%" followed by one
    ''' entry per trace ID, or a single "No traces found" entry with value "-" when the fill returns
    ''' nothing.
    ''' </summary>
    Private Sub FIND_TRACES_FOR_PART_FOR_TRACE_COMBO()

        Try
            LBL_NOW_DOING.Text = "Finding traces for selected part. Please wait..."
            LBL_NOW_DOING.Refresh()

            LBL_TOT_TRACES_FOUND.Text = ""
            LBL_TOT_TRACES_FOUND.Refresh()

            Dim oFIND_PART As String
            If TB_PART.Text.Length < 1 Then
                oFIND_PART = ""
            Else
                oFIND_PART = TB_PART.Text
            End If

            CMBO_TRACE.Items.Clear()
            Me.DsPartTracing.TRACES_FOR_PART.Clear()

            Me.TRACES_FOR_PARTTableAdapter.Fill(Me.DsPartTracing.TRACES_FOR_PART, oFIND_PART)


            If Me.DsPartTracing.TRACES_FOR_PART.Count > 0 Then

                CMBO_TRACE.Items.Add("%", "All")

                For i = 0 To Me.DsPartTracing.TRACES_FOR_PART.Count - 1
                    CMBO_TRACE.Items.Add(Me.DsPartTracing.TRACES_FOR_PART.Item(i).ID, Me.DsPartTracing.TRACES_FOR_PART.Item(i).ID)

                Next

            Else
                CMBO_TRACE.Items.Add("-", "No traces found")
            End If

            ' Item 0 is either "All" or the "-" entry; Btn_Build_Tree_Click treats "%" as no trace
            ' filter but passes "-" through as a trace ID.
            CMBO_TRACE.SelectedItem = CMBO_TRACE.Items(0)
            ' One is subtracted for the first entry in both cases, e.g. 3 traces give 4 items and
            ' "3", none gives 1 item and "0".
            LBL_TOT_TRACES_FOUND.Text = "Total Traces found: " & CMBO_TRACE.Items.Count - 1
            LBL_TOT_TRACES_FOUND.Refresh()

            LBL_NOW_DOING.Text = ""
            LBL_NOW_DOING.Refresh()

        Catch ex As Exception
            MsgBox("Error while finding traces for Part" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try

    End Sub

    ''' <summary>
    ''' Resizes the forward tree's columns only.
    ''' </summary>
    Private Sub BtnResizeColumns_Click(sender As Object, e As EventArgs) Handles BtnResizeColumns.Click
        TREE_FORWARD.ResizeAllColumns()
    End Sub

    ''' <summary>
    ''' Shows the VisibleText column in button style when the bound table has it.
    ''' </summary>
    Private Sub DGV_EXPORT_TREE_InitializeLayout(sender As Object, e As Infragistics.Win.UltraWinGrid.InitializeLayoutEventArgs) Handles DGV_EXPORT_TREE.InitializeLayout

        If DGV_EXPORT_TREE.DisplayLayout.Bands(0).Columns.Exists("VisibleText") Then
            DGV_EXPORT_TREE.DisplayLayout.Bands(0).Columns("VisibleText").Style = Infragistics.Win.UltraWinGrid.ColumnStyle.Button
        End If

    End Sub
    ''' <summary>
    ''' Records the tab key in LastTabSelected and enables node search only on tree tabs; an unknown
    ''' key leaves both unchanged, settings are saved on every call and any exception is ignored.
    ''' </summary>
    Private Sub ENABLE_DISSABLE_BUTTOMS()
        Try
            Select Case UltraTabControl1.SelectedTab.Key
                Case "Tab_ForwardTree"
                    Btn_Find_Text_in_Node.Enabled = True
                    LastTabSelected = "Tab_ForwardTree"
                Case "Tab_BackwardTree"
                    Btn_Find_Text_in_Node.Enabled = True
                    LastTabSelected = "Tab_BackwardTree"
                Case "Tab_ExportExcel"
                    Btn_Find_Text_in_Node.Enabled = False
                    LastTabSelected = "Tab_ExportExcel"
            End Select
            My.Settings.Save()
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Each "Document Reference" cell may hold several full paths separated by line breaks; the
    ''' checks require a converted table with rows and that column.
    ''' </summary>
    Private Sub CreateDocumentPackage()
        Try
            If IsNothing(dt) Then
                MsgBox("This is no data to process.  " & vbCrLf & "Please create a trace tree and try again." & vbCrLf & "Don't forget to press the Tree to Table button.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            If dt.Rows.Count = 0 Then
                MsgBox("This is no data to process.  " & vbCrLf & "Please create a trace tree and try again" & vbCrLf & "Don't forget to press the Tree to Table button.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If
            If Not dt.Columns.Contains("Document Reference") Then
                MsgBox("There is no 'Document Reference' column in the selected Trace Tree. " & vbCrLf & vbCrLf & "Please create a new rule with the Logic Extender adding a field called 'Document Reference' and try again." & vbCrLf & "This field must contain the complete path and name (with extension) to the documents." & vbCrLf & vbCrLf & "Check the Online help for additional details.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim oXPACK_TYPE As String
            ' The grid caption becomes the folder name with ":" made a space and "/", "." and "\"
            ' made "_", e.g. "Backward Trace Tree - CO1.2-Lot 1" becomes "Backward Trace Tree -
            ' CO1_2-Lot 1".
            Dim oMAIN_TARGET_NAME As String = DGV_EXPORT_TREE.Text.Replace(":", " ").Replace("/", "_").Replace(".", "_").Replace("\", "_")
            Dim oTARGET_FOLDER As String = AppSettings.MainAppSettings.TraceTreeDocumentPackagesCompleteFolderPath & "\" & oMAIN_TARGET_NAME

            ' An existing folder is deleted with its contents so the package holds only this run's
            ' files.
            If IO.Directory.Exists(oTARGET_FOLDER) = True Then
                IO.Directory.Delete(oTARGET_FOLDER, True)
            End If

            If IO.Directory.Exists(oTARGET_FOLDER) = False Then
                IO.Directory.CreateDirectory(oTARGET_FOLDER)
            End If

            Dim ListOfPdfDocs As New List(Of String)
            For i As Integer = 0 To dt.Rows.Count - 1
                If IsDBNull(dt(i)("Document Reference")) = False Then
                    ' Splitting on both CR and LF with empty entries removed turns "a.pdf" CRLF
                    ' "b.pdf" into two paths and drops blank lines; every path is copied, PDF or
                    ' not.
                    For Each oSinglepath As String In CStr(dt(i)("Document Reference")).Split(vbCrLf.ToCharArray, StringSplitOptions.RemoveEmptyEntries)
                        oXPACK_TYPE = oSinglepath
                        CopyFile(oTARGET_FOLDER, oXPACK_TYPE)

                        ' The test is a case-insensitive suffix match on the source path, and the
                        ' file must exist.
                        If oXPACK_TYPE.ToUpper.EndsWith("PDF") = True AndAlso IO.File.Exists(oXPACK_TYPE) Then
                            ' A PDF referenced by several rows is merged once, in first-seen
                            ' order.
                            If Not ListOfPdfDocs.Contains(oXPACK_TYPE) Then
                                ListOfPdfDocs.Add(oXPACK_TYPE)
                            End If
                        End If
                    Next
                End If
            Next

            ' The prompt appears even when no PDFs were found; merging happens only with at least
            ' one, and the folder is opened either way.
            If MsgBox("Documents copied to " & oTARGET_FOLDER & vbCrLf & vbCrLf & "Would you like to merge all PDF files?", MsgBoxStyle.YesNo, "TORSATRA365") = MsgBoxResult.Yes Then
                If ListOfPdfDocs.Count > 0 Then
                    MergePdfFiles(ListOfPdfDocs, oTARGET_FOLDER & "\" & oMAIN_TARGET_NAME & " Combined PDF Files" & ".pdf")
                End If
            End If
            Process.Start(oTARGET_FOLDER)
        Catch ex As Exception
            MsgBox("Error while creating Document Package" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' A missing source is reported and skipped so the rest of the package is still built; only the
    ''' file name is kept, so two sources with the same name overwrite each other.
    ''' </summary>
    Private Sub CopyFile(destinationFolder As String, completePathWithName As String)
        Try
            If Not IO.File.Exists(completePathWithName) Then
                MsgBox("File " & completePathWithName & " does not exist", MsgBoxStyle.Exclamation, "TORSATRA365")
                Exit Sub
            End If

            Dim source As New IO.FileInfo(completePathWithName)
            source.CopyTo(IO.Path.Combine(destinationFolder, source.Name), True)
        Catch ex As Exception
            MsgBox("Error while copying file to destination folder" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' Merges the source files in list order and saves the result into the package folder; errors
    ''' are shown, not rethrown.
    ''' </summary>
    Private Sub MergePdfFiles(oListOfPDFDocs As List(Of String), oCompleteFileNamePdfMergedDocs As String)
        Try
            Dim pdfdoc As New Syncfusion.Pdf.PdfDocument()

            Dim pdf As Syncfusion.Pdf.PdfDocumentBase = Syncfusion.Pdf.PdfDocumentBase.Merge(oListOfPDFDocs.ToArray)

            pdf.Save(oCompleteFileNamePdfMergedDocs)

        Catch ex As Exception
            MsgBox("Error while merging PDF files." & vbCrLf & ex.Message, MsgBoxStyle.Critical, "TORSATRA365")
        End Try
    End Sub

    ''' <summary>
    ''' "F" rebuilds the forward tree from a new root whose PART_ID, TRACE_ID and NodeTypeStr cells
    ''' are set before EXPAND_ALL_TREE receives it; "B" starts the backward tree.
    ''' </summary>
    Private Sub Btn_Build_Tree_Click(sender As Object, e As EventArgs) Handles Btn_Build_Tree.Click

        Select Case OP_FORWARD_OR_BACKWARD.Value
            Case "F"
                CLEAR_DATA()

                Dim root As New Infragistics.Win.UltraWinTree.UltraTreeNode
                root.Text = TB_PART.Text
                root.Key = "oRoot"
                TREE_FORWARD.Nodes.Add(root)

                Dim oTRACE_ID As String
                ' Or evaluates both sides; an empty combo text or the "All" value gives the
                ' wildcard "%".
                If CMBO_TRACE.Text.Length < 1 Or CMBO_TRACE.Value = "%" Then
                    oTRACE_ID = "%"
                Else
                    oTRACE_ID = CMBO_TRACE.Value
                End If
                root.Cells("PART_ID").Value = TB_PART.Text
                root.Cells("TRACE_ID").Value = oTRACE_ID
                root.Cells("NodeTypeStr").Value = "Top Level"

                EXPAND_ALL_TREE(root)
                TREE_FORWARD.ResizeAllColumns()

            Case "B"
                RUN_BACKWARD_TREE()
        End Select
    End Sub

    ''' <summary>
    ''' Marks each node whose text contains the search text, ignoring case, in yellow-green and all
    ''' others transparent; empty search text matches every node.
    ''' </summary>
    Private Sub Btn_Find_Text_in_Node_Click(sender As Object, e As EventArgs) Handles Btn_Find_Text_in_Node.Click
        Try
            Dim oTREE As Infragistics.Win.UltraWinTree.UltraTree = Nothing
            If UltraTabControl1.SelectedTab.Key = "Tab_ForwardTree" Then
                If TREE_FORWARD.GetNodeCount(True) = 0 Then
                    Exit Sub
                End If
                oTREE = TREE_FORWARD
            End If

            ' On the backward tab the tree comes from the user control if present; otherwise oTREE
            ' stays Nothing and the message below is shown, while an empty forward tree exits
            ' silently.
            If UltraTabControl1.SelectedTab.Key = "Tab_BackwardTree" AndAlso IsNothing(UltraTabControl1.Tabs("Tab_BackwardTree").TabPage.Controls("UC_BackwardTree")) = False Then
                oTREE = TryCast(UltraTabControl1.Tabs("Tab_BackwardTree").TabPage.Controls("UC_BackwardTree"), UC_BackwardTree).TREE
            End If

            If IsNothing(oTREE) = True Then
                MsgBox("No Tree to search..." & vbCrLf & "Please select a tab containing a Trace Tree and try again.", MsgBoxStyle.Information, "TORSATRA365")
                Exit Sub
            End If

            Dim itemCount As Integer = 1
            Dim n As Infragistics.Win.UltraWinTree.UltraTreeNode = oTREE.Nodes(0)
            Do
                ' Resetting first clears highlights left by an earlier search.
                n.Override.ResetAppearances()

                If n.Text.ToString.ToUpper.Contains(TB_FIND_PART_IN_NODE.Text.ToUpper) Then
                    n.Override.NodeAppearance.BackColor = Color.GreenYellow
                Else
                    n.Override.NodeAppearance.BackColor = Color.Transparent
                End If

                LBL_NOW_DOING.Text = "Checking node: " & itemCount
                LBL_NOW_DOING.Refresh()

                itemCount = itemCount + 1

                ' Expanding before moving on makes each node's children visible, so
                ' NextVisibleNode visits them next and the whole tree ends up expanded and
                ' searched.
                n.ExpandAll()

                n = n.NextVisibleNode
            Loop While IsNothing(n) = False
            LBL_NOW_DOING.Text = ""
            LBL_NOW_DOING.Refresh()

        Catch ex As Exception

        End Try

    End Sub

End Class
