<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UC_CountSheet2
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UC_CountSheet2))
        Dim Appearance3 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance1 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim Appearance2 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim UltraGridBand1 As Infragistics.Win.UltraWinGrid.UltraGridBand = New Infragistics.Win.UltraWinGrid.UltraGridBand("CountSheetLine", -1)
        Dim UltraGridColumn14 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PhysCountId")
        Dim UltraGridColumn1 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TagNumber")
        Dim UltraGridColumn11 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LineNumber")
        Dim UltraGridColumn4 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("WarehouseId")
        Dim UltraGridColumn9 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("LocationId")
        Dim UltraGridColumn8 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PartId")
        Dim UltraGridColumn13 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PartDesc")
        Dim UltraGridColumn7 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("TraceId")
        Dim UltraGridColumn5 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CountQty")
        Dim UltraGridColumn12 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CurrentOHQtyAtLoc")
        Dim UltraGridColumn3 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CountUserId")
        Dim UltraGridColumn10 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("CountTime")
        Dim UltraGridColumn2 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("UpdatedToTag")
        Dim Appearance5 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ConditionValueAppearance1 As Infragistics.Win.ConditionValueAppearance = New Infragistics.Win.ConditionValueAppearance(New Infragistics.Win.ICondition() {New Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Contains, "Failed", False, GetType(String))}, New Infragistics.Win.Appearance() {Appearance5})
        Dim UltraGridColumn6 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("PhotoFileNameWithExt")
        Dim UltraGridColumn15 As Infragistics.Win.UltraWinGrid.UltraGridColumn = New Infragistics.Win.UltraWinGrid.UltraGridColumn("Comments")
        Me.UltraPanel1 = New Infragistics.Win.Misc.UltraPanel()
        Me.LblStats = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BtnQuickPrint = New Infragistics.Win.Misc.UltraButton()
        Me.Btn_export_to_excel = New Infragistics.Win.Misc.UltraButton()
        Me.BtnSaveChanges = New Infragistics.Win.Misc.UltraButton()
        Me.DGV_DATA_COLLECTION = New Infragistics.Win.UltraWinGrid.UltraGrid()
        Me.LinesBindingSource = New System.Windows.Forms.BindingSource(Me.components)
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripDataCollectionFile = New System.Windows.Forms.ToolStripStatusLabel()
        Me.UltraPanel1.ClientArea.SuspendLayout()
        Me.UltraPanel1.SuspendLayout()
        CType(Me.DGV_DATA_COLLECTION, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.LinesBindingSource, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'UltraPanel1
        '
        Me.UltraPanel1.ClientArea.Controls.Add(Me.LblStats)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Label1)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnQuickPrint)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.Btn_export_to_excel)
        Me.UltraPanel1.ClientArea.Controls.Add(Me.BtnSaveChanges)
        Me.UltraPanel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.UltraPanel1.Location = New System.Drawing.Point(0, 0)
        Me.UltraPanel1.Name = "UltraPanel1"
        Me.UltraPanel1.Size = New System.Drawing.Size(1120, 103)
        Me.UltraPanel1.TabIndex = 0
        '
        'LblStats
        '
        Me.LblStats.AutoSize = True
        Me.LblStats.BackColor = System.Drawing.Color.Transparent
        Me.LblStats.Font = New System.Drawing.Font("Microsoft Sans Serif", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblStats.ForeColor = System.Drawing.Color.Blue
        Me.LblStats.Location = New System.Drawing.Point(12, 9)
        Me.LblStats.Name = "LblStats"
        Me.LblStats.Size = New System.Drawing.Size(92, 18)
        Me.LblStats.TabIndex = 28
        Me.LblStats.Text = "Sheet Type"
        '
        'Label1
        '
        Me.Label1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.Location = New System.Drawing.Point(12, 44)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(1098, 51)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = resources.GetString("Label1.Text")
        '
        'BtnQuickPrint
        '
        Me.BtnQuickPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance3.Image = My.Resources.Resources.Printer
        Me.BtnQuickPrint.Appearance = Appearance3
        Me.BtnQuickPrint.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.BtnQuickPrint.ImageSize = New System.Drawing.Size(20, 20)
        Me.BtnQuickPrint.Location = New System.Drawing.Point(1025, 13)
        Me.BtnQuickPrint.Name = "BtnQuickPrint"
        Me.BtnQuickPrint.Size = New System.Drawing.Size(81, 28)
        Me.BtnQuickPrint.TabIndex = 9
        Me.BtnQuickPrint.Text = "Print"
        '
        'Btn_export_to_excel
        '
        Me.Btn_export_to_excel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance1.Image = My.Resources.Resources.ExcelExport
        Me.Btn_export_to_excel.Appearance = Appearance1
        Me.Btn_export_to_excel.ImageSize = New System.Drawing.Size(20, 20)
        Me.Btn_export_to_excel.Location = New System.Drawing.Point(938, 13)
        Me.Btn_export_to_excel.Name = "Btn_export_to_excel"
        Me.Btn_export_to_excel.Size = New System.Drawing.Size(81, 28)
        Me.Btn_export_to_excel.TabIndex = 8
        Me.Btn_export_to_excel.Text = "Export"
        '
        'BtnSaveChanges
        '
        Me.BtnSaveChanges.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Appearance2.Image = My.Resources.Resources.Save
        Me.BtnSaveChanges.Appearance = Appearance2
        Me.BtnSaveChanges.Location = New System.Drawing.Point(819, 13)
        Me.BtnSaveChanges.Name = "BtnSaveChanges"
        Me.BtnSaveChanges.Size = New System.Drawing.Size(113, 28)
        Me.BtnSaveChanges.TabIndex = 1
        Me.BtnSaveChanges.Text = "Save Changes"
        '
        'DGV_DATA_COLLECTION
        '
        Me.DGV_DATA_COLLECTION.DataSource = Me.LinesBindingSource
        Me.DGV_DATA_COLLECTION.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns
        UltraGridColumn14.Header.VisiblePosition = 0
        UltraGridColumn14.Hidden = True
        UltraGridColumn14.Width = 68
        UltraGridColumn1.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn1.Header.Caption = "Tag#"
        UltraGridColumn1.Header.VisiblePosition = 1
        UltraGridColumn1.Width = 83
        UltraGridColumn11.CellActivation = Infragistics.Win.UltraWinGrid.Activation.ActivateOnly
        UltraGridColumn11.Header.Caption = "Ln#"
        UltraGridColumn11.Header.VisiblePosition = 2
        UltraGridColumn11.MaxWidth = 70
        UltraGridColumn11.Width = 58
        UltraGridColumn4.Header.Caption = "Whse Id"
        UltraGridColumn4.Header.VisiblePosition = 3
        UltraGridColumn4.Hidden = True
        UltraGridColumn4.Width = 87
        UltraGridColumn9.Header.Caption = "Location Id"
        UltraGridColumn9.Header.VisiblePosition = 4
        UltraGridColumn9.Width = 127
        UltraGridColumn8.Header.Caption = "Part Id"
        UltraGridColumn8.Header.VisiblePosition = 5
        UltraGridColumn8.Width = 87
        UltraGridColumn13.Header.VisiblePosition = 6
        UltraGridColumn13.Width = 83
        UltraGridColumn7.Header.Caption = "Trace Id"
        UltraGridColumn7.Header.VisiblePosition = 7
        UltraGridColumn7.Width = 96
        UltraGridColumn5.Header.Caption = "Count Qty"
        UltraGridColumn5.Header.VisiblePosition = 8
        UltraGridColumn5.Width = 80
        UltraGridColumn12.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn12.Header.VisiblePosition = 10
        UltraGridColumn12.Width = 116
        UltraGridColumn3.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn3.Header.Caption = "Count UserId"
        UltraGridColumn3.Header.VisiblePosition = 9
        UltraGridColumn3.Width = 89
        UltraGridColumn10.CellActivation = Infragistics.Win.UltraWinGrid.Activation.NoEdit
        UltraGridColumn10.Header.Caption = "Count Time"
        UltraGridColumn10.Header.VisiblePosition = 11
        UltraGridColumn10.Width = 79
        UltraGridColumn2.Header.Caption = "Updated To Tag (Visual)"
        UltraGridColumn2.Header.VisiblePosition = 12
        Appearance5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(199, Byte), Integer))
        Appearance5.BackColor2 = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(195, Byte), Integer), CType(CType(199, Byte), Integer))
        Appearance5.ForeColor = System.Drawing.Color.Black
        UltraGridColumn2.ValueBasedAppearance = ConditionValueAppearance1
        UltraGridColumn2.Width = 111
        UltraGridColumn6.Header.VisiblePosition = 13
        UltraGridColumn6.Hidden = True
        UltraGridColumn6.Width = 121
        UltraGridColumn15.Header.VisiblePosition = 14
        UltraGridColumn15.Width = 90
        UltraGridBand1.Columns.AddRange(New Object() {UltraGridColumn14, UltraGridColumn1, UltraGridColumn11, UltraGridColumn4, UltraGridColumn9, UltraGridColumn8, UltraGridColumn13, UltraGridColumn7, UltraGridColumn5, UltraGridColumn12, UltraGridColumn3, UltraGridColumn10, UltraGridColumn2, UltraGridColumn6, UltraGridColumn15})
        Me.DGV_DATA_COLLECTION.DisplayLayout.BandsSerializer.Add(UltraGridBand1)
        Me.DGV_DATA_COLLECTION.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.[True]
        Me.DGV_DATA_COLLECTION.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DGV_DATA_COLLECTION.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.DGV_DATA_COLLECTION.Location = New System.Drawing.Point(0, 103)
        Me.DGV_DATA_COLLECTION.Name = "DGV_DATA_COLLECTION"
        Me.DGV_DATA_COLLECTION.Size = New System.Drawing.Size(1120, 475)
        Me.DGV_DATA_COLLECTION.TabIndex = 20
        Me.DGV_DATA_COLLECTION.TabStop = False
        Me.DGV_DATA_COLLECTION.Text = "Count Sheet"
        '
        'LinesBindingSource
        '
        Me.LinesBindingSource.DataSource = GetType(CountSheetLine)
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripDataCollectionFile})
        Me.StatusStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 578)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.Size = New System.Drawing.Size(1120, 22)
        Me.StatusStrip1.SizingGrip = False
        Me.StatusStrip1.TabIndex = 21
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'ToolStripDataCollectionFile
        '
        Me.ToolStripDataCollectionFile.BackColor = System.Drawing.Color.Transparent
        Me.ToolStripDataCollectionFile.Name = "ToolStripDataCollectionFile"
        Me.ToolStripDataCollectionFile.Size = New System.Drawing.Size(0, 17)
        '
        'UC_CountSheet2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.Controls.Add(Me.DGV_DATA_COLLECTION)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.UltraPanel1)
        Me.MinimumSize = New System.Drawing.Size(1120, 600)
        Me.Name = "UC_CountSheet2"
        Me.Size = New System.Drawing.Size(1120, 600)
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.DGV_DATA_COLLECTION, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LinesBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents UltraPanel1 As Infragistics.Win.Misc.UltraPanel
    Friend WithEvents DGV_DATA_COLLECTION As Infragistics.Win.UltraWinGrid.UltraGrid
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripDataCollectionFile As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents BtnSaveChanges As Infragistics.Win.Misc.UltraButton
    Friend WithEvents BtnQuickPrint As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Btn_export_to_excel As Infragistics.Win.Misc.UltraButton
    Friend WithEvents Label1 As Label
    Friend WithEvents LinesBindingSource As BindingSource
    Friend WithEvents LblStats As Label
End Class
