<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FTraceTreeTransDetails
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
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("SOUR_FOR_PART_AND_TRACE", -1)
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PART_ID")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TRACE_ID")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_WORKORDER_TYPE")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_WORKORDER_BASE_ID")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_WORKORDER_LOT_ID")
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_WORKORDER_SPLIT_ID")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_CUST_ORDER_ID")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_CUST_ORDER_LINE_NO")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_PURC_ORDER_ID")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_PURC_ORDER_LINE_NO")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_IBT_ID")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_IBT_LINE_NO")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_TRX_TYPE_STRG")
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_TRANSACTION_DATE")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_WORKORDER_SUB_ID")
        Dim UltraGridColumn16 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_QTY")
        Dim UltraGridColumn17 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("SOUR_TRANSACTION_ID")
        Dim UltraGridColumn18 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("IsCoProduct")
        Me.LBL_PART_ID = New System.Windows.Forms.Label()
        Me.LBL_TRACE_ID = New System.Windows.Forms.Label()
        Me.TB_PART = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.TB_TRACE = New Infragistics.Win.UltraWinEditors.UltraTextEditor()
        Me.DGV_SOURCE_TRANS_DETAILS = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.SOUR_FOR_PART_AND_TRACEBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.DsTree = New WelvoVex.DsTree()
        Me.SOUR_FOR_PART_AND_TRACETableAdapter = New WelvoVex.DsTreeTableAdapters.SOUR_FOR_PART_AND_TRACETableAdapter()
        Me.TableAdapterManager = New WelvoVex.DsTreeTableAdapters.TableAdapterManager()
        CType(Me.TB_PART, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TB_TRACE, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DGV_SOURCE_TRANS_DETAILS, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SOUR_FOR_PART_AND_TRACEBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.DsTree, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        'LBL_PART_ID
        Me.LBL_PART_ID.AutoSize = True
        Me.LBL_PART_ID.Location = New System.Drawing.Point(80, 15)
        Me.LBL_PART_ID.Name = "LBL_PART_ID"
        Me.LBL_PART_ID.Size = New System.Drawing.Size(38, 13)
        Me.LBL_PART_ID.TabIndex = 0
        Me.LBL_PART_ID.Text = "Part Id"
        'LBL_TRACE_ID
        Me.LBL_TRACE_ID.AutoSize = True
        Me.LBL_TRACE_ID.Location = New System.Drawing.Point(71, 42)
        Me.LBL_TRACE_ID.Name = "LBL_TRACE_ID"
        Me.LBL_TRACE_ID.Size = New System.Drawing.Size(47, 13)
        Me.LBL_TRACE_ID.TabIndex = 1
        Me.LBL_TRACE_ID.Text = "Trace Id"
        'TB_PART
        Me.TB_PART.Location = New System.Drawing.Point(124, 11)
        Me.TB_PART.Name = "TB_PART"
        Me.TB_PART.Size = New System.Drawing.Size(168, 21)
        Me.TB_PART.TabIndex = 2
        'TB_TRACE
        Me.TB_TRACE.Location = New System.Drawing.Point(124, 38)
        Me.TB_TRACE.Name = "TB_TRACE"
        Me.TB_TRACE.Size = New System.Drawing.Size(168, 21)
        Me.TB_TRACE.TabIndex = 3
        'DGV_SOURCE_TRANS_DETAILS
        Me.DGV_SOURCE_TRANS_DETAILS.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.DGV_SOURCE_TRANS_DETAILS.DataSource = Me.SOUR_FOR_PART_AND_TRACEBindingSource
        Me.DGV_SOURCE_TRANS_DETAILS.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn1.Header.Caption = "Part"
        UltraGridColumn1.Header.VisiblePosition = 0
        UltraGridColumn1.Width = 43
        UltraGridColumn2.Header.Caption = "Trace"
        UltraGridColumn2.Header.VisiblePosition = 1
        UltraGridColumn2.Width = 72
        UltraGridColumn3.Header.VisiblePosition = 3
        UltraGridColumn3.Hidden = True
        UltraGridColumn4.Header.Caption = "WO"
        UltraGridColumn4.Header.VisiblePosition = 4
        UltraGridColumn4.Width = 79
        UltraGridColumn5.Header.Caption = "Lot"
        UltraGridColumn5.Header.VisiblePosition = 5
        UltraGridColumn5.Width = 49
        UltraGridColumn6.Header.Caption = "Split"
        UltraGridColumn6.Header.VisiblePosition = 6
        UltraGridColumn6.Width = 43
        UltraGridColumn7.Header.Caption = "Cust Ord"
        UltraGridColumn7.Header.VisiblePosition = 8
        UltraGridColumn7.Width = 77
        UltraGridColumn8.Header.Caption = "CO Ln"
        UltraGridColumn8.Header.VisiblePosition = 9
        UltraGridColumn8.Width = 41
        UltraGridColumn9.Header.Caption = "PO"
        UltraGridColumn9.Header.VisiblePosition = 10
        UltraGridColumn9.Width = 77
        UltraGridColumn10.Header.Caption = "PO Ln"
        UltraGridColumn10.Header.VisiblePosition = 11
        UltraGridColumn10.Width = 45
        UltraGridColumn11.Header.Caption = "IBT"
        UltraGridColumn11.Header.VisiblePosition = 12
        UltraGridColumn11.Width = 81
        UltraGridColumn12.Header.Caption = "IBT Ln"
        UltraGridColumn12.Header.VisiblePosition = 13
        UltraGridColumn12.Width = 37
        UltraGridColumn13.Header.Caption = "Trx Type"
        UltraGridColumn13.Header.VisiblePosition = 2
        UltraGridColumn13.Width = 77
        UltraGridColumn14.Header.Caption = "Trx Date"
        UltraGridColumn14.Header.VisiblePosition = 14
        UltraGridColumn14.Width = 67
        UltraGridColumn15.Header.Caption = "Sub"
        UltraGridColumn15.Header.VisiblePosition = 7
        UltraGridColumn15.Width = 36
        UltraGridColumn16.Header.Caption = "Qty"
        UltraGridColumn16.Header.VisiblePosition = 15
        UltraGridColumn16.Width = 61
        UltraGridColumn17.Header.Caption = "Trx #"
        UltraGridColumn17.Header.VisiblePosition = 16
        UltraGridColumn17.Width = 51
        UltraGridColumn18.Header.VisiblePosition = 17
        UltraGridColumn18.Width = 93
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn1, UltraGridColumn2, UltraGridColumn3, UltraGridColumn4, UltraGridColumn5, UltraGridColumn6, UltraGridColumn7, UltraGridColumn8, UltraGridColumn9, UltraGridColumn10, UltraGridColumn11, UltraGridColumn12, UltraGridColumn13, UltraGridColumn14, UltraGridColumn15, UltraGridColumn16, UltraGridColumn17, UltraGridColumn18})
        Me.DGV_SOURCE_TRANS_DETAILS.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_SOURCE_TRANS_DETAILS.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No
        Me.DGV_SOURCE_TRANS_DETAILS.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_SOURCE_TRANS_DETAILS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_SOURCE_TRANS_DETAILS.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.[False]
        Me.DGV_SOURCE_TRANS_DETAILS.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_SOURCE_TRANS_DETAILS.Location = New System.Drawing.Point(13, 80)
        Me.DGV_SOURCE_TRANS_DETAILS.Name = "DGV_SOURCE_TRANS_DETAILS"
        Me.DGV_SOURCE_TRANS_DETAILS.Size = New System.Drawing.Size(1050, 262)
        Me.DGV_SOURCE_TRANS_DETAILS.TabIndex = 4
        'SOUR_FOR_PART_AND_TRACEBindingSource
        Me.SOUR_FOR_PART_AND_TRACEBindingSource.DataMember = "SOUR_FOR_PART_AND_TRACE"
        Me.SOUR_FOR_PART_AND_TRACEBindingSource.DataSource = Me.DsTree
        'DsTree
        Me.DsTree.DataSetName = "DsTree"
        Me.DsTree.SchemaSerializationMode = System.Data.SchemaSerializationMode.IncludeSchema
        'SOUR_FOR_PART_AND_TRACETableAdapter
        Me.SOUR_FOR_PART_AND_TRACETableAdapter.ClearBeforeFill = True
        'TableAdapterManager
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.UpdateOrder = WelvoVex.DsTreeTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        'FTraceTreeTransDetails
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1075, 354)
        Me.Controls.Add(Me.DGV_SOURCE_TRANS_DETAILS)
        Me.Controls.Add(Me.TB_TRACE)
        Me.Controls.Add(Me.TB_PART)
        Me.Controls.Add(Me.LBL_TRACE_ID)
        Me.Controls.Add(Me.LBL_PART_ID)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FTraceTreeTransDetails"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Trace Transaction Details"
        CType(Me.TB_PART, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_TRACE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_SOURCE_TRANS_DETAILS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SOUR_FOR_PART_AND_TRACEBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsTree, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents LBL_PART_ID As System.Windows.Forms.Label
    Friend WithEvents LBL_TRACE_ID As System.Windows.Forms.Label
    Friend WithEvents TB_PART As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents TB_TRACE As Infragistics.Win.UltraWinEditors.UltraTextEditor
    Friend WithEvents DGV_SOURCE_TRANS_DETAILS As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents DsTree As WelvoVex.DsTree
    Friend WithEvents SOUR_FOR_PART_AND_TRACEBindingSource As System.Windows.Forms.BindingSource
    Friend WithEvents SOUR_FOR_PART_AND_TRACETableAdapter As WelvoVex.DsTreeTableAdapters.SOUR_FOR_PART_AND_TRACETableAdapter
    Friend WithEvents TableAdapterManager As WelvoVex.DsTreeTableAdapters.TableAdapterManager
End Class
