/*
 * A modal Windows Forms dialog that lets the user build a custom filter of up to two comparisons
 * for one spreadsheet column. The constructor stores the spreadsheet and view model and waits for
 * the first Shown event to fill the controls. Filling the controls means binding the operator and
 * operand combos to view-model data and seeding them with the view model's initial values. On OK,
 * the chosen operators, the typed operand text and the And/Or choice are handed to the view
 * model's ApplyFilters inside an undoable Filter transaction. The buttons' DialogResult values
 * close the form.
 */
namespace Infragistics.Win.UltraWinSpreadsheet.Dialogs
{
    using Infragistics.Controls.Grids.Core;
    using Infragistics.Controls.Grids.Core.Dialogs;
    using Infragistics.Documents.Excel.Filtering;
    using System;
    using System.Windows.Forms;

    /// <summary>
    /// A modal dialog that hosts the UI for setting a filter on a spreadsheet column.
    /// </summary>
    internal class FilterDialog : Form
    {
        #region Members

        /// <summary>
        /// Source of the operator list's initial selections, the operand suggestions and the column
        /// name, and the object that applies the filter when OK is clicked.
        /// </summary>
        private FilterDialogViewModel filterDialogViewModel;
        private UltraSpreadsheet spreadsheet;

        private System.ComponentModel.IContainer components;
        private Label lblShowRowsWhere;
        private Label lblColumnName;
        private ComboBox cboOperator1;
        private ComboBox cboOperand1;
        private RadioButton optAnd;
        private RadioButton optOr;
        private ComboBox cboOperand2;
        private ComboBox cboOperator2;
        private Label lblQuestionMarkHint;
        private Label lblAsteriskHint;
        private Button btnCancel;
        private Button btnOK;
        #endregion //Members

        #region Constructor
        
        /// <summary>
        /// Initializes a new instance of FilterDialog
        /// </summary>
        public FilterDialog(UltraSpreadsheet spreadsheet, FilterDialogViewModel filterDialogViewModel)
        {
            this.InitializeComponent();
            this.filterDialogViewModel = filterDialogViewModel;
            this.spreadsheet = spreadsheet;
            // Populating the controls is deferred until the form is first shown rather than done
            // here.
            this.Shown += FilterDialog_Shown;
        }
        #endregion Constructor

        #region Private Methods

        /// <summary>
        /// Falls back to And when neither radio button is checked, matching the default branch in
        /// InitializeUI.
        /// </summary>
        private ConditionalOperator GetCurrentConditionalOperator()
        {
            if (this.optAnd.Checked)
            {
                return ConditionalOperator.And;
            }

            if (this.optOr.Checked)
            {
                return ConditionalOperator.Or;
            }

            return ConditionalOperator.And;
        }

        private void InitializeUI()
        {
            this.LocalizeStrings();

            // The same list instance is bound to both operator combos.
            var operatorItems = FilterDialogViewModel.GetFilterOperatorsList(this.spreadsheet.Implementation);

            this.cboOperator1.DataSource = operatorItems;
            this.cboOperator2.DataSource = operatorItems;

            this.cboOperator1.DisplayMember = "DisplayText";
            this.cboOperator2.DisplayMember = "DisplayText";

            this.cboOperator1.ValueMember = "DataValue";
            this.cboOperator2.ValueMember = "DataValue";

            // Each combo gets its own BindingContext because two controls bound to the same list
            // would otherwise share one CurrencyManager, so changing the selection in one combo
            // would also change the other. The operand combos below need this for the same reason.
            this.cboOperator1.BindingContext = new BindingContext();
            this.cboOperator2.BindingContext = new BindingContext();

            // set position of operator combos
            this.cboOperator1.SelectedValue = this.filterDialogViewModel.InitialOperator1;

            // When there is no second initial operator, the second combo keeps whatever position
            // the data binding gave it.
            if (this.filterDialogViewModel.InitialOperator2 != null)
            {
                this.cboOperator2.SelectedValue = this.filterDialogViewModel.InitialOperator2;
            }          

            // initialize operand data sources
            this.cboOperand1.DataSource = this.filterDialogViewModel.Operands;
            this.cboOperand2.DataSource = this.filterDialogViewModel.Operands;

            this.cboOperand1.BindingContext = new BindingContext();
            this.cboOperand2.BindingContext = new BindingContext();

            // Text is set after binding because the operand combos are editable, so the initial
            // value may be any string, not only an item from the list.
            this.cboOperand1.Text = this.filterDialogViewModel.GetInitialOperandText(1);
            this.cboOperand2.Text = this.filterDialogViewModel.GetInitialOperandText(2);

            // set the default state of the And/Or radio buttons
            switch (this.filterDialogViewModel.InitialConditionalOperator)
            {
                case ConditionalOperator.And:
                    this.optAnd.Checked = true;
                    break;
                case ConditionalOperator.Or:
                    this.optOr.Checked = true;
                    break;
                default:
                    this.optAnd.Checked = true;
                    break;
            }

            this.lblColumnName.Text = this.filterDialogViewModel.ColumnName;
        }

        private void LocalizeStrings()
        {
            this.Text = SpreadsheetDialogUtils.GetResourceString("FilterDialog_Title");
            this.btnOK.Text = SpreadsheetDialogUtils.GetResourceString("FilterDialog_OK");
            this.btnCancel.Text = SpreadsheetDialogUtils.GetResourceString("FilterDialog_Cancel");

            this.lblAsteriskHint.Text = SpreadsheetDialogUtils.GetResourceString("FilterDialog_AsteriskHint");
            this.lblQuestionMarkHint.Text = SpreadsheetDialogUtils.GetResourceString("FilterDialog_QuestionMarkHint");

            this.optOr.Text = SpreadsheetDialogUtils.GetResourceString("FilterDialog_Or");
            this.optAnd.Text= SpreadsheetDialogUtils.GetResourceString("FilterDialog_And");

            this.lblShowRowsWhere.Text = SpreadsheetDialogUtils.GetResourceString("FilterDialog_ShowRowsWhere");
        }
        #endregion Private Methods

        #region Event Handlers

        private void FilterDialog_Load(object sender, EventArgs e)
        {
        }

        private void FilterDialog_Shown(object sender, EventArgs e)
        {
            // Unsubscribing first ensures that InitializeUI runs only once, even if the form is
            // shown again.
            this.Shown -= FilterDialog_Shown;
            this.InitializeUI();
        }

        /// <summary>
        /// The OK button's DialogResult closes the form after this handler returns.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            object operatorValue1 = this.cboOperator1.SelectedValue;
            object operatorValue2 = this.cboOperator2.SelectedValue;
        
            ExcelComparisonOperator? op1 = null;
            ExcelComparisonOperator? op2 = null;

            // A pattern test against a nullable type matches only a boxed ExcelComparisonOperator,
            // so a null or non-enum SelectedValue leaves the operator null.
            if (operatorValue1 is ExcelComparisonOperator?)
            {
                op1 = (ExcelComparisonOperator?)operatorValue1;
            }
            if (operatorValue2 is ExcelComparisonOperator?)
            {
                op2 = (ExcelComparisonOperator?)operatorValue2;
            }

            // The operand text is passed through unparsed, including any ? or * wildcards
            // described by the hint labels.
            string comparisonString1 = this.cboOperand1.Text;
            string comparisonString2 = this.cboOperand2.Text;
            ConditionalOperator currentConditionalOperator = this.GetCurrentConditionalOperator();

            // All values are read into locals before the lambda, so the undoable action uses what
            // was on screen at click time rather than reading the controls later.
            spreadsheet.Implementation.ExecuteActionWithUndo(SpreadsheetTransactionOperation.Filter,
                () =>
                {
                    this.filterDialogViewModel.ApplyFilters(op1, comparisonString1, op2, comparisonString2, currentConditionalOperator);
                }, null, false, null, true, false);            
        }
        #endregion Event Handlers

        #region Designer

        /// <summary>
        /// Disposes the designer container only on an explicit dispose, then lets Form release its
        /// own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && this.components != null)
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// The literal texts set here are placeholders that LocalizeStrings overwrites on first
        /// show. OK's Click is the only button event wired, and the Load handler does nothing.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblShowRowsWhere = new Label();
            this.lblColumnName = new Label();
            this.cboOperator1 = new ComboBox();
            this.cboOperand1 = new ComboBox();
            this.optAnd = new RadioButton();
            this.optOr = new RadioButton();
            this.cboOperand2 = new ComboBox();
            this.cboOperator2 = new ComboBox();
            this.lblQuestionMarkHint = new Label();
            this.lblAsteriskHint = new Label();
            this.btnCancel = new Button();
            this.btnOK = new Button();
            this.SuspendLayout();
            // 
            // lblShowRowsWhere
            // 
            this.lblShowRowsWhere.AutoSize = true;
            this.lblShowRowsWhere.Location = new System.Drawing.Point(3, 9);
            this.lblShowRowsWhere.Name = "lblShowRowsWhere";
            this.lblShowRowsWhere.Size = new System.Drawing.Size(94, 13);
            this.lblShowRowsWhere.TabIndex = 0;
            this.lblShowRowsWhere.Text = "Show rows where:";
            // 
            // lblColumnName
            // 
            this.lblColumnName.AutoSize = true;
            this.lblColumnName.Location = new System.Drawing.Point(12, 31);
            this.lblColumnName.Name = "lblColumnName";
            this.lblColumnName.Size = new System.Drawing.Size(69, 13);
            this.lblColumnName.TabIndex = 1;
            this.lblColumnName.Text = "columnName";
            // 
            // cboOperator1
            // 
            this.cboOperator1.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboOperator1.FormattingEnabled = true;
            this.cboOperator1.Location = new System.Drawing.Point(25, 50);
            this.cboOperator1.Name = "cboOperator1";
            this.cboOperator1.Size = new System.Drawing.Size(166, 21);
            this.cboOperator1.TabIndex = 3;
            // 
            // cboOperand1
            // 
            this.cboOperand1.FormattingEnabled = true;
            this.cboOperand1.Location = new System.Drawing.Point(197, 50);
            this.cboOperand1.Name = "cboOperand1";
            this.cboOperand1.Size = new System.Drawing.Size(509, 21);
            this.cboOperand1.TabIndex = 4;
            // 
            // optAnd
            // 
            this.optAnd.AutoSize = true;
            this.optAnd.Location = new System.Drawing.Point(45, 77);
            this.optAnd.Name = "optAnd";
            this.optAnd.Size = new System.Drawing.Size(44, 17);
            this.optAnd.TabIndex = 5;
            this.optAnd.TabStop = true;
            this.optAnd.Text = "&And";
            this.optAnd.UseVisualStyleBackColor = true;
            // 
            // optOr
            // 
            this.optOr.AutoSize = true;
            this.optOr.Location = new System.Drawing.Point(95, 77);
            this.optOr.Name = "optOr";
            this.optOr.Size = new System.Drawing.Size(36, 17);
            this.optOr.TabIndex = 6;
            this.optOr.TabStop = true;
            this.optOr.Text = "&Or";
            this.optOr.UseVisualStyleBackColor = true;
            // 
            // cboOperand2
            // 
            this.cboOperand2.FormattingEnabled = true;
            this.cboOperand2.Location = new System.Drawing.Point(197, 100);
            this.cboOperand2.Name = "cboOperand2";
            this.cboOperand2.Size = new System.Drawing.Size(509, 21);
            this.cboOperand2.TabIndex = 8;
            // 
            // cboOperator2
            // 
            this.cboOperator2.DropDownStyle = ComboBoxStyle.DropDownList;
            this.cboOperator2.FormattingEnabled = true;
            this.cboOperator2.Location = new System.Drawing.Point(25, 100);
            this.cboOperator2.Name = "cboOperator2";
            this.cboOperator2.Size = new System.Drawing.Size(166, 21);
            this.cboOperator2.TabIndex = 7;
            // 
            // lblQuestionMarkHint
            // 
            this.lblQuestionMarkHint.AutoSize = true;
            this.lblQuestionMarkHint.Location = new System.Drawing.Point(3, 136);
            this.lblQuestionMarkHint.Name = "lblQuestionMarkHint";
            this.lblQuestionMarkHint.Size = new System.Drawing.Size(192, 13);
            this.lblQuestionMarkHint.TabIndex = 9;
            this.lblQuestionMarkHint.Text = "Use ? to represent any single character";
            // 
            // lblAsteriskHint
            // 
            this.lblAsteriskHint.AutoSize = true;
            this.lblAsteriskHint.Location = new System.Drawing.Point(3, 149);
            this.lblAsteriskHint.Name = "lblAsteriskHint";
            this.lblAsteriskHint.Size = new System.Drawing.Size(207, 13);
            this.lblAsteriskHint.TabIndex = 10;
            this.lblAsteriskHint.Text = "Use * to represent any series of characters";
            // 
            // btnCancel
            // 
            this.btnCancel.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnCancel.DialogResult = DialogResult.Cancel;
            this.btnCancel.Location = new System.Drawing.Point(631, 164);
            this.btnCancel.Name = "btnCancel";
            this.btnCancel.Size = new System.Drawing.Size(73, 23);
            this.btnCancel.TabIndex = 11;
            this.btnCancel.Text = "Cancel";
            this.btnCancel.UseVisualStyleBackColor = true;
            // 
            // btnOK
            // 
            this.btnOK.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnOK.DialogResult = DialogResult.OK;
            this.btnOK.Location = new System.Drawing.Point(552, 164);
            this.btnOK.Name = "btnOK";
            this.btnOK.Size = new System.Drawing.Size(73, 23);
            this.btnOK.TabIndex = 12;
            this.btnOK.Text = "OK";
            this.btnOK.UseVisualStyleBackColor = true;
            this.btnOK.Click += new EventHandler(this.btnOK_Click);
            // 
            // FilterDialog
            // 
            this.AcceptButton = this.btnOK;
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(709, 190);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.Controls.Add(this.lblAsteriskHint);
            this.Controls.Add(this.lblQuestionMarkHint);
            this.Controls.Add(this.cboOperand2);
            this.Controls.Add(this.cboOperator2);
            this.Controls.Add(this.optOr);
            this.Controls.Add(this.optAnd);
            this.Controls.Add(this.cboOperand1);
            this.Controls.Add(this.cboOperator1);
            this.Controls.Add(this.lblColumnName);
            this.Controls.Add(this.lblShowRowsWhere);
            this.FormBorderStyle = FormBorderStyle.FixedToolWindow;
            this.Name = "FilterDialog";
            this.Text = "Custom AutoFilter";
            this.Load += new EventHandler(this.FilterDialog_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
        #endregion Designer
    }
}
