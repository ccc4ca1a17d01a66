using System;
using System.Windows.Forms;
using Infragistics.Win.Misc;
using QuaveTra.Data;
using QuaveTra.Utilities;

namespace QuaveTra.UI
{
    /// <summary>
    /// Edits the title, explanation and notes kept beside the dashboard that a viewer shows (its
    /// .dei file).
    /// </summary>
    public class FRevealDashboardExtraInfo : Form
    {
        public UcRevealViewer UcRevealViewer;

        private DashboardExtraInfo _extraInfo;
        private TextBox TbTitle;
        private TextBox TbExplanation;
        private TextBox TbInternalNotes;
        private Label label1;
        private Label label2;
        private Label label3;
        private UltraButton btnSave;

        public FRevealDashboardExtraInfo()
        {
            InitializeComponent();
        }

        private void FRevealDashboardExtraInfo_Load(object sender, EventArgs e)
        {
            var path = UcRevealViewer.MyDashboardExtraInfo.CompletePathToDashboardFileWithExtension;
            _extraInfo = DashboardUtility.GetDashboardExtraInfoFromFile(path);
            _extraInfo.CompletePathToDashboardFileWithExtension = path;
            Text = "Dashboard Extra Info - " + System.IO.Path.GetFileNameWithoutExtension(path);
            TbTitle.Text = _extraInfo.Title;
            TbExplanation.Text = _extraInfo.Explanation;
            TbInternalNotes.Text = _extraInfo.internalNotes;
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            _extraInfo.Title = TbTitle.Text;
            _extraInfo.Explanation = TbExplanation.Text;
            _extraInfo.internalNotes = TbInternalNotes.Text;
            _extraInfo.LastUpdated = DateTime.Now;
            DashboardUtility.SaveDashboardExtraInfoToFile(_extraInfo);
            UcRevealViewer.MyDashboardExtraInfo = _extraInfo;
            Close();
        }

        private void InitializeComponent()
        {
            this.label1 = new Label { Text = "Title", Location = new System.Drawing.Point(10, 12), AutoSize = true };
            this.label2 = new Label { Text = "Explanation", Location = new System.Drawing.Point(10, 42), AutoSize = true };
            this.label3 = new Label { Text = "Internal notes", Location = new System.Drawing.Point(10, 152), AutoSize = true };
            this.TbTitle = new TextBox { Location = new System.Drawing.Point(100, 9), Size = new System.Drawing.Size(380, 20) };
            this.TbExplanation = new TextBox { Location = new System.Drawing.Point(100, 39), Size = new System.Drawing.Size(380, 100), Multiline = true };
            this.TbInternalNotes = new TextBox { Location = new System.Drawing.Point(100, 149), Size = new System.Drawing.Size(380, 100), Multiline = true };
            this.btnSave = new UltraButton { Text = "Save", Location = new System.Drawing.Point(380, 260), Size = new System.Drawing.Size(100, 26) };
            this.btnSave.Click += new EventHandler(this.btnSave_Click);
            this.SuspendLayout();
            this.ClientSize = new System.Drawing.Size(494, 298);
            this.Controls.AddRange(new Control[] { this.label1, this.label2, this.label3, this.TbTitle, this.TbExplanation, this.TbInternalNotes, this.btnSave });
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FRevealDashboardExtraInfo";
            this.Text = "Dashboard Extra Info";
            this.Load += new EventHandler(this.FRevealDashboardExtraInfo_Load);
            this.ResumeLayout(false);
        }
    }
}
