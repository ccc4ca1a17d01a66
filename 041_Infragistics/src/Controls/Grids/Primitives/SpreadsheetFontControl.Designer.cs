namespace Infragistics.Controls.Grids.Primitives
{
    partial class SpreadsheetFontControl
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

        #region Component Designer generated code

        /// <summary> 
        /// Required method for Designer support - do not modify 
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            this.FT_FontName = new System.Windows.Forms.Label();
            this.TESTID_FT_FontNames = new System.Windows.Forms.ListBox();
            this.FT_FontStyle = new System.Windows.Forms.Label();
            this.TESTID_FT_FontStyles = new System.Windows.Forms.ListBox();
            this.FT_FontSize = new System.Windows.Forms.Label();
            this.TESTID_FT_FontSizes = new System.Windows.Forms.ListBox();
            this.panel1 = new System.Windows.Forms.Panel();
            this.FT_Color = new System.Windows.Forms.Label();
            this.TESTID_FT_Subscript = new System.Windows.Forms.CheckBox();
            this.TESTID_FT_Superscript = new System.Windows.Forms.CheckBox();
            this.TESTID_FT_Strikethrough = new System.Windows.Forms.CheckBox();
            this.TESTID_FT_NormalFont = new System.Windows.Forms.CheckBox();
            this.FT_Preview = new System.Windows.Forms.GroupBox();
            this.TESTID_FT_PreviewPanel = new System.Windows.Forms.Panel();
            this.fontColorPanel = new System.Windows.Forms.Panel();
            this.FT_Effects = new System.Windows.Forms.GroupBox();
            this.FT_Underline = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.cmbFontUnderlineStyles = new System.Windows.Forms.ComboBox();
            this.FT_Preview.SuspendLayout();
            this.FT_Effects.SuspendLayout();
            this.SuspendLayout();
            // 
            // FT_FontName
            // 
            this.FT_FontName.AutoSize = true;
            this.FT_FontName.Location = new System.Drawing.Point(6, 13);
            this.FT_FontName.Name = "FT_FontName";
            this.FT_FontName.Size = new System.Drawing.Size(34, 13);
            this.FT_FontName.TabIndex = 0;
            this.FT_FontName.Text = "&Font:";
            // 
            // TESTID_FT_FontNames
            // 
            this.TESTID_FT_FontNames.FormattingEnabled = true;
            this.TESTID_FT_FontNames.Location = new System.Drawing.Point(9, 29);
            this.TESTID_FT_FontNames.Name = "TESTID_FT_FontNames";
            this.TESTID_FT_FontNames.Size = new System.Drawing.Size(186, 95);
            this.TESTID_FT_FontNames.TabIndex = 1;
            // 
            // FT_FontStyle
            // 
            this.FT_FontStyle.AutoSize = true;
            this.FT_FontStyle.Location = new System.Drawing.Point(207, 13);
            this.FT_FontStyle.Name = "FT_FontStyle";
            this.FT_FontStyle.Size = new System.Drawing.Size(60, 13);
            this.FT_FontStyle.TabIndex = 0;
            this.FT_FontStyle.Text = "F&ont style:";
            // 
            // TESTID_FT_FontStyles
            // 
            this.TESTID_FT_FontStyles.FormattingEnabled = true;
            this.TESTID_FT_FontStyles.Location = new System.Drawing.Point(210, 29);
            this.TESTID_FT_FontStyles.Name = "TESTID_FT_FontStyles";
            this.TESTID_FT_FontStyles.Size = new System.Drawing.Size(120, 95);
            this.TESTID_FT_FontStyles.TabIndex = 1;
            // 
            // FT_FontSize
            // 
            this.FT_FontSize.AutoSize = true;
            this.FT_FontSize.Location = new System.Drawing.Point(340, 13);
            this.FT_FontSize.Name = "FT_FontSize";
            this.FT_FontSize.Size = new System.Drawing.Size(30, 13);
            this.FT_FontSize.TabIndex = 0;
            this.FT_FontSize.Text = "&Size:";
            // 
            // TESTID_FT_FontSizes
            // 
            this.TESTID_FT_FontSizes.FormattingEnabled = true;
            this.TESTID_FT_FontSizes.Location = new System.Drawing.Point(343, 29);
            this.TESTID_FT_FontSizes.Name = "TESTID_FT_FontSizes";
            this.TESTID_FT_FontSizes.Size = new System.Drawing.Size(120, 95);
            this.TESTID_FT_FontSizes.TabIndex = 1;
            // 
            // panel1
            // 
            this.panel1.BackColor = System.Drawing.Color.Gainsboro;
            this.panel1.Location = new System.Drawing.Point(224, 141);
            this.panel1.Margin = new System.Windows.Forms.Padding(0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(105, 1);
            this.panel1.TabIndex = 3;
            // 
            // FT_Color
            // 
            this.FT_Color.AutoSize = true;
            this.FT_Color.Location = new System.Drawing.Point(209, 134);
            this.FT_Color.Name = "FT_Color";
            this.FT_Color.Size = new System.Drawing.Size(38, 13);
            this.FT_Color.TabIndex = 2;
            this.FT_Color.Text = "&Color:";
            // 
            // TESTID_FT_Subscript
            // 
            this.TESTID_FT_Subscript.AutoSize = true;
            this.TESTID_FT_Subscript.Location = new System.Drawing.Point(6, 66);
            this.TESTID_FT_Subscript.Name = "TESTID_FT_Subscript";
            this.TESTID_FT_Subscript.Size = new System.Drawing.Size(74, 17);
            this.TESTID_FT_Subscript.TabIndex = 6;
            this.TESTID_FT_Subscript.Text = "Su&bscript";
            this.TESTID_FT_Subscript.UseVisualStyleBackColor = true;
            // 
            // TESTID_FT_Superscript
            // 
            this.TESTID_FT_Superscript.AutoSize = true;
            this.TESTID_FT_Superscript.Location = new System.Drawing.Point(6, 43);
            this.TESTID_FT_Superscript.Name = "TESTID_FT_Superscript";
            this.TESTID_FT_Superscript.Size = new System.Drawing.Size(84, 17);
            this.TESTID_FT_Superscript.TabIndex = 7;
            this.TESTID_FT_Superscript.Text = "Su&perscript";
            this.TESTID_FT_Superscript.UseVisualStyleBackColor = true;
            // 
            // TESTID_FT_Strikethrough
            // 
            this.TESTID_FT_Strikethrough.AutoSize = true;
            this.TESTID_FT_Strikethrough.Location = new System.Drawing.Point(6, 20);
            this.TESTID_FT_Strikethrough.Name = "TESTID_FT_Strikethrough";
            this.TESTID_FT_Strikethrough.Size = new System.Drawing.Size(98, 17);
            this.TESTID_FT_Strikethrough.TabIndex = 8;
            this.TESTID_FT_Strikethrough.Text = "Stri&kethrough";
            this.TESTID_FT_Strikethrough.UseVisualStyleBackColor = true;
            // 
            // TESTID_FT_NormalFont
            // 
            this.TESTID_FT_NormalFont.AutoSize = true;
            this.TESTID_FT_NormalFont.Location = new System.Drawing.Point(343, 150);
            this.TESTID_FT_NormalFont.Name = "TESTID_FT_NormalFont";
            this.TESTID_FT_NormalFont.Size = new System.Drawing.Size(88, 17);
            this.TESTID_FT_NormalFont.TabIndex = 11;
            this.TESTID_FT_NormalFont.Text = "&Normal font";
            this.TESTID_FT_NormalFont.UseVisualStyleBackColor = true;
            // 
            // FT_Preview
            // 
            this.FT_Preview.Controls.Add(this.TESTID_FT_PreviewPanel);
            this.FT_Preview.Location = new System.Drawing.Point(212, 196);
            this.FT_Preview.Name = "FT_Preview";
            this.FT_Preview.Size = new System.Drawing.Size(253, 89);
            this.FT_Preview.TabIndex = 13;
            this.FT_Preview.TabStop = false;
            this.FT_Preview.Text = "Preview";
            // 
            // TESTID_FT_PreviewPanel
            // 
            this.TESTID_FT_PreviewPanel.BackColor = System.Drawing.Color.Transparent;
            this.TESTID_FT_PreviewPanel.Location = new System.Drawing.Point(7, 17);
            this.TESTID_FT_PreviewPanel.Name = "TESTID_FT_PreviewPanel";
            this.TESTID_FT_PreviewPanel.Size = new System.Drawing.Size(240, 61);
            this.TESTID_FT_PreviewPanel.TabIndex = 0;
            // 
            // fontColorPanel
            // 
            this.fontColorPanel.BackColor = System.Drawing.Color.Transparent;
            this.fontColorPanel.Location = new System.Drawing.Point(212, 150);
            this.fontColorPanel.Name = "fontColorPanel";
            this.fontColorPanel.Size = new System.Drawing.Size(118, 30);
            this.fontColorPanel.TabIndex = 14;
            // 
            // FT_Effects
            // 
            this.FT_Effects.Controls.Add(this.TESTID_FT_Subscript);
            this.FT_Effects.Controls.Add(this.TESTID_FT_Strikethrough);
            this.FT_Effects.Controls.Add(this.TESTID_FT_Superscript);
            this.FT_Effects.Location = new System.Drawing.Point(10, 196);
            this.FT_Effects.Name = "FT_Effects";
            this.FT_Effects.Size = new System.Drawing.Size(185, 89);
            this.FT_Effects.TabIndex = 15;
            this.FT_Effects.TabStop = false;
            this.FT_Effects.Text = "Effects";
            // 
            // FT_Underline
            // 
            this.FT_Underline.AutoSize = true;
            this.FT_Underline.Location = new System.Drawing.Point(6, 134);
            this.FT_Underline.Name = "FT_Underline";
            this.FT_Underline.Size = new System.Drawing.Size(58, 13);
            this.FT_Underline.TabIndex = 16;
            this.FT_Underline.Text = "&Underline";
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.Color.Gainsboro;
            this.panel2.Location = new System.Drawing.Point(56, 141);
            this.panel2.Margin = new System.Windows.Forms.Padding(0);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(135, 1);
            this.panel2.TabIndex = 3;
            // 
            // cmbFontUnderlineStyles
            // 
            this.cmbFontUnderlineStyles.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbFontUnderlineStyles.FormattingEnabled = true;
            this.cmbFontUnderlineStyles.Location = new System.Drawing.Point(10, 150);
            this.cmbFontUnderlineStyles.Name = "cmbFontUnderlineStyles";
            this.cmbFontUnderlineStyles.Size = new System.Drawing.Size(185, 21);
            this.cmbFontUnderlineStyles.TabIndex = 17;
            // 
            // SpreadsheetFontControl
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.BackColor = System.Drawing.Color.White;
            this.Controls.Add(this.cmbFontUnderlineStyles);
            this.Controls.Add(this.FT_Underline);
            this.Controls.Add(this.FT_Effects);
            this.Controls.Add(this.fontColorPanel);
            this.Controls.Add(this.FT_Preview);
            this.Controls.Add(this.TESTID_FT_NormalFont);
            this.Controls.Add(this.FT_Color);
            this.Controls.Add(this.panel1);
            this.Controls.Add(this.TESTID_FT_FontSizes);
            this.Controls.Add(this.FT_FontSize);
            this.Controls.Add(this.TESTID_FT_FontStyles);
            this.Controls.Add(this.FT_FontStyle);
            this.Controls.Add(this.TESTID_FT_FontNames);
            this.Controls.Add(this.FT_FontName);
            this.Controls.Add(this.panel2);
            this.Name = "SpreadsheetFontControl";
            this.Size = new System.Drawing.Size(471, 391);
            this.FT_Preview.ResumeLayout(false);
            this.FT_Effects.ResumeLayout(false);
            this.FT_Effects.PerformLayout();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private System.Windows.Forms.Label FT_FontName;
        private System.Windows.Forms.ListBox TESTID_FT_FontNames;
        private System.Windows.Forms.Label FT_FontStyle;
        private System.Windows.Forms.ListBox TESTID_FT_FontStyles;
        private System.Windows.Forms.Label FT_FontSize;
        private System.Windows.Forms.ListBox TESTID_FT_FontSizes;
        private System.Windows.Forms.Panel panel1;
        private System.Windows.Forms.Label FT_Color;
        private System.Windows.Forms.CheckBox TESTID_FT_Subscript;
        private System.Windows.Forms.CheckBox TESTID_FT_Superscript;
        private System.Windows.Forms.CheckBox TESTID_FT_Strikethrough;
        private System.Windows.Forms.CheckBox TESTID_FT_NormalFont;
        private System.Windows.Forms.GroupBox FT_Preview;
        private System.Windows.Forms.Panel TESTID_FT_PreviewPanel;
        private System.Windows.Forms.Panel fontColorPanel;
        private System.Windows.Forms.GroupBox FT_Effects;
        private System.Windows.Forms.Label FT_Underline;
        private System.Windows.Forms.Panel panel2;
        private System.Windows.Forms.ComboBox cmbFontUnderlineStyles;
    }
}
