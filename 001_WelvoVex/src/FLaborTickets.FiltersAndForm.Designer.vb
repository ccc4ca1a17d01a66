Partial Class FLaborTickets
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
Private Sub InitializeComponentPart6()

        Dim Appearance32 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim ValueListItem1 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim ValueListItem2 As Infragistics.Win.ValueListItem = New Infragistics.Win.ValueListItem()
        Dim Appearance33 As Infragistics.Win.Appearance = New Infragistics.Win.Appearance()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FLaborTickets))
        Me.LblSite.Visible = False
        Me.CMBO_SITE.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_SITE.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_SITE.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_SITE.Location = New System.Drawing.Point(1066, 46)
        Me.CMBO_SITE.Name = "CMBO_SITE"
        Me.CMBO_SITE.Size = New System.Drawing.Size(134, 28)
        Me.CMBO_SITE.TabIndex = 125
        Me.CMBO_SITE.Visible = False
        '
        'CMBO_DATABASES
        '
        Me.CMBO_DATABASES.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CMBO_DATABASES.DropDownStyle = Infragistics.Win.DropDownStyle.DropDown
        Me.CMBO_DATABASES.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CMBO_DATABASES.Location = New System.Drawing.Point(1066, 12)
        Me.CMBO_DATABASES.Name = "CMBO_DATABASES"
        Me.CMBO_DATABASES.Size = New System.Drawing.Size(134, 28)
        Me.CMBO_DATABASES.TabIndex = 123
        '
        'LabelTitulo
        '
        Me.LabelTitulo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LabelTitulo.AutoSize = True
        Me.LabelTitulo.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LabelTitulo.ForeColor = System.Drawing.Color.DarkBlue
        Me.LabelTitulo.Location = New System.Drawing.Point(968, 16)
        Me.LabelTitulo.Name = "LabelTitulo"
        Me.LabelTitulo.Size = New System.Drawing.Size(92, 20)
        Me.LabelTitulo.TabIndex = 124
        Me.LabelTitulo.Text = "Database:"
        '
        'comboEmployee
        '
        Me.comboEmployee.AutoCompleteMode = Infragistics.Win.AutoCompleteMode.Append
        Me.comboEmployee.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.FlatStyle
        Me.comboEmployee.DropDownListWidth = 150
        Me.comboEmployee.DropDownResizeHandleStyle = Infragistics.Win.DropDownResizeHandleStyle.DiagonalResize
        Me.comboEmployee.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.comboEmployee.LimitToList = True
        Me.comboEmployee.Location = New System.Drawing.Point(94, 37)
        Me.comboEmployee.Name = "comboEmployee"
        Me.comboEmployee.ShowOverflowIndicator = True
        Me.comboEmployee.Size = New System.Drawing.Size(141, 23)
        Me.comboEmployee.TabIndex = 122
        '
        'lblEmployee
        '
        Me.lblEmployee.AutoSize = True
        Me.lblEmployee.Location = New System.Drawing.Point(31, 40)
        Me.lblEmployee.Name = "lblEmployee"
        Me.lblEmployee.Size = New System.Drawing.Size(56, 13)
        Me.lblEmployee.TabIndex = 121
        Me.lblEmployee.Text = "Employee:"
        Me.lblEmployee.Visible = False
        '
        'BtnClearFilters
        '
        Appearance32.Image = My.Resources.Resources.FilterRemove
        Me.BtnClearFilters.Appearance = Appearance32
        Me.BtnClearFilters.ImageSize = New System.Drawing.Size(30, 30)
        Me.BtnClearFilters.Location = New System.Drawing.Point(352, 67)
        Me.BtnClearFilters.Name = "BtnClearFilters"
        Me.BtnClearFilters.Size = New System.Drawing.Size(90, 56)
        Me.BtnClearFilters.TabIndex = 119
        Me.BtnClearFilters.Text = "Clear Filters"
        '
        'OP_CHART_IT
        '
        Me.OP_CHART_IT.BorderStyle = Infragistics.Win.UIElementBorderStyle.Rounded1
        Me.OP_CHART_IT.CheckedIndex = 0
        Me.OP_CHART_IT.ItemOrigin = New System.Drawing.Point(4, 8)
        ValueListItem1.DataValue = "Tot Hours"
        ValueListItem1.DisplayText = "Tot Hours"
        ValueListItem2.DataValue = "Tot Dollars"
        ValueListItem2.DisplayText = "Tot Dollars"
        Me.OP_CHART_IT.Items.AddRange(New Infragistics.Win.ValueListItem() {ValueListItem1, ValueListItem2})
        Me.OP_CHART_IT.ItemSpacingVertical = 5
        Me.OP_CHART_IT.Location = New System.Drawing.Point(749, 12)
        Me.OP_CHART_IT.Name = "OP_CHART_IT"
        Me.OP_CHART_IT.Size = New System.Drawing.Size(79, 56)
        Me.OP_CHART_IT.TabIndex = 117
        Me.OP_CHART_IT.Text = "Tot Hours"
        Me.OP_CHART_IT.Visible = False
        '
        'CHK_IGNORE_DATES
        '
        Me.CHK_IGNORE_DATES.Location = New System.Drawing.Point(256, 40)
        Me.CHK_IGNORE_DATES.Name = "CHK_IGNORE_DATES"
        Me.CHK_IGNORE_DATES.Size = New System.Drawing.Size(95, 20)
        Me.CHK_IGNORE_DATES.TabIndex = 115
        Me.CHK_IGNORE_DATES.Text = "Ignore Dates"
        '
        'lblWorkOrder
        '
        Me.lblWorkOrder.AutoSize = True
        Me.lblWorkOrder.Location = New System.Drawing.Point(23, 41)
        Me.lblWorkOrder.Name = "lblWorkOrder"
        Me.lblWorkOrder.Size = New System.Drawing.Size(65, 13)
        Me.lblWorkOrder.TabIndex = 114
        Me.lblWorkOrder.Text = "Work Order:"
        '
        'TB_WO
        '
        Appearance33.FontData.SizeInPoints = 9.0!
        Me.TB_WO.Appearance = Appearance33
        Me.TB_WO.DisplayStyle = Infragistics.Win.EmbeddableElementDisplayStyle.StandardAdjacent
        Me.TB_WO.Location = New System.Drawing.Point(94, 37)
        Me.TB_WO.Name = "TB_WO"
        Me.TB_WO.Size = New System.Drawing.Size(141, 23)
        Me.TB_WO.TabIndex = 113
        Me.TB_WO.Text = "%"
        '
        'EMPLOYEEBindingSource
        '
        Me.EMPLOYEEBindingSource.DataMember = "EMPLOYEE"
        Me.EMPLOYEEBindingSource.DataSource = Me.DsLaborTickets
        '
        'TableAdapterManager
        '
        Me.TableAdapterManager.BackupDataSetBeforeUpdate = False
        Me.TableAdapterManager.Connection = Nothing
        Me.TableAdapterManager.UpdateOrder = WelvoVex.DsLaborTicketsTableAdapters.TableAdapterManager.UpdateOrderOption.InsertUpdateDelete
        '
        'EMPLOYEETableAdapter
        '
        Me.EMPLOYEETableAdapter.ClearBeforeFill = True
        '
        'FLaborTickets
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(216, Byte), Integer), CType(CType(232, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1212, 742)
        Me.Controls.Add(Me.TAB_CONTROL)
        Me.Controls.Add(Me.UltraPanel1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FLaborTickets"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Labor Analytics"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.UltraTabPageControl4.ResumeLayout(False)
        Me.UltraTabPageControl4.PerformLayout()
        CType(Me.DGV_LABOR_ANALYSIS, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UltraCalcManager1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.INDIRECT_ANALYSISDataGridView, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.INDIRECT_ANALYSISBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DsLaborTickets, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.LABOR_ANALYSISBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl2.ResumeLayout(False)
        CType(Me.UltraTilePanel1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTilePanel1.ResumeLayout(False)
        Me.UltraTile1.ResumeLayout(False)
        CType(Me.CHART_DIRECT_VS_INDIRECT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTile2.ResumeLayout(False)
        CType(Me.CHART_BY_DEPARTMENT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTile3.ResumeLayout(False)
        CType(Me.CHART_BY_RESOURCE, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTile4.ResumeLayout(False)
        CType(Me.CHART_SETUP_VS_RUN, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl3.ResumeLayout(False)
        CType(Me.CHART_UTIL_BY_CELL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.UTILIZATION_BY_DPTBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_UTILIZATION_BY_DPT, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl6.ResumeLayout(False)
        Me.UltraTabPageControl6.PerformLayout()
        CType(Me.CHK_BY_EMPL_IND_ANAL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl5.ResumeLayout(False)
        Me.UltraTabPageControl5.PerformLayout()
        CType(Me.CHK_BY_EMPL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EFF_BY_DPT_BY_EMPL, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EFF_BY_DPT_BY_EMPLBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraTabPageControl7.ResumeLayout(False)
        Me.UltraTabPageControl7.PerformLayout()
        Me.UltraTabPageControl1.ResumeLayout(False)
        Me.UltraTabPageControl1.PerformLayout()
        CType(Me.UltraTextEditor1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_LT_FIELDS_DEFBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DGV_LT_FIELDS_DEF, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_START, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.DT_END, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TAB_CONTROL, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TAB_CONTROL.ResumeLayout(False)
        Me.PA_SAVE_LAYOUTS.ClientArea.ResumeLayout(False)
        Me.PA_SAVE_LAYOUTS.ResumeLayout(False)
        CType(Me.OP_Private_or_Shared, System.ComponentModel.ISupportInitialize).EndInit()
        Me.UltraPanel1.ClientArea.ResumeLayout(False)
        Me.UltraPanel1.ClientArea.PerformLayout()
        Me.UltraPanel1.ResumeLayout(False)
        CType(Me.CMBO_SITE, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CMBO_DATABASES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comboEmployee, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.OP_CHART_IT, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.CHK_IGNORE_DATES, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TB_WO, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.EMPLOYEEBindingSource, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
