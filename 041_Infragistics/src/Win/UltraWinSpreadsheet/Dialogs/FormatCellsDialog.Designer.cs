namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
        internal partial class FormatCellsDialog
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
            this.mainTabControl = new System.Windows.Forms.TabControl();
            this.tabNumber = new System.Windows.Forms.TabPage();
            this.tableLayoutPanel1 = new System.Windows.Forms.TableLayoutPanel();
            this.NumberOfColumnsPanel = new System.Windows.Forms.FlowLayoutPanel();
            this.NT_DecimalPlaces = new System.Windows.Forms.Label();
            this.NumberOfColumns = new System.Windows.Forms.NumericUpDown();
            this.TESTID_NT_Formats = new System.Windows.Forms.ListView();
            this.TESTID_NT_CustomizedFormatMask = new System.Windows.Forms.TextBox();
            this.TESTID_NT_FormatsHeader = new System.Windows.Forms.Label();
            this.TESTID_NT_Description = new System.Windows.Forms.Label();
            this.NT_Sample = new System.Windows.Forms.GroupBox();
            this.TESTID_NT_PreviewPanel = new System.Windows.Forms.Panel();
            this.TESTID_NT_Category = new System.Windows.Forms.ListBox();
            this.NT_Category = new System.Windows.Forms.Label();
            this.tabAlignment = new System.Windows.Forms.TabPage();
            this.TESTID_AT_MergeCells = new System.Windows.Forms.CheckBox();
            this.TESTID_AT_ShrinkToFit = new System.Windows.Forms.CheckBox();
            this.chkWrapText = new System.Windows.Forms.CheckBox();
            this.spinIndent = new System.Windows.Forms.NumericUpDown();
            this.cmbVerticalTextAlignment = new System.Windows.Forms.ComboBox();
            this.AT_Vertical = new System.Windows.Forms.Label();
            this.AT_Indent = new System.Windows.Forms.Label();
            this.cmbHorizontalTextAlignment = new System.Windows.Forms.ComboBox();
            this.AT_Horizontal = new System.Windows.Forms.Label();
            this.AT_TextControl = new System.Windows.Forms.Label();
            this.panel3 = new System.Windows.Forms.Panel();
            this.AT_TextAlignment = new System.Windows.Forms.Label();
            this.panel2 = new System.Windows.Forms.Panel();
            this.tabFont = new System.Windows.Forms.TabPage();
            this.spreadsheetFontControl1 = new Infragistics.Controls.Grids.Primitives.SpreadsheetFontControl();
            this.tabBorder = new System.Windows.Forms.TabPage();
            this.BT_PreviewPanel = new System.Windows.Forms.Panel();
            this.BT_InsidePresetPanel = new System.Windows.Forms.Panel();
            this.BT_OutlinePresetPanel = new System.Windows.Forms.Panel();
            this.BT_DiagonalDownBorderPanel = new System.Windows.Forms.Panel();
            this.BT_RightBorderPanel = new System.Windows.Forms.Panel();
            this.BT_InsideVertBorderPanel = new System.Windows.Forms.Panel();
            this.BT_LeftBorderPanel = new System.Windows.Forms.Panel();
            this.BT_DiagonalUpBorderPanel = new System.Windows.Forms.Panel();
            this.BT_BottomBorderPanel = new System.Windows.Forms.Panel();
            this.BT_InsideHorzBorderPanel = new System.Windows.Forms.Panel();
            this.BT_TopBorderPanel = new System.Windows.Forms.Panel();
            this.BT_NonePresetPanel = new System.Windows.Forms.Panel();
            this.BT_InsidePreset = new System.Windows.Forms.Label();
            this.BT_OutlinePreset = new System.Windows.Forms.Label();
            this.BT_NonePreset = new System.Windows.Forms.Label();
            this.BT_Description = new System.Windows.Forms.Label();
            this.BT_Line = new System.Windows.Forms.GroupBox();
            this.borderColorPanel = new System.Windows.Forms.Panel();
            this.BT_Color = new System.Windows.Forms.Label();
            this.TESTID_BT_LineStyles = new System.Windows.Forms.ListBox();
            this.BT_Style = new System.Windows.Forms.Label();
            this.BT_Border = new System.Windows.Forms.Label();
            this.panel6 = new System.Windows.Forms.Panel();
            this.BT_Presets = new System.Windows.Forms.Label();
            this.panel4 = new System.Windows.Forms.Panel();
            this.tabFill = new System.Windows.Forms.TabPage();
            this.TESTID_FILLT_NoColor = new System.Windows.Forms.Button();
            this.FILLT_Sample = new System.Windows.Forms.GroupBox();
            this.TESTID_FILLT_PreviewPanel = new System.Windows.Forms.Panel();
            this.TESTID_FILLT_PatternStyle = new System.Windows.Forms.ComboBox();
            this.patternColorPanel = new System.Windows.Forms.Panel();
            this.backgroundColorPanel = new System.Windows.Forms.Panel();
            this.FILLT_PatternStyle = new System.Windows.Forms.Label();
            this.FILLT_PatternColor = new System.Windows.Forms.Label();
            this.FILLT_BackgroundColor = new System.Windows.Forms.Label();
            this.panel11 = new System.Windows.Forms.Panel();
            this.panel8 = new System.Windows.Forms.Panel();
            this.panel7 = new System.Windows.Forms.Panel();
            this.tabProtection = new System.Windows.Forms.TabPage();
            this.TESTID_PT_Description = new System.Windows.Forms.Label();
            this.TESTID_PT_Locked = new System.Windows.Forms.CheckBox();
            this.TESTID_PT_Hidden = new System.Windows.Forms.CheckBox();
            this.TESTID_DIALOG_Cancel = new System.Windows.Forms.Button();
            this.TESTID_DIALOG_OK = new System.Windows.Forms.Button();
            this.mainTabControl.SuspendLayout();
            this.tabNumber.SuspendLayout();
            this.tableLayoutPanel1.SuspendLayout();
            this.NumberOfColumnsPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.NumberOfColumns)).BeginInit();
            this.NT_Sample.SuspendLayout();
            this.tabAlignment.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.spinIndent)).BeginInit();
            this.tabFont.SuspendLayout();
            this.tabBorder.SuspendLayout();
            this.BT_Line.SuspendLayout();
            this.tabFill.SuspendLayout();
            this.FILLT_Sample.SuspendLayout();
            this.tabProtection.SuspendLayout();
            this.SuspendLayout();
            // 
            // mainTabControl
            // 
            this.mainTabControl.Controls.Add(this.tabNumber);
            this.mainTabControl.Controls.Add(this.tabAlignment);
            this.mainTabControl.Controls.Add(this.tabFont);
            this.mainTabControl.Controls.Add(this.tabBorder);
            this.mainTabControl.Controls.Add(this.tabFill);
            this.mainTabControl.Controls.Add(this.tabProtection);
            this.mainTabControl.Location = new System.Drawing.Point(6, 8);
            this.mainTabControl.Margin = new System.Windows.Forms.Padding(2);
            this.mainTabControl.Name = "mainTabControl";
            this.mainTabControl.SelectedIndex = 0;
            this.mainTabControl.Size = new System.Drawing.Size(479, 417);
            this.mainTabControl.TabIndex = 0;
            this.mainTabControl.Visible = false;
            // 
            // tabNumber
            // 
            this.tabNumber.Controls.Add(this.tableLayoutPanel1);
            this.tabNumber.Controls.Add(this.TESTID_NT_Description);
            this.tabNumber.Controls.Add(this.NT_Sample);
            this.tabNumber.Controls.Add(this.TESTID_NT_Category);
            this.tabNumber.Controls.Add(this.NT_Category);
            this.tabNumber.Location = new System.Drawing.Point(4, 22);
            this.tabNumber.Margin = new System.Windows.Forms.Padding(2);
            this.tabNumber.Name = "tabNumber";
            this.tabNumber.Padding = new System.Windows.Forms.Padding(2);
            this.tabNumber.Size = new System.Drawing.Size(471, 391);
            this.tabNumber.TabIndex = 0;
            this.tabNumber.Text = "Number";
            this.tabNumber.UseVisualStyleBackColor = true;
            // 
            // tableLayoutPanel1
            // 
            this.tableLayoutPanel1.ColumnCount = 1;
            this.tableLayoutPanel1.ColumnStyles.Add(new System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100F));
            this.tableLayoutPanel1.Controls.Add(this.NumberOfColumnsPanel, 0, 0);
            this.tableLayoutPanel1.Controls.Add(this.TESTID_NT_Formats, 0, 3);
            this.tableLayoutPanel1.Controls.Add(this.TESTID_NT_CustomizedFormatMask, 0, 2);
            this.tableLayoutPanel1.Controls.Add(this.TESTID_NT_FormatsHeader, 0, 1);
            this.tableLayoutPanel1.Location = new System.Drawing.Point(153, 79);
            this.tableLayoutPanel1.Name = "tableLayoutPanel1";
            this.tableLayoutPanel1.RowCount = 4;
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.RowStyles.Add(new System.Windows.Forms.RowStyle());
            this.tableLayoutPanel1.Size = new System.Drawing.Size(308, 207);
            this.tableLayoutPanel1.TabIndex = 11;
            // 
            // NumberOfColumnsPanel
            // 
            this.NumberOfColumnsPanel.Controls.Add(this.NT_DecimalPlaces);
            this.NumberOfColumnsPanel.Controls.Add(this.NumberOfColumns);
            this.NumberOfColumnsPanel.Location = new System.Drawing.Point(0, 3);
            this.NumberOfColumnsPanel.Margin = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.NumberOfColumnsPanel.Name = "NumberOfColumnsPanel";
            this.NumberOfColumnsPanel.Size = new System.Drawing.Size(298, 29);
            this.NumberOfColumnsPanel.TabIndex = 8;
            this.NumberOfColumnsPanel.Visible = false;
            // 
            // NT_DecimalPlaces
            // 
            this.NT_DecimalPlaces.AutoSize = true;
            this.NT_DecimalPlaces.Location = new System.Drawing.Point(0, 4);
            this.NT_DecimalPlaces.Margin = new System.Windows.Forms.Padding(0, 4, 2, 0);
            this.NT_DecimalPlaces.Name = "NT_DecimalPlaces";
            this.NT_DecimalPlaces.Size = new System.Drawing.Size(82, 13);
            this.NT_DecimalPlaces.TabIndex = 3;
            this.NT_DecimalPlaces.Text = "&Decimal places:";
            // 
            // NumberOfColumns
            // 
            this.NumberOfColumns.Location = new System.Drawing.Point(86, 2);
            this.NumberOfColumns.Margin = new System.Windows.Forms.Padding(2);
            this.NumberOfColumns.Name = "NumberOfColumns";
            this.NumberOfColumns.Size = new System.Drawing.Size(70, 20);
            this.NumberOfColumns.TabIndex = 7;
            this.NumberOfColumns.ValueChanged += new System.EventHandler(this.NumberOfColumns_ValueChanged);
            // 
            // TESTID_NT_Formats
            // 
            this.TESTID_NT_Formats.Anchor = ((System.Windows.Forms.AnchorStyles)((((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Bottom) 
            | System.Windows.Forms.AnchorStyles.Left) 
            | System.Windows.Forms.AnchorStyles.Right)));
            this.TESTID_NT_Formats.FullRowSelect = true;
            this.TESTID_NT_Formats.HideSelection = false;
            this.TESTID_NT_Formats.Location = new System.Drawing.Point(0, 79);
            this.TESTID_NT_Formats.Margin = new System.Windows.Forms.Padding(0, 3, 0, 0);
            this.TESTID_NT_Formats.MultiSelect = false;
            this.TESTID_NT_Formats.Name = "TESTID_NT_Formats";
            this.TESTID_NT_Formats.Size = new System.Drawing.Size(308, 128);
            this.TESTID_NT_Formats.TabIndex = 9;
            this.TESTID_NT_Formats.UseCompatibleStateImageBehavior = false;
            this.TESTID_NT_Formats.View = System.Windows.Forms.View.List;
            this.TESTID_NT_Formats.Visible = false;
            // 
            // TESTID_NT_CustomizedFormatMask
            // 
            this.TESTID_NT_CustomizedFormatMask.Location = new System.Drawing.Point(0, 53);
            this.TESTID_NT_CustomizedFormatMask.Margin = new System.Windows.Forms.Padding(0, 3, 0, 3);
            this.TESTID_NT_CustomizedFormatMask.Name = "TESTID_NT_CustomizedFormatMask";
            this.TESTID_NT_CustomizedFormatMask.Size = new System.Drawing.Size(308, 20);
            this.TESTID_NT_CustomizedFormatMask.TabIndex = 10;
            this.TESTID_NT_CustomizedFormatMask.Visible = false;
            // 
            // TESTID_NT_FormatsHeader
            // 
            this.TESTID_NT_FormatsHeader.Location = new System.Drawing.Point(0, 35);
            this.TESTID_NT_FormatsHeader.Margin = new System.Windows.Forms.Padding(0);
            this.TESTID_NT_FormatsHeader.Name = "TESTID_NT_FormatsHeader";
            this.TESTID_NT_FormatsHeader.Size = new System.Drawing.Size(291, 15);
            this.TESTID_NT_FormatsHeader.TabIndex = 12;
            this.TESTID_NT_FormatsHeader.Text = "FormatsHeader";
            this.TESTID_NT_FormatsHeader.TextAlign = System.Drawing.ContentAlignment.MiddleLeft;
            this.TESTID_NT_FormatsHeader.Visible = false;
            // 
            // TESTID_NT_Description
            // 
            this.TESTID_NT_Description.Location = new System.Drawing.Point(10, 310);
            this.TESTID_NT_Description.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.TESTID_NT_Description.Name = "TESTID_NT_Description";
            this.TESTID_NT_Description.Size = new System.Drawing.Size(448, 65);
            this.TESTID_NT_Description.TabIndex = 6;
            // 
            // NT_Sample
            // 
            this.NT_Sample.Controls.Add(this.TESTID_NT_PreviewPanel);
            this.NT_Sample.Location = new System.Drawing.Point(153, 16);
            this.NT_Sample.Margin = new System.Windows.Forms.Padding(2);
            this.NT_Sample.Name = "NT_Sample";
            this.NT_Sample.Padding = new System.Windows.Forms.Padding(2);
            this.NT_Sample.Size = new System.Drawing.Size(308, 58);
            this.NT_Sample.TabIndex = 2;
            this.NT_Sample.TabStop = false;
            this.NT_Sample.Text = "Sample";
            // 
            // TESTID_NT_PreviewPanel
            // 
            this.TESTID_NT_PreviewPanel.BackColor = System.Drawing.Color.Transparent;
            this.TESTID_NT_PreviewPanel.Location = new System.Drawing.Point(11, 19);
            this.TESTID_NT_PreviewPanel.Margin = new System.Windows.Forms.Padding(2);
            this.TESTID_NT_PreviewPanel.Name = "TESTID_NT_PreviewPanel";
            this.TESTID_NT_PreviewPanel.Size = new System.Drawing.Size(287, 27);
            this.TESTID_NT_PreviewPanel.TabIndex = 0;
            // 
            // TESTID_NT_Category
            // 
            this.TESTID_NT_Category.FormattingEnabled = true;
            this.TESTID_NT_Category.Location = new System.Drawing.Point(10, 22);
            this.TESTID_NT_Category.Margin = new System.Windows.Forms.Padding(2);
            this.TESTID_NT_Category.Name = "TESTID_NT_Category";
            this.TESTID_NT_Category.Size = new System.Drawing.Size(136, 264);
            this.TESTID_NT_Category.TabIndex = 1;
            // 
            // NT_Category
            // 
            this.NT_Category.AutoSize = true;
            this.NT_Category.Location = new System.Drawing.Point(8, 7);
            this.NT_Category.Margin = new System.Windows.Forms.Padding(2, 0, 2, 0);
            this.NT_Category.Name = "NT_Category";
            this.NT_Category.Size = new System.Drawing.Size(49, 13);
            this.NT_Category.TabIndex = 0;
            this.NT_Category.Text = "&Category";
            // 
            // tabAlignment
            // 
            this.tabAlignment.Controls.Add(this.TESTID_AT_MergeCells);
            this.tabAlignment.Controls.Add(this.TESTID_AT_ShrinkToFit);
            this.tabAlignment.Controls.Add(this.chkWrapText);
            this.tabAlignment.Controls.Add(this.spinIndent);
            this.tabAlignment.Controls.Add(this.cmbVerticalTextAlignment);
            this.tabAlignment.Controls.Add(this.AT_Vertical);
            this.tabAlignment.Controls.Add(this.AT_Indent);
            this.tabAlignment.Controls.Add(this.cmbHorizontalTextAlignment);
            this.tabAlignment.Controls.Add(this.AT_Horizontal);
            this.tabAlignment.Controls.Add(this.AT_TextControl);
            this.tabAlignment.Controls.Add(this.panel3);
            this.tabAlignment.Controls.Add(this.AT_TextAlignment);
            this.tabAlignment.Controls.Add(this.panel2);
            this.tabAlignment.Location = new System.Drawing.Point(4, 22);
            this.tabAlignment.Margin = new System.Windows.Forms.Padding(2);
            this.tabAlignment.Name = "tabAlignment";
            this.tabAlignment.Padding = new System.Windows.Forms.Padding(2);
            this.tabAlignment.Size = new System.Drawing.Size(471, 391);
            this.tabAlignment.TabIndex = 1;
            this.tabAlignment.Text = "Alignment";
            this.tabAlignment.UseVisualStyleBackColor = true;
            // 
            // TESTID_AT_MergeCells
            // 
            this.TESTID_AT_MergeCells.AutoSize = true;
            this.TESTID_AT_MergeCells.Location = new System.Drawing.Point(21, 216);
            this.TESTID_AT_MergeCells.Name = "TESTID_AT_MergeCells";
            this.TESTID_AT_MergeCells.Size = new System.Drawing.Size(80, 17);
            this.TESTID_AT_MergeCells.TabIndex = 5;
            this.TESTID_AT_MergeCells.Text = "&Merge cells";
            this.TESTID_AT_MergeCells.UseVisualStyleBackColor = true;
            // 
            // TESTID_AT_ShrinkToFit
            // 
            this.TESTID_AT_ShrinkToFit.AutoSize = true;
            this.TESTID_AT_ShrinkToFit.Location = new System.Drawing.Point(21, 193);
            this.TESTID_AT_ShrinkToFit.Name = "TESTID_AT_ShrinkToFit";
            this.TESTID_AT_ShrinkToFit.Size = new System.Drawing.Size(79, 17);
            this.TESTID_AT_ShrinkToFit.TabIndex = 5;
            this.TESTID_AT_ShrinkToFit.Text = "Shrin&k to fit";
            this.TESTID_AT_ShrinkToFit.UseVisualStyleBackColor = true;
            // 
            // chkWrapText
            // 
            this.chkWrapText.AutoSize = true;
            this.chkWrapText.Location = new System.Drawing.Point(21, 170);
            this.chkWrapText.Name = "chkWrapText";
            this.chkWrapText.Size = new System.Drawing.Size(76, 17);
            this.chkWrapText.TabIndex = 5;
            this.chkWrapText.Text = "&Wrap Text";
            this.chkWrapText.UseVisualStyleBackColor = true;
            // 
            // spinIndent
            // 
            this.spinIndent.Location = new System.Drawing.Point(168, 64);
            this.spinIndent.Maximum = new decimal(new int[] {
            1000,
            0,
            0,
            0});
            this.spinIndent.Name = "spinIndent";
            this.spinIndent.Size = new System.Drawing.Size(72, 20);
            this.spinIndent.TabIndex = 4;
            // 
            // cmbVerticalTextAlignment
            // 
            this.cmbVerticalTextAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbVerticalTextAlignment.FormattingEnabled = true;
            this.cmbVerticalTextAlignment.Location = new System.Drawing.Point(21, 89);
            this.cmbVerticalTextAlignment.Name = "cmbVerticalTextAlignment";
            this.cmbVerticalTextAlignment.Size = new System.Drawing.Size(134, 21);
            this.cmbVerticalTextAlignment.TabIndex = 3;
            // 
            // AT_Vertical
            // 
            this.AT_Vertical.AutoSize = true;
            this.AT_Vertical.Location = new System.Drawing.Point(18, 73);
            this.AT_Vertical.Name = "AT_Vertical";
            this.AT_Vertical.Size = new System.Drawing.Size(42, 13);
            this.AT_Vertical.TabIndex = 2;
            this.AT_Vertical.Text = "&Vertical";
            // 
            // AT_Indent
            // 
            this.AT_Indent.AutoSize = true;
            this.AT_Indent.Location = new System.Drawing.Point(165, 47);
            this.AT_Indent.Name = "AT_Indent";
            this.AT_Indent.Size = new System.Drawing.Size(37, 13);
            this.AT_Indent.TabIndex = 2;
            this.AT_Indent.Text = "Indent";
            // 
            // cmbHorizontalTextAlignment
            // 
            this.cmbHorizontalTextAlignment.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.cmbHorizontalTextAlignment.FormattingEnabled = true;
            this.cmbHorizontalTextAlignment.Location = new System.Drawing.Point(21, 43);
            this.cmbHorizontalTextAlignment.Name = "cmbHorizontalTextAlignment";
            this.cmbHorizontalTextAlignment.Size = new System.Drawing.Size(134, 21);
            this.cmbHorizontalTextAlignment.TabIndex = 3;
            // 
            // AT_Horizontal
            // 
            this.AT_Horizontal.AutoSize = true;
            this.AT_Horizontal.Location = new System.Drawing.Point(18, 27);
            this.AT_Horizontal.Name = "AT_Horizontal";
            this.AT_Horizontal.Size = new System.Drawing.Size(54, 13);
            this.AT_Horizontal.TabIndex = 2;
            this.AT_Horizontal.Text = "&Horizontal";
            // 
            // AT_TextControl
            // 
            this.AT_TextControl.AutoSize = true;
            this.AT_TextControl.Location = new System.Drawing.Point(6, 147);
            this.AT_TextControl.Name = "AT_TextControl";
            this.AT_TextControl.Size = new System.Drawing.Size(63, 13);
            this.AT_TextControl.TabIndex = 0;
            this.AT_TextControl.Text = "Text control";
            // 
            // panel3
            // 
            this.panel3.BackColor = System.Drawing.Color.Gainsboro;
            this.panel3.Location = new System.Drawing.Point(21, 154);
            this.panel3.Margin = new System.Windows.Forms.Padding(0);
            this.panel3.Name = "panel3";
            this.panel3.Size = new System.Drawing.Size(438, 1);
            this.panel3.TabIndex = 1;
            // 
            // AT_TextAlignment
            // 
            this.AT_TextAlignment.AutoSize = true;
            this.AT_TextAlignment.Location = new System.Drawing.Point(6, 6);
            this.AT_TextAlignment.Name = "AT_TextAlignment";
            this.AT_TextAlignment.Size = new System.Drawing.Size(76, 13);
            this.AT_TextAlignment.TabIndex = 0;
            this.AT_TextAlignment.Text = "Text alignment";
            // 
            // panel2
            // 
            this.panel2.BackColor = System.Drawing.Color.Gainsboro;
            this.panel2.Location = new System.Drawing.Point(21, 14);
            this.panel2.Margin = new System.Windows.Forms.Padding(0);
            this.panel2.Name = "panel2";
            this.panel2.Size = new System.Drawing.Size(438, 1);
            this.panel2.TabIndex = 1;
            // 
            // tabFont
            // 
            this.tabFont.Controls.Add(this.spreadsheetFontControl1);
            this.tabFont.Location = new System.Drawing.Point(4, 22);
            this.tabFont.Margin = new System.Windows.Forms.Padding(2);
            this.tabFont.Name = "tabFont";
            this.tabFont.Size = new System.Drawing.Size(471, 391);
            this.tabFont.TabIndex = 2;
            this.tabFont.Text = "Font";
            this.tabFont.UseVisualStyleBackColor = true;
            // 
            // spreadsheetFontControl1
            // 
            this.spreadsheetFontControl1.BackColor = System.Drawing.Color.White;
            this.spreadsheetFontControl1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.spreadsheetFontControl1.Location = new System.Drawing.Point(0, 0);
            this.spreadsheetFontControl1.Name = "spreadsheetFontControl1";
            this.spreadsheetFontControl1.Size = new System.Drawing.Size(471, 391);
            this.spreadsheetFontControl1.TabIndex = 0;
            // 
            // tabBorder
            // 
            this.tabBorder.Controls.Add(this.BT_PreviewPanel);
            this.tabBorder.Controls.Add(this.BT_InsidePresetPanel);
            this.tabBorder.Controls.Add(this.BT_OutlinePresetPanel);
            this.tabBorder.Controls.Add(this.BT_DiagonalDownBorderPanel);
            this.tabBorder.Controls.Add(this.BT_RightBorderPanel);
            this.tabBorder.Controls.Add(this.BT_InsideVertBorderPanel);
            this.tabBorder.Controls.Add(this.BT_LeftBorderPanel);
            this.tabBorder.Controls.Add(this.BT_DiagonalUpBorderPanel);
            this.tabBorder.Controls.Add(this.BT_BottomBorderPanel);
            this.tabBorder.Controls.Add(this.BT_InsideHorzBorderPanel);
            this.tabBorder.Controls.Add(this.BT_TopBorderPanel);
            this.tabBorder.Controls.Add(this.BT_NonePresetPanel);
            this.tabBorder.Controls.Add(this.BT_InsidePreset);
            this.tabBorder.Controls.Add(this.BT_OutlinePreset);
            this.tabBorder.Controls.Add(this.BT_NonePreset);
            this.tabBorder.Controls.Add(this.BT_Description);
            this.tabBorder.Controls.Add(this.BT_Line);
            this.tabBorder.Controls.Add(this.BT_Border);
            this.tabBorder.Controls.Add(this.panel6);
            this.tabBorder.Controls.Add(this.BT_Presets);
            this.tabBorder.Controls.Add(this.panel4);
            this.tabBorder.Location = new System.Drawing.Point(4, 22);
            this.tabBorder.Margin = new System.Windows.Forms.Padding(2);
            this.tabBorder.Name = "tabBorder";
            this.tabBorder.Size = new System.Drawing.Size(471, 391);
            this.tabBorder.TabIndex = 3;
            this.tabBorder.Text = "Border";
            this.tabBorder.UseVisualStyleBackColor = true;
            // 
            // BT_PreviewPanel
            // 
            this.BT_PreviewPanel.Location = new System.Drawing.Point(242, 130);
            this.BT_PreviewPanel.Name = "BT_PreviewPanel";
            this.BT_PreviewPanel.Size = new System.Drawing.Size(132, 132);
            this.BT_PreviewPanel.TabIndex = 8;
            // 
            // BT_InsidePresetPanel
            // 
            this.BT_InsidePresetPanel.Location = new System.Drawing.Point(369, 30);
            this.BT_InsidePresetPanel.Name = "BT_InsidePresetPanel";
            this.BT_InsidePresetPanel.Size = new System.Drawing.Size(50, 50);
            this.BT_InsidePresetPanel.TabIndex = 7;
            // 
            // BT_OutlinePresetPanel
            // 
            this.BT_OutlinePresetPanel.Location = new System.Drawing.Point(306, 30);
            this.BT_OutlinePresetPanel.Name = "BT_OutlinePresetPanel";
            this.BT_OutlinePresetPanel.Size = new System.Drawing.Size(50, 50);
            this.BT_OutlinePresetPanel.TabIndex = 7;
            // 
            // BT_DiagonalDownBorderPanel
            // 
            this.BT_DiagonalDownBorderPanel.Location = new System.Drawing.Point(380, 268);
            this.BT_DiagonalDownBorderPanel.Name = "BT_DiagonalDownBorderPanel";
            this.BT_DiagonalDownBorderPanel.Size = new System.Drawing.Size(40, 40);
            this.BT_DiagonalDownBorderPanel.TabIndex = 7;
            // 
            // BT_RightBorderPanel
            // 
            this.BT_RightBorderPanel.Location = new System.Drawing.Point(334, 268);
            this.BT_RightBorderPanel.Name = "BT_RightBorderPanel";
            this.BT_RightBorderPanel.Size = new System.Drawing.Size(40, 40);
            this.BT_RightBorderPanel.TabIndex = 7;
            // 
            // BT_InsideVertBorderPanel
            // 
            this.BT_InsideVertBorderPanel.Location = new System.Drawing.Point(288, 268);
            this.BT_InsideVertBorderPanel.Name = "BT_InsideVertBorderPanel";
            this.BT_InsideVertBorderPanel.Size = new System.Drawing.Size(40, 40);
            this.BT_InsideVertBorderPanel.TabIndex = 7;
            // 
            // BT_LeftBorderPanel
            // 
            this.BT_LeftBorderPanel.Location = new System.Drawing.Point(242, 268);
            this.BT_LeftBorderPanel.Name = "BT_LeftBorderPanel";
            this.BT_LeftBorderPanel.Size = new System.Drawing.Size(40, 40);
            this.BT_LeftBorderPanel.TabIndex = 7;
            // 
            // BT_DiagonalUpBorderPanel
            // 
            this.BT_DiagonalUpBorderPanel.Location = new System.Drawing.Point(194, 268);
            this.BT_DiagonalUpBorderPanel.Name = "BT_DiagonalUpBorderPanel";
            this.BT_DiagonalUpBorderPanel.Size = new System.Drawing.Size(40, 40);
            this.BT_DiagonalUpBorderPanel.TabIndex = 7;
            // 
            // BT_BottomBorderPanel
            // 
            this.BT_BottomBorderPanel.Location = new System.Drawing.Point(194, 222);
            this.BT_BottomBorderPanel.Name = "BT_BottomBorderPanel";
            this.BT_BottomBorderPanel.Size = new System.Drawing.Size(40, 40);
            this.BT_BottomBorderPanel.TabIndex = 7;
            // 
            // BT_InsideHorzBorderPanel
            // 
            this.BT_InsideHorzBorderPanel.Location = new System.Drawing.Point(194, 176);
            this.BT_InsideHorzBorderPanel.Name = "BT_InsideHorzBorderPanel";
            this.BT_InsideHorzBorderPanel.Size = new System.Drawing.Size(40, 40);
            this.BT_InsideHorzBorderPanel.TabIndex = 7;
            // 
            // BT_TopBorderPanel
            // 
            this.BT_TopBorderPanel.Location = new System.Drawing.Point(194, 130);
            this.BT_TopBorderPanel.Name = "BT_TopBorderPanel";
            this.BT_TopBorderPanel.Size = new System.Drawing.Size(40, 40);
            this.BT_TopBorderPanel.TabIndex = 7;
            // 
            // BT_NonePresetPanel
            // 
            this.BT_NonePresetPanel.Location = new System.Drawing.Point(243, 30);
            this.BT_NonePresetPanel.Name = "BT_NonePresetPanel";
            this.BT_NonePresetPanel.Size = new System.Drawing.Size(50, 50);
            this.BT_NonePresetPanel.TabIndex = 7;
            // 
            // BT_InsidePreset
            // 
            this.BT_InsidePreset.Location = new System.Drawing.Point(371, 83);
            this.BT_InsidePreset.Name = "BT_InsidePreset";
            this.BT_InsidePreset.Size = new System.Drawing.Size(47, 13);
            this.BT_InsidePreset.TabIndex = 6;
            this.BT_InsidePreset.Text = "Inside";
            this.BT_InsidePreset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // BT_OutlinePreset
            // 
            this.BT_OutlinePreset.Location = new System.Drawing.Point(308, 84);
            this.BT_OutlinePreset.Name = "BT_OutlinePreset";
            this.BT_OutlinePreset.Size = new System.Drawing.Size(47, 13);
            this.BT_OutlinePreset.TabIndex = 6;
            this.BT_OutlinePreset.Text = "Outline";
            this.BT_OutlinePreset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // BT_NonePreset
            // 
            this.BT_NonePreset.Location = new System.Drawing.Point(246, 83);
            this.BT_NonePreset.Name = "BT_NonePreset";
            this.BT_NonePreset.Size = new System.Drawing.Size(46, 15);
            this.BT_NonePreset.TabIndex = 6;
            this.BT_NonePreset.Text = "None";
            this.BT_NonePreset.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // BT_Description
            // 
            this.BT_Description.Location = new System.Drawing.Point(9, 333);
            this.BT_Description.Name = "BT_Description";
            this.BT_Description.Size = new System.Drawing.Size(450, 38);
            this.BT_Description.TabIndex = 5;
            this.BT_Description.Text = "The selected border style can be applied by clicking the presets or the buttons a" +
    "round the preview diagram.";
            // 
            // BT_Line
            // 
            this.BT_Line.Controls.Add(this.borderColorPanel);
            this.BT_Line.Controls.Add(this.BT_Color);
            this.BT_Line.Controls.Add(this.TESTID_BT_LineStyles);
            this.BT_Line.Controls.Add(this.BT_Style);
            this.BT_Line.Location = new System.Drawing.Point(12, 9);
            this.BT_Line.Name = "BT_Line";
            this.BT_Line.Size = new System.Drawing.Size(167, 251);
            this.BT_Line.TabIndex = 4;
            this.BT_Line.TabStop = false;
            this.BT_Line.Text = "Line";
            // 
            // borderColorPanel
            // 
            this.borderColorPanel.BackColor = System.Drawing.Color.Transparent;
            this.borderColorPanel.Location = new System.Drawing.Point(10, 197);
            this.borderColorPanel.Name = "borderColorPanel";
            this.borderColorPanel.Size = new System.Drawing.Size(144, 25);
            this.borderColorPanel.TabIndex = 3;
            // 
            // BT_Color
            // 
            this.BT_Color.AutoSize = true;
            this.BT_Color.Location = new System.Drawing.Point(7, 180);
            this.BT_Color.Name = "BT_Color";
            this.BT_Color.Size = new System.Drawing.Size(34, 13);
            this.BT_Color.TabIndex = 2;
            this.BT_Color.Text = "&Color:";
            // 
            // TESTID_BT_LineStyles
            // 
            this.TESTID_BT_LineStyles.FormattingEnabled = true;
            this.TESTID_BT_LineStyles.Location = new System.Drawing.Point(10, 36);
            this.TESTID_BT_LineStyles.Name = "TESTID_BT_LineStyles";
            this.TESTID_BT_LineStyles.Size = new System.Drawing.Size(147, 134);
            this.TESTID_BT_LineStyles.TabIndex = 1;
            // 
            // BT_Style
            // 
            this.BT_Style.AutoSize = true;
            this.BT_Style.Location = new System.Drawing.Point(7, 20);
            this.BT_Style.Name = "BT_Style";
            this.BT_Style.Size = new System.Drawing.Size(33, 13);
            this.BT_Style.TabIndex = 0;
            this.BT_Style.Tag = "";
            this.BT_Style.Text = "&Style:";
            // 
            // BT_Border
            // 
            this.BT_Border.AutoSize = true;
            this.BT_Border.Location = new System.Drawing.Point(192, 106);
            this.BT_Border.Name = "BT_Border";
            this.BT_Border.Size = new System.Drawing.Size(38, 13);
            this.BT_Border.TabIndex = 2;
            this.BT_Border.Text = "Border";
            // 
            // panel6
            // 
            this.panel6.BackColor = System.Drawing.Color.Gainsboro;
            this.panel6.Location = new System.Drawing.Point(207, 114);
            this.panel6.Margin = new System.Windows.Forms.Padding(0);
            this.panel6.Name = "panel6";
            this.panel6.Size = new System.Drawing.Size(238, 1);
            this.panel6.TabIndex = 3;
            // 
            // BT_Presets
            // 
            this.BT_Presets.AutoSize = true;
            this.BT_Presets.Location = new System.Drawing.Point(192, 9);
            this.BT_Presets.Name = "BT_Presets";
            this.BT_Presets.Size = new System.Drawing.Size(42, 13);
            this.BT_Presets.TabIndex = 2;
            this.BT_Presets.Text = "Presets";
            // 
            // panel4
            // 
            this.panel4.BackColor = System.Drawing.Color.Gainsboro;
            this.panel4.Location = new System.Drawing.Point(207, 17);
            this.panel4.Margin = new System.Windows.Forms.Padding(0);
            this.panel4.Name = "panel4";
            this.panel4.Size = new System.Drawing.Size(238, 1);
            this.panel4.TabIndex = 3;
            // 
            // tabFill
            // 
            this.tabFill.Controls.Add(this.TESTID_FILLT_NoColor);
            this.tabFill.Controls.Add(this.FILLT_Sample);
            this.tabFill.Controls.Add(this.TESTID_FILLT_PatternStyle);
            this.tabFill.Controls.Add(this.patternColorPanel);
            this.tabFill.Controls.Add(this.backgroundColorPanel);
            this.tabFill.Controls.Add(this.FILLT_PatternStyle);
            this.tabFill.Controls.Add(this.FILLT_PatternColor);
            this.tabFill.Controls.Add(this.FILLT_BackgroundColor);
            this.tabFill.Controls.Add(this.panel11);
            this.tabFill.Controls.Add(this.panel8);
            this.tabFill.Controls.Add(this.panel7);
            this.tabFill.Location = new System.Drawing.Point(4, 22);
            this.tabFill.Margin = new System.Windows.Forms.Padding(2);
            this.tabFill.Name = "tabFill";
            this.tabFill.Size = new System.Drawing.Size(471, 391);
            this.tabFill.TabIndex = 4;
            this.tabFill.Text = "Fill";
            this.tabFill.UseVisualStyleBackColor = true;
            // 
            // TESTID_FILLT_NoColor
            // 
            this.TESTID_FILLT_NoColor.Location = new System.Drawing.Point(10, 29);
            this.TESTID_FILLT_NoColor.Name = "TESTID_FILLT_NoColor";
            this.TESTID_FILLT_NoColor.Size = new System.Drawing.Size(219, 26);
            this.TESTID_FILLT_NoColor.TabIndex = 10;
            this.TESTID_FILLT_NoColor.Text = "TESTID_FILLT_NoColor";
            this.TESTID_FILLT_NoColor.UseVisualStyleBackColor = true;
            // 
            // FILLT_Sample
            // 
            this.FILLT_Sample.Controls.Add(this.TESTID_FILLT_PreviewPanel);
            this.FILLT_Sample.Location = new System.Drawing.Point(11, 288);
            this.FILLT_Sample.Name = "FILLT_Sample";
            this.FILLT_Sample.Size = new System.Drawing.Size(452, 85);
            this.FILLT_Sample.TabIndex = 9;
            this.FILLT_Sample.TabStop = false;
            this.FILLT_Sample.Text = "Sample";
            // 
            // TESTID_FILLT_PreviewPanel
            // 
            this.TESTID_FILLT_PreviewPanel.BackColor = System.Drawing.Color.Transparent;
            this.TESTID_FILLT_PreviewPanel.Location = new System.Drawing.Point(11, 20);
            this.TESTID_FILLT_PreviewPanel.Name = "TESTID_FILLT_PreviewPanel";
            this.TESTID_FILLT_PreviewPanel.Size = new System.Drawing.Size(430, 51);
            this.TESTID_FILLT_PreviewPanel.TabIndex = 0;
            // 
            // TESTID_FILLT_PatternStyle
            // 
            this.TESTID_FILLT_PatternStyle.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList;
            this.TESTID_FILLT_PatternStyle.FormattingEnabled = true;
            this.TESTID_FILLT_PatternStyle.Location = new System.Drawing.Point(245, 89);
            this.TESTID_FILLT_PatternStyle.Name = "TESTID_FILLT_PatternStyle";
            this.TESTID_FILLT_PatternStyle.Size = new System.Drawing.Size(218, 21);
            this.TESTID_FILLT_PatternStyle.TabIndex = 8;
            // 
            // patternColorPanel
            // 
            this.patternColorPanel.BackColor = System.Drawing.Color.Transparent;
            this.patternColorPanel.Location = new System.Drawing.Point(245, 31);
            this.patternColorPanel.Name = "patternColorPanel";
            this.patternColorPanel.Size = new System.Drawing.Size(218, 30);
            this.patternColorPanel.TabIndex = 7;
            // 
            // backgroundColorPanel
            // 
            this.backgroundColorPanel.BackColor = System.Drawing.Color.Transparent;
            this.backgroundColorPanel.Location = new System.Drawing.Point(11, 58);
            this.backgroundColorPanel.Name = "backgroundColorPanel";
            this.backgroundColorPanel.Size = new System.Drawing.Size(217, 180);
            this.backgroundColorPanel.TabIndex = 6;
            // 
            // FILLT_PatternStyle
            // 
            this.FILLT_PatternStyle.AutoSize = true;
            this.FILLT_PatternStyle.Location = new System.Drawing.Point(242, 70);
            this.FILLT_PatternStyle.Name = "FILLT_PatternStyle";
            this.FILLT_PatternStyle.Size = new System.Drawing.Size(67, 13);
            this.FILLT_PatternStyle.TabIndex = 4;
            this.FILLT_PatternStyle.Text = "&Pattern Style";
            // 
            // FILLT_PatternColor
            // 
            this.FILLT_PatternColor.AutoSize = true;
            this.FILLT_PatternColor.Location = new System.Drawing.Point(242, 12);
            this.FILLT_PatternColor.Name = "FILLT_PatternColor";
            this.FILLT_PatternColor.Size = new System.Drawing.Size(68, 13);
            this.FILLT_PatternColor.TabIndex = 4;
            this.FILLT_PatternColor.Text = "P&attern Color";
            // 
            // FILLT_BackgroundColor
            // 
            this.FILLT_BackgroundColor.AutoSize = true;
            this.FILLT_BackgroundColor.Location = new System.Drawing.Point(7, 12);
            this.FILLT_BackgroundColor.Name = "FILLT_BackgroundColor";
            this.FILLT_BackgroundColor.Size = new System.Drawing.Size(92, 13);
            this.FILLT_BackgroundColor.TabIndex = 4;
            this.FILLT_BackgroundColor.Text = "Background &Color";
            // 
            // panel11
            // 
            this.panel11.BackColor = System.Drawing.Color.Gainsboro;
            this.panel11.Location = new System.Drawing.Point(257, 81);
            this.panel11.Margin = new System.Windows.Forms.Padding(0);
            this.panel11.Name = "panel11";
            this.panel11.Size = new System.Drawing.Size(207, 1);
            this.panel11.TabIndex = 5;
            // 
            // panel8
            // 
            this.panel8.BackColor = System.Drawing.Color.Gainsboro;
            this.panel8.Location = new System.Drawing.Point(257, 20);
            this.panel8.Margin = new System.Windows.Forms.Padding(0);
            this.panel8.Name = "panel8";
            this.panel8.Size = new System.Drawing.Size(207, 1);
            this.panel8.TabIndex = 5;
            // 
            // panel7
            // 
            this.panel7.BackColor = System.Drawing.Color.Gainsboro;
            this.panel7.Location = new System.Drawing.Point(22, 20);
            this.panel7.Margin = new System.Windows.Forms.Padding(0);
            this.panel7.Name = "panel7";
            this.panel7.Size = new System.Drawing.Size(207, 1);
            this.panel7.TabIndex = 5;
            // 
            // tabProtection
            // 
            this.tabProtection.Controls.Add(this.TESTID_PT_Description);
            this.tabProtection.Controls.Add(this.TESTID_PT_Locked);
            this.tabProtection.Controls.Add(this.TESTID_PT_Hidden);
            this.tabProtection.Location = new System.Drawing.Point(4, 22);
            this.tabProtection.Margin = new System.Windows.Forms.Padding(2);
            this.tabProtection.Name = "tabProtection";
            this.tabProtection.Size = new System.Drawing.Size(471, 391);
            this.tabProtection.TabIndex = 5;
            this.tabProtection.Text = "Protection";
            this.tabProtection.UseVisualStyleBackColor = true;
            // 
            // TESTID_PT_Description
            // 
            this.TESTID_PT_Description.AutoSize = true;
            this.TESTID_PT_Description.Location = new System.Drawing.Point(7, 73);
            this.TESTID_PT_Description.Name = "TESTID_PT_Description";
            this.TESTID_PT_Description.Size = new System.Drawing.Size(285, 13);
            this.TESTID_PT_Description.TabIndex = 1;
            this.TESTID_PT_Description.Text = "Locking cells has no effect until you protect the worksheet.";
            // 
            // TESTID_PT_Locked
            // 
            this.TESTID_PT_Locked.AutoSize = true;
            this.TESTID_PT_Locked.Location = new System.Drawing.Point(10, 13);
            this.TESTID_PT_Locked.Name = "TESTID_PT_Locked";
            this.TESTID_PT_Locked.Size = new System.Drawing.Size(62, 17);
            this.TESTID_PT_Locked.TabIndex = 0;
            this.TESTID_PT_Locked.Text = "&Locked";
            this.TESTID_PT_Locked.UseVisualStyleBackColor = true;
            // 
            // TESTID_PT_Hidden
            // 
            this.TESTID_PT_Hidden.AutoSize = true;
            this.TESTID_PT_Hidden.Location = new System.Drawing.Point(10, 43);
            this.TESTID_PT_Hidden.Name = "TESTID_PT_Hidden";
            this.TESTID_PT_Hidden.Size = new System.Drawing.Size(62, 17);
            this.TESTID_PT_Hidden.TabIndex = 0;
            this.TESTID_PT_Hidden.Text = "H&idden";
            this.TESTID_PT_Hidden.UseVisualStyleBackColor = true;
            // 
            // TESTID_DIALOG_Cancel
            // 
            this.TESTID_DIALOG_Cancel.DialogResult = System.Windows.Forms.DialogResult.Cancel;
            this.TESTID_DIALOG_Cancel.Location = new System.Drawing.Point(406, 431);
            this.TESTID_DIALOG_Cancel.Margin = new System.Windows.Forms.Padding(2);
            this.TESTID_DIALOG_Cancel.Name = "TESTID_DIALOG_Cancel";
            this.TESTID_DIALOG_Cancel.Size = new System.Drawing.Size(75, 24);
            this.TESTID_DIALOG_Cancel.TabIndex = 1;
            this.TESTID_DIALOG_Cancel.Text = "Cancel";
            this.TESTID_DIALOG_Cancel.UseVisualStyleBackColor = true;
            this.TESTID_DIALOG_Cancel.Click += new System.EventHandler(this.FormatCellsDialog_Cancel_Click);
            // 
            // TESTID_DIALOG_OK
            // 
            this.TESTID_DIALOG_OK.Location = new System.Drawing.Point(324, 431);
            this.TESTID_DIALOG_OK.Margin = new System.Windows.Forms.Padding(2);
            this.TESTID_DIALOG_OK.Name = "TESTID_DIALOG_OK";
            this.TESTID_DIALOG_OK.Size = new System.Drawing.Size(75, 24);
            this.TESTID_DIALOG_OK.TabIndex = 1;
            this.TESTID_DIALOG_OK.Text = "OK";
            this.TESTID_DIALOG_OK.UseVisualStyleBackColor = true;
            this.TESTID_DIALOG_OK.Click += new System.EventHandler(this.FormatCellsDialog_OK_Click);
            // 
            // FormatCellsDialog
            // 
            this.AcceptButton = this.TESTID_DIALOG_OK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.CancelButton = this.TESTID_DIALOG_Cancel;
            this.ClientSize = new System.Drawing.Size(487, 464);
            this.Controls.Add(this.TESTID_DIALOG_OK);
            this.Controls.Add(this.TESTID_DIALOG_Cancel);
            this.Controls.Add(this.mainTabControl);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow;
            this.Margin = new System.Windows.Forms.Padding(2);
            this.Name = "FormatCellsDialog";
            this.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Format Cells";
            this.mainTabControl.ResumeLayout(false);
            this.tabNumber.ResumeLayout(false);
            this.tabNumber.PerformLayout();
            this.tableLayoutPanel1.ResumeLayout(false);
            this.tableLayoutPanel1.PerformLayout();
            this.NumberOfColumnsPanel.ResumeLayout(false);
            this.NumberOfColumnsPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.NumberOfColumns)).EndInit();
            this.NT_Sample.ResumeLayout(false);
            this.tabAlignment.ResumeLayout(false);
            this.tabAlignment.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.spinIndent)).EndInit();
            this.tabFont.ResumeLayout(false);
            this.tabBorder.ResumeLayout(false);
            this.tabBorder.PerformLayout();
            this.BT_Line.ResumeLayout(false);
            this.BT_Line.PerformLayout();
            this.tabFill.ResumeLayout(false);
            this.tabFill.PerformLayout();
            this.FILLT_Sample.ResumeLayout(false);
            this.tabProtection.ResumeLayout(false);
            this.tabProtection.PerformLayout();
            this.ResumeLayout(false);

                }
                #endregion

                private System.Windows.Forms.TabControl mainTabControl;
                private System.Windows.Forms.TabPage tabNumber;
                private System.Windows.Forms.TabPage tabAlignment;
                private System.Windows.Forms.TabPage tabFont;
                private System.Windows.Forms.TabPage tabBorder;
                private System.Windows.Forms.TabPage tabFill;
                private System.Windows.Forms.TabPage tabProtection;
                private System.Windows.Forms.ListBox TESTID_NT_Category;
                private System.Windows.Forms.Label NT_Category;
                private Infragistics.Win.UltraWinSpreadsheet.UltraSpreadsheet ultraSpreadsheet1;
                private System.Windows.Forms.Label TESTID_NT_Description;
                private System.Windows.Forms.Label NT_DecimalPlaces;
                private System.Windows.Forms.GroupBox NT_Sample;
                private System.Windows.Forms.Panel TESTID_NT_PreviewPanel;
                private System.Windows.Forms.NumericUpDown NumberOfColumns;
                private System.Windows.Forms.Button TESTID_DIALOG_Cancel;
                private System.Windows.Forms.Button TESTID_DIALOG_OK;
                private System.Windows.Forms.CheckBox TESTID_AT_MergeCells;
                private System.Windows.Forms.CheckBox TESTID_AT_ShrinkToFit;
                private System.Windows.Forms.CheckBox chkWrapText;
                private System.Windows.Forms.NumericUpDown spinIndent;
                private System.Windows.Forms.ComboBox cmbVerticalTextAlignment;
                private System.Windows.Forms.Label AT_Vertical;
                private System.Windows.Forms.Label AT_Indent;
                private System.Windows.Forms.ComboBox cmbHorizontalTextAlignment;
                private System.Windows.Forms.Label AT_Horizontal;
                private System.Windows.Forms.Label AT_TextControl;
                private System.Windows.Forms.Panel panel3;
                private System.Windows.Forms.Label AT_TextAlignment;
                private System.Windows.Forms.Panel panel2;
                private Infragistics.Controls.Grids.Primitives.SpreadsheetFontControl spreadsheetFontControl1;
                private System.Windows.Forms.Label BT_Description;
                private System.Windows.Forms.GroupBox BT_Line;
                private System.Windows.Forms.Panel borderColorPanel;
                private System.Windows.Forms.Label BT_Color;
                private System.Windows.Forms.ListBox TESTID_BT_LineStyles;
                private System.Windows.Forms.Label BT_Style;
                private System.Windows.Forms.Label BT_Border;
                private System.Windows.Forms.Panel panel6;
                private System.Windows.Forms.Label BT_Presets;
                private System.Windows.Forms.Panel panel4;
                private System.Windows.Forms.Panel patternColorPanel;
                private System.Windows.Forms.Panel backgroundColorPanel;
                private System.Windows.Forms.Label FILLT_PatternColor;
                private System.Windows.Forms.Label FILLT_BackgroundColor;
                private System.Windows.Forms.Panel panel8;
                private System.Windows.Forms.Panel panel7;
                private System.Windows.Forms.ComboBox TESTID_FILLT_PatternStyle;
                private System.Windows.Forms.Label FILLT_PatternStyle;
                private System.Windows.Forms.Panel panel11;
                private System.Windows.Forms.GroupBox FILLT_Sample;
                private System.Windows.Forms.Panel TESTID_FILLT_PreviewPanel;
                private System.Windows.Forms.Label TESTID_PT_Description;
                private System.Windows.Forms.CheckBox TESTID_PT_Locked;
                private System.Windows.Forms.CheckBox TESTID_PT_Hidden;
                private System.Windows.Forms.ListView TESTID_NT_Formats;
                private System.Windows.Forms.Label BT_InsidePreset;
                private System.Windows.Forms.Label BT_OutlinePreset;
                private System.Windows.Forms.Label BT_NonePreset;
                private System.Windows.Forms.Panel BT_NonePresetPanel;
                private System.Windows.Forms.Panel BT_InsidePresetPanel;
                private System.Windows.Forms.Panel BT_OutlinePresetPanel;
                private System.Windows.Forms.Panel BT_PreviewPanel;
                private System.Windows.Forms.Panel BT_DiagonalDownBorderPanel;
                private System.Windows.Forms.Panel BT_RightBorderPanel;
                private System.Windows.Forms.Panel BT_InsideVertBorderPanel;
                private System.Windows.Forms.Panel BT_LeftBorderPanel;
                private System.Windows.Forms.Panel BT_DiagonalUpBorderPanel;
                private System.Windows.Forms.Panel BT_BottomBorderPanel;
                private System.Windows.Forms.Panel BT_InsideHorzBorderPanel;
                private System.Windows.Forms.Panel BT_TopBorderPanel;
                private System.Windows.Forms.TextBox TESTID_NT_CustomizedFormatMask;
                private System.Windows.Forms.TableLayoutPanel tableLayoutPanel1;
                private System.Windows.Forms.Label TESTID_NT_FormatsHeader;
                private System.Windows.Forms.Button TESTID_FILLT_NoColor;
                private System.Windows.Forms.FlowLayoutPanel NumberOfColumnsPanel;
        }
}
