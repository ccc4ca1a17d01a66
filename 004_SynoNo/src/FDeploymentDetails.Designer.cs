using TorroRo;
using Infragistics.Win.Misc;
using Infragistics.Win.UltraWinGrid;

namespace SynoNo
{
    partial class FDeploymentDetails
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
            this.PanelTop = new Infragistics.Win.Misc.UltraPanel();
            this.btnFormsAndControls = new Infragistics.Win.Misc.UltraButton();
            this.btnRefresh = new Infragistics.Win.Misc.UltraButton();
            this.DGV_DeploymentDetails = new Infragistics.Win.UltraWinGrid.UltraGrid();
            this.label1 = new System.Windows.Forms.Label();
            this.PanelTop.ClientArea.SuspendLayout();
            this.PanelTop.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.DGV_DeploymentDetails)).BeginInit();
            this.SuspendLayout();
            // 
            // PanelTop
            // 
            this.PanelTop.BorderStyle = Infragistics.Win.UIElementBorderStyle.Solid;
            // 
            // PanelTop.ClientArea
            // 
            this.PanelTop.ClientArea.Controls.Add(this.label1);
            this.PanelTop.ClientArea.Controls.Add(this.btnFormsAndControls);
            this.PanelTop.ClientArea.Controls.Add(this.btnRefresh);
            this.PanelTop.Dock = System.Windows.Forms.DockStyle.Top;
            this.PanelTop.Location = new System.Drawing.Point(0, 0);
            this.PanelTop.Name = "PanelTop";
            this.PanelTop.Size = new System.Drawing.Size(1284, 61);
            this.PanelTop.TabIndex = 0;
            // 
            // btnFormsAndControls
            // 
            this.btnFormsAndControls.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.btnFormsAndControls.Location = new System.Drawing.Point(1137, 22);
            this.btnFormsAndControls.Name = "btnFormsAndControls";
            this.btnFormsAndControls.Size = new System.Drawing.Size(134, 23);
            this.btnFormsAndControls.TabIndex = 3;
            this.btnFormsAndControls.Text = "Forms and Controls";
            this.btnFormsAndControls.Click += new System.EventHandler(this.btnFormsAndControls_Click);
            // 
            // btnRefresh
            // 
            this.btnRefresh.Location = new System.Drawing.Point(12, 22);
            this.btnRefresh.Name = "btnRefresh";
            this.btnRefresh.Size = new System.Drawing.Size(105, 23);
            this.btnRefresh.TabIndex = 0;
            this.btnRefresh.Text = "Refresh";
            this.btnRefresh.Click += new System.EventHandler(this.BtnRefresh_Click);
            // 
            // DGV_DeploymentDetails
            // 
            this.DGV_DeploymentDetails.DisplayLayout.Override.AllowRowFiltering = Infragistics.Win.DefaultableBoolean.True;
            this.DGV_DeploymentDetails.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DGV_DeploymentDetails.Location = new System.Drawing.Point(0, 61);
            this.DGV_DeploymentDetails.Name = "DGV_DeploymentDetails";
            this.DGV_DeploymentDetails.Size = new System.Drawing.Size(1284, 600);
            this.DGV_DeploymentDetails.TabIndex = 1;
            // 
            // label1
            // 
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(530, 22);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(83, 13);
            this.label1.TabIndex = 4;
            this.label1.Text = "AutoScale: Font";
            // 
            // FDeploymentDetails
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1284, 661);
            this.Controls.Add(this.DGV_DeploymentDetails);
            this.Controls.Add(this.PanelTop);
            this.Name = "FDeploymentDetails";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "BMS App Deployment Details";
            this.PanelTop.ClientArea.ResumeLayout(false);
            this.PanelTop.ClientArea.PerformLayout();
            this.PanelTop.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.DGV_DeploymentDetails)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private UltraPanel PanelTop;
        private UltraButton btnRefresh;
        private UltraGrid DGV_DeploymentDetails;
        private UltraButton btnFormsAndControls;
        private System.Windows.Forms.Label label1;
    }
}
