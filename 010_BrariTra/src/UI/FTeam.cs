using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using BMScommon.Models.MonthEnd;
using BrariTra.Services;
using Infragistics.Win.Misc;

namespace BrariTra.UI
{
    /// <summary>
    /// Picks the team of the current database and site from the ERP users. The caller's myTeam is
    /// changed in place, and Save writes it to the config database.
    /// </summary>
    public class FTeam : Form
    {
        public string currentDatabase = "";
        public string currentSiteId = "";
        public Team myTeam;
        public List<string> VisualUsers;

        private ListBox LstUsers;
        private ListBox LstTeam;
        private UltraButton btnAdd;
        private UltraButton btnRemove;
        private UltraButton btnSave;
        private Label label1;
        private Label label2;

        public FTeam()
        {
            InitializeComponent();
        }

        private void FTeam_Load(object sender, EventArgs e)
        {
            Text = $"Team - {currentDatabase} {currentSiteId}";
            ShowLists();
        }

        /// <summary>Users already in the team are not offered again.</summary>
        private void ShowLists()
        {
            LstTeam.DataSource = myTeam.Select(m => m.Name).OrderBy(n => n).ToList();
            LstUsers.DataSource = (VisualUsers ?? new List<string>()).Except(myTeam.Select(m => m.Name)).OrderBy(n => n).ToList();
        }

        private void btnAdd_Click(object sender, EventArgs e)
        {
            foreach (string user in LstUsers.SelectedItems)
                myTeam.Add(new TeamMember { Database = currentDatabase, SiteId = currentSiteId, Name = user });
            ShowLists();
        }

        private void btnRemove_Click(object sender, EventArgs e)
        {
            var names = LstTeam.SelectedItems.Cast<string>().ToList();
            myTeam.RemoveAll(m => names.Contains(m.Name));
            ShowLists();
        }

        private void btnSave_Click(object sender, EventArgs e)
        {
            try
            {
                SqliteDataAccess.SaveTeam(currentDatabase, currentSiteId, myTeam);
                Close();
            }
            catch (Exception ex)
            {
                MessageBox.Show("Uh-oh, something went wrong while saving the team\n\r" + ex.Message, "TORSATRA365", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
            }
        }

        private void InitializeComponent()
        {
            this.LstUsers = new ListBox();
            this.LstTeam = new ListBox();
            this.btnAdd = new UltraButton();
            this.btnRemove = new UltraButton();
            this.btnSave = new UltraButton();
            this.label1 = new Label();
            this.label2 = new Label();
            this.SuspendLayout();
            this.label1.Location = new System.Drawing.Point(12, 9);
            this.label1.Size = new System.Drawing.Size(220, 18);
            this.label1.Text = "Users";
            this.label2.Location = new System.Drawing.Point(330, 9);
            this.label2.Size = new System.Drawing.Size(220, 18);
            this.label2.Text = "Team";
            this.LstUsers.Location = new System.Drawing.Point(12, 30);
            this.LstUsers.Size = new System.Drawing.Size(220, 300);
            this.LstUsers.SelectionMode = SelectionMode.MultiExtended;
            this.LstTeam.Location = new System.Drawing.Point(330, 30);
            this.LstTeam.Size = new System.Drawing.Size(220, 300);
            this.LstTeam.SelectionMode = SelectionMode.MultiExtended;
            this.btnAdd.Location = new System.Drawing.Point(240, 120);
            this.btnAdd.Size = new System.Drawing.Size(82, 25);
            this.btnAdd.Text = "Add >";
            this.btnAdd.Click += new EventHandler(this.btnAdd_Click);
            this.btnRemove.Location = new System.Drawing.Point(240, 155);
            this.btnRemove.Size = new System.Drawing.Size(82, 25);
            this.btnRemove.Text = "< Remove";
            this.btnRemove.Click += new EventHandler(this.btnRemove_Click);
            this.btnSave.Location = new System.Drawing.Point(450, 340);
            this.btnSave.Size = new System.Drawing.Size(100, 25);
            this.btnSave.Text = "Save";
            this.btnSave.Click += new EventHandler(this.btnSave_Click);
            this.ClientSize = new System.Drawing.Size(564, 377);
            this.Controls.AddRange(new Control[] { this.label1, this.label2, this.LstUsers, this.LstTeam, this.btnAdd, this.btnRemove, this.btnSave });
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "FTeam";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Team";
            this.Load += new EventHandler(this.FTeam_Load);
            this.ResumeLayout(false);
        }
    }
}
