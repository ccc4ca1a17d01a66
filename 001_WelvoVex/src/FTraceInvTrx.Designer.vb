<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTraceInvTrx
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("TRACE_INV_TRANS_FOR_UPDATE", -1)
        Dim UltraGridColumn60 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("ROWID")
        Dim Appearance53 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRACE_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRANSACTION_ID")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("QTY")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CREATE_DATE")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("COSTED_QTY")
        Dim SummarySettings1 As Infragistics.Win.UltraWinGrid.SummarySettings = New Infragistics.Win.UltraWinGrid.SummarySettings("", Infragistics.Win.UltraWinGrid.SummaryType.Sum, Nothing, "QTY", 4, True, "TRACE_INV_TRANS_FOR_UPDATE", 0, Infragistics.Win.UltraWinGrid.SummaryPosition.UseSummaryPositionColumn, Nothing, -1, False)
        Dim Appearance52 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BtnSave = New Infragistics.Win.Misc.UltraButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnRefresh = New Infragistics.Win.Misc.UltraButton()
        Me.TB_PART_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_TRACE_ID = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DGV_TRACE_INV_TRX = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.TRACE_INV_TRANS_FOR_UPDATEBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsTraceFix = New WelvoVex.DsTraceFix()
        Me.UltraGridFilterUIProvider1 = New Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider(Me.components)
        Me.TRACE_INV_TRANS_FOR_UPDATETableAdapter = New WelvoVex.DsTraceFixTableAdapters.TRACE_INV_TRANS_FOR_UPDATETableAdapter()
        Me.TableAdapterManager = New WelvoVex.DsTraceFixTableAdapters.TableAdapterManager()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.TB_PART_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_TRACE_ID, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_TRACE_INV_TRX, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TRACE_INV_TRANS_FOR_UPDATEBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsTraceFix, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'UltraPanel1
        '
        '
        'UltraPanel1.ClientArea
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label3)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnSave)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnRefresh)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TB_PART_ID)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label2)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.TB_TRACE_ID)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1184, 90)
        Me.UltraPanel1.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Maroon
        Me.Label3.Location = New System.Drawing.Point(12, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(712, 34)
        Me.Label3.TabIndex = 21
        Me.Label3.Text = "Warning: This window has full read/write/delete access to Trace Inventory Transa" & _
    "ctions records. " & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "Deletions cannot be undone. Use with extreme caution." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'BtnSave
        '
        Me.BtnSave.Location = New System.Drawing.Point(531, 57)
        Me.BtnSave.Name = "BtnSave"
        Me.BtnSave.Size = New System.Drawing.Size(75, 23)
        Me.BtnSave.TabIndex = 20
        Me.BtnSave.Text = "Save"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(38, 13)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "Part Id"
        '
        'BtnRefresh
        '
        Me.BtnRefresh.Location = New System.Drawing.Point(450, 57)
        Me.BtnRefresh.Name = "BtnRefresh"
        Me.BtnRefresh.Size = New System.Drawing.Size(75, 23)
        Me.BtnRefresh.TabIndex = 18
        Me.BtnRefresh.Text = "Refresh"
        '
        'TB_PART_ID
        '
        Me.TB_PART_ID.Location = New System.Drawing.Point(61, 58)
        Me.TB_PART_ID.Name = "TB_PART_ID"
        Me.TB_PART_ID.Size = New System.Drawing.Size(145, 21)
        Me.TB_PART_ID.TabIndex = 17
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Location = New System.Drawing.Point(235, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 13)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "Trace Id"
        '
        'TB_TRACE_ID
        '
        Me.TB_TRACE_ID.Location = New System.Drawing.Point(289, 58)
        Me.TB_TRACE_ID.Name = "TB_TRACE_ID"
        Me.TB_TRACE_ID.Size = New System.Drawing.Size(145, 21)
        Me.TB_TRACE_ID.TabIndex = 14
        '
        'DGV_TRACE_INV_TRX
        '
        Me.DGV_TRACE_INV_TRX.DataSource = Me.TRACE_INV_TRANS_FOR_UPDATEBindingSource
        Me.DGV_TRACE_INV_TRX.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn60.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        Appearance53.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        UltraGridColumn60.CellAppearance = Appearance53
        UltraGridColumn60.Header.VisiblePosition = 0
        UltraGridColumn60.Width = 105
        UltraGridColumn1.Header.VisiblePosition = 1
        UltraGridColumn1.Width = 282
        UltraGridColumn2.Header.VisiblePosition = 2
        UltraGridColumn2.Width = 173
        UltraGridColumn3.Header.VisiblePosition = 3
        UltraGridColumn3.Width = 142
        UltraGridColumn4.Header.VisiblePosition = 4
        UltraGridColumn4.Width = 136
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Width = 169
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Width = 156
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn60, UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6})
        UltraGridBand1.Override.AllowMultiCellOperations = Infragistics.Win.UltraWinGrid.AllowMultiCellOperation.All
        Appearance52.TextHAlignAsString = "Right"
        SummarySettings1.Appearance = Appearance52
        UltraGridBand1.Summaries.AddRange(New Infragistics.Win.UltraWinGrid.SummarySettings() {SummarySettings1})
        Me.DGV_TRACE_INV_TRX.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_TRACE_INV_TRX.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_TRACE_INV_TRX.DisplayLayout.Override.SummaryDisplayArea = Infragistics.Win.UltraWinGrid.SummaryDisplayAreas.BottomFixed
        Me.DGV_TRACE_INV_TRX.DisplayLayout.Override.SummaryFooterCaptionVisible = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_TRACE_INV_TRX.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_TRACE_INV_TRX.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_TRACE_INV_TRX.Location = New System.Drawing.Point(0, 90)
        Me.DGV_TRACE_INV_TRX.Name = "DGV_TRACE_INV_TRX"
        Me.DGV_TRACE_INV_TRX.Size = New System.Drawing.Size(1184, 471)
        Me.DGV_TRACE_INV_TRX.TabIndex = 1
        Me.DGV_TRACE_INV_TRX.Text = "Trace Inventory Transactions"
        '
        'TRACE_INV_TRANS_FOR_UPDATEBindingSource
        '
        Me.TRACE_INV_TRANS_FOR_UPDATEBindingSource.DataMember = "TRACE_INV_TRANS_FOR_UPDATE"
        Me.TRACE_INV_TRANS_FOR_UPDATEBindingSource.DataSource = Me.DsTraceFix
        '
        'DsTraceFix
        '
        Me.DsTraceFix.DataSetName = "DsTraceFix"
        Me.DsTraceFix.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        '
        'TRACE_INV_TRANS_FOR_UPDATETableAdapter
        '
        Me.TRACE_INV_TRANS_FOR_UPDATETableAdapter.ClearBeforeFill = True
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.TRACE_INV_TRANS_FOR_UPDATETableAdapter = Me.TRACE_INV_TRANS_FOR_UPDATETableAdapter
        Me.TableAdapterManager.UpdateOrder = WelvoVex.DsTraceFixTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'FTraceInvTrx
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1184, 561)
        Me.Controls.Add(Me.DGV_TRACE_INV_TRX)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Name = "FTraceInvTrx"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trace Inventory Transactions"
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.TB_PART_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_TRACE_ID, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_TRACE_INV_TRX, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TRACE_INV_TRANS_FOR_UPDATEBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsTraceFix, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TB_TRACE_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BtnRefresh As Infragistics.Win.Misc.UltraButton
    Friend WithEvents TB_PART_ID As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents DGV_TRACE_INV_TRX As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DsTraceFix As WelvoVex.DsTraceFix
    Friend WithEvents TRACE_INV_TRANS_FOR_UPDATEBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents TRACE_INV_TRANS_FOR_UPDATETableAdapter As WelvoVex.DsTraceFixTableAdapters.TRACE_INV_TRANS_FOR_UPDATETableAdapter
    Friend WithEvents TableAdapterManager As WelvoVex.DsTraceFixTableAdapters.TableAdapterManager
    Friend WithEvents BtnSave As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents UltraGridFilterUIProvider1 As Infragistics.Win.SupportDialogs.FilterUIProvider.UltraGridFilterUIProvider
End Class
