using BrariTra.Properties;

namespace BrariTra.UI
{
    partial class FMonthEndSummaries
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Infragistics.Win.Appearance appearance7 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance11 = new Infragistics.Win.Appearance();
            Infragistics.Win.UltraWinGrid.UltraGridBand ultraGridBand1 = new Infragistics.Win.UltraWinGrid.UltraGridBand("MonthEndSummaryByPeriod", -1);
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn1 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Database");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn2 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("SiteId");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn3 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Year");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn4 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Month");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn5 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Period");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn6 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("PeriodStr");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn7 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalTasks");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn8 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalNotStartedTasks");
            Infragistics.Win.Appearance appearance16 = new Infragistics.Win.Appearance();
            Infragistics.Win.ConditionValueAppearance conditionValueAppearance2 = new Infragistics.Win.ConditionValueAppearance(new Infragistics.Win.ICondition[] {
            new Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "0", false, typeof(string))}, new Infragistics.Win.Appearance[] {
            appearance16});
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn9 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalInProgressTasks");
            Infragistics.Win.Appearance appearance17 = new Infragistics.Win.Appearance();
            Infragistics.Win.ConditionValueAppearance conditionValueAppearance3 = new Infragistics.Win.ConditionValueAppearance(new Infragistics.Win.ICondition[] {
            new Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", false, typeof(string))}, new Infragistics.Win.Appearance[] {
            appearance17});
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn10 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalWithIssuesTasks");
            Infragistics.Win.Appearance appearance18 = new Infragistics.Win.Appearance();
            Infragistics.Win.ConditionValueAppearance conditionValueAppearance4 = new Infragistics.Win.ConditionValueAppearance(new Infragistics.Win.ICondition[] {
            new Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", false, typeof(string))}, new Infragistics.Win.Appearance[] {
            appearance18});
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn11 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("TotalCompletedTasks");
            Infragistics.Win.Appearance appearance19 = new Infragistics.Win.Appearance();
            Infragistics.Win.ConditionValueAppearance conditionValueAppearance5 = new Infragistics.Win.ConditionValueAppearance(new Infragistics.Win.ICondition[] {
            new Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.GreaterThan, "0", false, typeof(string))}, new Infragistics.Win.Appearance[] {
            appearance19});
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn12 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("MonthEndStarted");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn13 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("MonthEndFinished");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn14 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("MonthEndTotalDays");
            Infragistics.Win.Appearance appearance20 = new Infragistics.Win.Appearance();
            Infragistics.Win.ConditionValueAppearance conditionValueAppearance6 = new Infragistics.Win.ConditionValueAppearance(new Infragistics.Win.ICondition[] {
            new Infragistics.Win.OperatorCondition(Infragistics.Win.ConditionOperator.Equals, "999", false, typeof(string))}, new Infragistics.Win.Appearance[] {
            appearance20});
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FMonthEndSummaries));
            this.PanelTop = new Infragistics.Win.Misc.UltraPanel();
            this.BtnEmailSummary = new Infragistics.Win.Misc.UltraButton();
            this.btnDashBaord = new Infragistics.Win.Misc.UltraButton();
            this.label1 = new System.Windows.Forms.Label();
            this.DGV_MONTHEND_SUMMARIES = new Infragistics.Win.UltraWinGrid.UltraGrid();
            this.monthEndPackageInfoBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.PanelTop.ClientArea.SuspendLayout();
            this.PanelTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_MONTHEND_SUMMARIES)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.monthEndPackageInfoBindingSource)).BeginInit();
            this.SuspendLayout();
            // 
            // PanelTop
            // 
            // 
            // PanelTop.ClientArea
            // 
            this.PanelTop.ClientArea.Controls.Add(this.BtnEmailSummary);
            this.PanelTop.ClientArea.Controls.Add(this.btnDashBaord);
            this.PanelTop.ClientArea.Controls.Add(this.label1);
            this.PanelTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.PanelTop.Location = new System.Drawing.Point(0, 0);
            this.PanelTop.Name = "PanelTop";
            this.PanelTop.Size = new System.Drawing.Size(1359, 62);
            this.PanelTop.TabIndex = 0;
            // 
            // BtnEmailSummary
            // 
            this.BtnEmailSummary.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            appearance7.Image = global::BrariTra.Properties.Resources.email;
            this.BtnEmailSummary.Appearance = appearance7;
            this.BtnEmailSummary.ImageSize = new System.Drawing.Size(24, 24);
            this.BtnEmailSummary.Location = new System.Drawing.Point(1097, 12);
            this.BtnEmailSummary.Name = "BtnEmailSummary";
            this.BtnEmailSummary.Size = new System.Drawing.Size(122, 36);
            this.BtnEmailSummary.TabIndex = 2;
            this.BtnEmailSummary.Text = "Email Summary";
            this.BtnEmailSummary.Click += new System.EventHandler(this.BtnEmailSummary_Click);
            // 
            // btnDashBaord
            // 
            this.btnDashBaord.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            appearance11.Image = global::BrariTra.Properties.Resources.Dashboard2;
            this.btnDashBaord.Appearance = appearance11;
            this.btnDashBaord.ImageSize = new System.Drawing.Size(24, 24);
            this.btnDashBaord.Location = new System.Drawing.Point(1225, 12);
            this.btnDashBaord.Name = "btnDashBaord";
            this.btnDashBaord.Size = new System.Drawing.Size(122, 36);
            this.btnDashBaord.TabIndex = 1;
            this.btnDashBaord.Text = "Dashboard";
            this.btnDashBaord.Click += new System.EventHandler(this.btnDashBaord_Click);
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.BackColor = System.Drawing.Color.Transparent;
            this.label1.Font = new System.Drawing.Font("Microsoft Sans Serif", 12F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.label1.Location = new System.Drawing.Point(35, 25);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(191, 20);
            this.label1.TabIndex = 0;
            this.label1.Text = "Month-End Summaries";
            // 
            // DGV_MONTHEND_SUMMARIES
            // 
            this.DGV_MONTHEND_SUMMARIES.DataSource = this.monthEndPackageInfoBindingSource;
            this.DGV_MONTHEND_SUMMARIES.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns;
            ultraGridColumn1.Header.VisiblePosition = 0;
            ultraGridColumn1.Width = 96;
            ultraGridColumn2.Header.VisiblePosition = 1;
            ultraGridColumn2.Width = 123;
            ultraGridColumn3.Header.VisiblePosition = 2;
            ultraGridColumn3.Width = 75;
            ultraGridColumn4.Header.VisiblePosition = 3;
            ultraGridColumn4.Hidden = true;
            ultraGridColumn4.Width = 63;
            ultraGridColumn5.Header.VisiblePosition = 4;
            ultraGridColumn5.Hidden = true;
            ultraGridColumn5.Width = 51;
            ultraGridColumn6.Header.Caption = "Period";
            ultraGridColumn6.Header.VisiblePosition = 5;
            ultraGridColumn6.Width = 108;
            ultraGridColumn7.Header.Caption = "Total Tasks";
            ultraGridColumn7.Header.VisiblePosition = 10;
            ultraGridColumn7.Width = 111;
            ultraGridColumn8.Header.Caption = "Not Started";
            ultraGridColumn8.Header.VisiblePosition = 6;
            appearance16.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(245)))), ((int)(((byte)(252)))), ((int)(((byte)(254)))));
            appearance16.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(68)))), ((int)(((byte)(172)))), ((int)(((byte)(214)))));
            ultraGridColumn8.ValueBasedAppearance = conditionValueAppearance2;
            ultraGridColumn8.Width = 120;
            ultraGridColumn9.Header.Caption = "In Progress";
            ultraGridColumn9.Header.VisiblePosition = 7;
            appearance17.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(243)))), ((int)(((byte)(247)))), ((int)(((byte)(242)))));
            appearance17.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(72)))), ((int)(((byte)(137)))), ((int)(((byte)(45)))));
            ultraGridColumn9.ValueBasedAppearance = conditionValueAppearance3;
            ultraGridColumn9.Width = 147;
            ultraGridColumn10.Header.Caption = "With Issues";
            ultraGridColumn10.Header.VisiblePosition = 9;
            appearance18.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(199)))), ((int)(((byte)(10)))), ((int)(((byte)(128)))));
            appearance18.ForeColor = System.Drawing.Color.White;
            ultraGridColumn10.ValueBasedAppearance = conditionValueAppearance4;
            ultraGridColumn10.Width = 117;
            ultraGridColumn11.Header.Caption = "Done";
            ultraGridColumn11.Header.VisiblePosition = 8;
            appearance19.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(243)))), ((int)(((byte)(247)))), ((int)(((byte)(242)))));
            appearance19.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(72)))), ((int)(((byte)(137)))), ((int)(((byte)(45)))));
            ultraGridColumn11.ValueBasedAppearance = conditionValueAppearance5;
            ultraGridColumn11.Width = 138;
            ultraGridColumn12.Header.Caption = "Started";
            ultraGridColumn12.Header.VisiblePosition = 11;
            ultraGridColumn12.Width = 96;
            ultraGridColumn13.Header.Caption = "Finished";
            ultraGridColumn13.Header.VisiblePosition = 12;
            ultraGridColumn13.Width = 102;
            ultraGridColumn14.Header.Caption = "Total Days";
            ultraGridColumn14.Header.VisiblePosition = 13;
            appearance20.BackColor = System.Drawing.Color.FromArgb(((int)(((byte)(211)))), ((int)(((byte)(64)))), ((int)(((byte)(75)))));
            appearance20.ForeColor = System.Drawing.Color.FromArgb(((int)(((byte)(253)))), ((int)(((byte)(223)))), ((int)(((byte)(243)))));
            ultraGridColumn14.ValueBasedAppearance = conditionValueAppearance6;
            ultraGridColumn14.Width = 105;
            ultraGridBand1.Columns.AddRange(new object[] {
            ultraGridColumn1,
            ultraGridColumn2,
            ultraGridColumn3,
            ultraGridColumn4,
            ultraGridColumn5,
            ultraGridColumn6,
            ultraGridColumn7,
            ultraGridColumn8,
            ultraGridColumn9,
            ultraGridColumn10,
            ultraGridColumn11,
            ultraGridColumn12,
            ultraGridColumn13,
            ultraGridColumn14});
            this.DGV_MONTHEND_SUMMARIES.DisplayLayout.BandsSerializer.Add(ultraGridBand1);
            this.DGV_MONTHEND_SUMMARIES.DisplayLayout.CaptionVisible = Infragistics.Win.DefaultableBoolean.False;
            this.DGV_MONTHEND_SUMMARIES.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No;
            this.DGV_MONTHEND_SUMMARIES.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False;
            this.DGV_MONTHEND_SUMMARIES.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True;
            this.DGV_MONTHEND_SUMMARIES.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False;
            this.DGV_MONTHEND_SUMMARIES.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DGV_MONTHEND_SUMMARIES.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.DGV_MONTHEND_SUMMARIES.Location = new System.Drawing.Point(0, 62);
            this.DGV_MONTHEND_SUMMARIES.Name = "DGV_MONTHEND_SUMMARIES";
            this.DGV_MONTHEND_SUMMARIES.Size = new System.Drawing.Size(1359, 439);
            this.DGV_MONTHEND_SUMMARIES.TabIndex = 1;
            this.DGV_MONTHEND_SUMMARIES.Text = "MonthEnd Summaries";
            // 
            // monthEndPackageInfoBindingSource
            // 
            this.monthEndPackageInfoBindingSource.DataSource = typeof(BrariTra.Models.MonthEndSummaryByPeriod);
            // 
            // FMonthEndSummaries
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1359, 501);
            this.Controls.Add(this.DGV_MONTHEND_SUMMARIES);
            this.Controls.Add(this.PanelTop);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FMonthEndSummaries";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "Month-End Summaries";
            this.Load += new System.EventHandler(this.FMonthEndSummaries_Load);
            this.PanelTop.ClientArea.ResumeLayout(false);
            this.PanelTop.ClientArea.PerformLayout();
            this.PanelTop.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.DGV_MONTHEND_SUMMARIES)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.monthEndPackageInfoBindingSource)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Infragistics.Win.Misc.UltraPanel PanelTop;
        private Infragistics.Win.UltraWinGrid.UltraGrid DGV_MONTHEND_SUMMARIES;
        private System.Windows.Forms.BindingSource monthEndPackageInfoBindingSource;
        private System.Windows.Forms.Label label1;
        private Infragistics.Win.Misc.UltraButton btnDashBaord;
        private Infragistics.Win.Misc.UltraButton BtnEmailSummary;
    }
}
