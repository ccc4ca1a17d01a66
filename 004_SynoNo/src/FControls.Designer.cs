namespace SynoNo
{
    partial class FControls
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            Infragistics.Win.ValueListItem valueListItem1 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem2 = new Infragistics.Win.ValueListItem();
            Infragistics.Win.ValueListItem valueListItem3 = new Infragistics.Win.ValueListItem();
            this.ultraPanel1 = new Infragistics.Win.Misc.UltraPanel();
            this.LblAutoScale = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.comboAutoScale = new Infragistics.Win.UltraWinEditors.UltraComboEditor();
            this.lblStatus = new System.Windows.Forms.Label();
            this.progressBar1 = new System.Windows.Forms.ProgressBar();
            this.btnDeploymentDetails = new Infragistics.Win.Misc.UltraButton();
            this.BtnExcel = new Infragistics.Win.Misc.UltraButton();
            this.BtnRefresh = new Infragistics.Win.Misc.UltraButton();
            this.DGV_COMPONENTS = new Infragistics.Win.UltraWinGrid.UltraGrid();
            this.ultraPanel1.ClientArea.SuspendLayout();
            this.ultraPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.comboAutoScale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_COMPONENTS)).BeginInit();
            this.SuspendLayout();
            // 
            // ultraPanel1
            // 
            // 
            // ultraPanel1.ClientArea
            // 
            this.ultraPanel1.ClientArea.Controls.Add(this.LblAutoScale);
            this.ultraPanel1.ClientArea.Controls.Add(this.label1);
            this.ultraPanel1.ClientArea.Controls.Add(this.comboAutoScale);
            this.ultraPanel1.ClientArea.Controls.Add(this.lblStatus);
            this.ultraPanel1.ClientArea.Controls.Add(this.progressBar1);
            this.ultraPanel1.ClientArea.Controls.Add(this.btnDeploymentDetails);
            this.ultraPanel1.ClientArea.Controls.Add(this.BtnExcel);
            this.ultraPanel1.ClientArea.Controls.Add(this.BtnRefresh);
            this.ultraPanel1.Dock = System.Windows.Forms.DockStyle.Top;
            this.ultraPanel1.Location = new System.Drawing.Point(0, 0);
            this.ultraPanel1.Name = "ultraPanel1";
            this.ultraPanel1.Size = new System.Drawing.Size(1284, 106);
            this.ultraPanel1.TabIndex = 0;
            // 
            // LblAutoScale
            // 
            this.LblAutoScale.AutoSize = true;
            this.LblAutoScale.BackColor = System.Drawing.Color.Transparent;
            this.LblAutoScale.Location = new System.Drawing.Point(817, 56);
            this.LblAutoScale.Name = "LblAutoScale";
            this.LblAutoScale.Size = new System.Drawing.Size(59, 13);
            this.LblAutoScale.TabIndex = 7;
            this.LblAutoScale.Text = "AutoScale:";
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.BackColor = System.Drawing.Color.Transparent;
            this.label1.Location = new System.Drawing.Point(753, 30);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(59, 13);
            this.label1.TabIndex = 6;
            this.label1.Text = "AutoScale:";
            // 
            // comboAutoScale
            // 
            valueListItem1.DataValue = "Font";
            valueListItem1.DisplayText = "Font";
            valueListItem2.DataValue = "Dpi";
            valueListItem2.DisplayText = "Dpi";
            valueListItem3.DataValue = "None";
            valueListItem3.DisplayText = "None";
            this.comboAutoScale.Items.AddRange(new Infragistics.Win.ValueListItem[] {
            valueListItem1,
            valueListItem2,
            valueListItem3});
            this.comboAutoScale.Location = new System.Drawing.Point(818, 26);
            this.comboAutoScale.Name = "comboAutoScale";
            this.comboAutoScale.Size = new System.Drawing.Size(144, 21);
            this.comboAutoScale.TabIndex = 5;
            this.comboAutoScale.ValueChanged += new System.EventHandler(this.comboAutoScale_ValueChanged);
            // 
            // lblStatus
            // 
            this.lblStatus.AutoSize = true;
            this.lblStatus.BackColor = System.Drawing.Color.Transparent;
            this.lblStatus.Location = new System.Drawing.Point(20, 70);
            this.lblStatus.Name = "lblStatus";
            this.lblStatus.Size = new System.Drawing.Size(16, 13);
            this.lblStatus.TabIndex = 4;
            this.lblStatus.Text = "...";
            // 
            // progressBar1
            // 
            this.progressBar1.Location = new System.Drawing.Point(282, 26);
            this.progressBar1.Name = "progressBar1";
            this.progressBar1.Size = new System.Drawing.Size(205, 23);
            this.progressBar1.TabIndex = 3;
            // 
            // btnDeploymentDetails
            // 
            this.btnDeploymentDetails.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnDeploymentDetails.Location = new System.Drawing.Point(1138, 26);
            this.btnDeploymentDetails.Name = "btnDeploymentDetails";
            this.btnDeploymentDetails.Size = new System.Drawing.Size(134, 23);
            this.btnDeploymentDetails.TabIndex = 2;
            this.btnDeploymentDetails.Text = "Deployment Details";
            this.btnDeploymentDetails.Click += new System.EventHandler(this.btnDeploymentDetails_Click);
            // 
            // BtnExcel
            // 
            this.BtnExcel.Location = new System.Drawing.Point(135, 26);
            this.BtnExcel.Name = "BtnExcel";
            this.BtnExcel.Size = new System.Drawing.Size(105, 23);
            this.BtnExcel.TabIndex = 1;
            this.BtnExcel.Text = "Excel";
            this.BtnExcel.Click += new System.EventHandler(this.BtnExcel_Click);
            // 
            // BtnRefresh
            // 
            this.BtnRefresh.Location = new System.Drawing.Point(24, 26);
            this.BtnRefresh.Name = "BtnRefresh";
            this.BtnRefresh.Size = new System.Drawing.Size(105, 23);
            this.BtnRefresh.TabIndex = 0;
            this.BtnRefresh.Text = "Refresh";
            this.BtnRefresh.Click += new System.EventHandler(this.BtnRefresh_Click);
            // 
            // DGV_COMPONENTS
            // 
            this.DGV_COMPONENTS.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True;
            this.DGV_COMPONENTS.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DGV_COMPONENTS.Location = new System.Drawing.Point(0, 106);
            this.DGV_COMPONENTS.Name = "DGV_COMPONENTS";
            this.DGV_COMPONENTS.Size = new System.Drawing.Size(1284, 555);
            this.DGV_COMPONENTS.TabIndex = 1;
            this.DGV_COMPONENTS.Text = "Controls";
            // 
            // FControls
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.ClientSize = new System.Drawing.Size(1284, 661);
            this.Controls.Add(this.DGV_COMPONENTS);
            this.Controls.Add(this.ultraPanel1);
            this.Name = "FControls";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "TORSATRA Apps Controls";
            this.ultraPanel1.ClientArea.ResumeLayout(false);
            this.ultraPanel1.ClientArea.PerformLayout();
            this.ultraPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.comboAutoScale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_COMPONENTS)).EndInit();
            this.ResumeLayout(false);
        }

        private Infragistics.Win.Misc.UltraPanel ultraPanel1;
        private Infragistics.Win.Misc.UltraButton BtnRefresh;
        private Infragistics.Win.Misc.UltraButton BtnExcel;
        private Infragistics.Win.Misc.UltraButton btnDeploymentDetails;
        private Infragistics.Win.UltraWinGrid.UltraGrid DGV_COMPONENTS;
        private System.Windows.Forms.ProgressBar progressBar1;
        private System.Windows.Forms.Label lblStatus;
        private Infragistics.Win.UltraWinEditors.UltraComboEditor comboAutoScale;
        private System.Windows.Forms.Label label1;
        private System.Windows.Forms.Label LblAutoScale;
    }
}
