namespace SynoNo
{
    partial class FAppReleaseNotes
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
            components = new System.ComponentModel.Container();
            Infragistics.Win.UltraWinGrid.UltraGridBand ultraGridBand1 = new Infragistics.Win.UltraWinGrid.UltraGridBand("AppReleaseNote", -1);
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn1 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Id");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn2 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("AppName");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn3 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("Version");
            Infragistics.Win.UltraWinGrid.UltraGridColumn ultraGridColumn4 = new Infragistics.Win.UltraWinGrid.UltraGridColumn("ChangesSummary");
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            this.ultraFormattedLinkLabel1 = new Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel();
            this.DGV_ReleaseNotes = new Infragistics.Win.UltraWinGrid.UltraGrid();
            this.appReleaseNoteBindingSource = new System.Windows.Forms.BindingSource(this.components);
            ((System.ComponentModel.ISupportInitialize)this.DGV_ReleaseNotes).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this.appReleaseNoteBindingSource).BeginInit();
            this.SuspendLayout();
            // 
            // ultraFormattedLinkLabel1
            // 
            this.ultraFormattedLinkLabel1.Location = new System.Drawing.Point(532, 0);
            this.ultraFormattedLinkLabel1.Name = "ultraFormattedLinkLabel1";
            this.ultraFormattedLinkLabel1.Size = new System.Drawing.Size(130, 23);
            this.ultraFormattedLinkLabel1.TabIndex = 1;
            this.ultraFormattedLinkLabel1.TabStop = true;
            this.ultraFormattedLinkLabel1.Value = "ultraFormattedLinkLabel1";
            // 
            // DGV_ReleaseNotes
            // 
            this.DGV_ReleaseNotes.DataSource = this.appReleaseNoteBindingSource;
            appearance1.TextVAlignAsString = "Top";
            this.DGV_ReleaseNotes.DisplayLayout.AutoFitStyle = Infragistics.Win.UltraWinGrid.AutoFitStyle.ResizeAllColumns;
            ultraGridColumn1.Header.VisiblePosition = 0;
            ultraGridColumn1.Hidden = true;
            ultraGridColumn1.Width = 122;
            ultraGridColumn2.Header.VisiblePosition = 1;
            ultraGridColumn2.Hidden = true;
            ultraGridColumn2.Width = 244;
            ultraGridColumn3.Header.VisiblePosition = 2;
            ultraGridColumn3.Width = 105;
            ultraGridColumn4.CellAppearance = appearance1;
            ultraGridColumn4.CellMultiLine = Infragistics.Win.DefaultableBoolean.True;
            ultraGridColumn4.EditorComponent = this.ultraFormattedLinkLabel1;
            ultraGridColumn4.Header.Caption = "Changes Summary";
            ultraGridColumn4.Header.VisiblePosition = 3;
            ultraGridColumn4.Width = 673;
            ultraGridBand1.Columns.AddRange(new object[] {
            ultraGridColumn1,
            ultraGridColumn2,
            ultraGridColumn3,
            ultraGridColumn4});
            this.DGV_ReleaseNotes.DisplayLayout.BandsSerializer.Add(ultraGridBand1);
            this.DGV_ReleaseNotes.DisplayLayout.Override.AllowAddNew = Infragistics.Win.UltraWinGrid.AllowAddNew.No;
            this.DGV_ReleaseNotes.DisplayLayout.Override.AllowDelete = Infragistics.Win.DefaultableBoolean.False;
            this.DGV_ReleaseNotes.DisplayLayout.Override.AllowUpdate = Infragistics.Win.DefaultableBoolean.False;
            this.DGV_ReleaseNotes.DisplayLayout.Override.RowSizing = Infragistics.Win.UltraWinGrid.RowSizing.AutoFree;
            this.DGV_ReleaseNotes.Dock = System.Windows.Forms.DockStyle.Fill;
            this.DGV_ReleaseNotes.Font = new System.Drawing.Font("Microsoft Sans Serif", 9.75F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.DGV_ReleaseNotes.Location = new System.Drawing.Point(0, 0);
            this.DGV_ReleaseNotes.Name = "DGV_ReleaseNotes";
            this.DGV_ReleaseNotes.Size = new System.Drawing.Size(799, 364);
            this.DGV_ReleaseNotes.TabIndex = 0;
            // 
            // appReleaseNoteBindingSource
            // 
            this.appReleaseNoteBindingSource.DataSource = typeof(BMScommon.Models.AppsControl.AppReleaseNote);
            // 
            // FAppReleaseNotes
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(96F, 96F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi;
            this.ClientSize = new System.Drawing.Size(799, 364);
            this.Controls.Add(this.DGV_ReleaseNotes);
            this.Controls.Add(this.ultraFormattedLinkLabel1);
            this.Name = "FAppReleaseNotes";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "TORSATRA App Release Notes";
            this.Load += new System.EventHandler(this.FAppReleaseNotes_Load);
            ((System.ComponentModel.ISupportInitialize)this.DGV_ReleaseNotes).EndInit();
            ((System.ComponentModel.ISupportInitialize)this.appReleaseNoteBindingSource).EndInit();
            this.ResumeLayout(false);
        }

        private Infragistics.Win.UltraWinGrid.UltraGrid DGV_ReleaseNotes;
        private System.Windows.Forms.BindingSource appReleaseNoteBindingSource;
        private Infragistics.Win.FormattedLinkLabel.UltraFormattedLinkLabel ultraFormattedLinkLabel1;
    }
}
