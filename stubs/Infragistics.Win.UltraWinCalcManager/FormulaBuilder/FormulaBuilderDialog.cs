// Stand-in for Infragistics.Win.UltraWinCalcManager.FormulaBuilder.FormulaBuilderDialog: edits the formula of a
// formula provider in a text box, offers the provider's operands to insert at the caret, and returns the text on OK.
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.CalcEngine;

namespace Infragistics.Win.UltraWinCalcManager.FormulaBuilder
{
    public class FormulaBuilderDialog : Form
    {
        private readonly TextBox formulaBox = new TextBox { Multiline = true, ScrollBars = ScrollBars.Vertical, Dock = DockStyle.Top, Height = 80 };
        private readonly ListBox operandList = new ListBox { Dock = DockStyle.Fill, IntegralHeight = false };

        public FormulaBuilderDialog(IFormulaProvider formulaProvider) : this(formulaProvider, false) { }

        // The flag that 008 passes changes nothing here.
        public FormulaBuilderDialog(IFormulaProvider formulaProvider, bool flag)
        {
            Text = "Formula Builder";
            ClientSize = new Size(480, 360);
            MinimizeBox = MaximizeBox = ShowInTaskbar = false;
            StartPosition = FormStartPosition.CenterParent;

            formulaBox.Text = formulaProvider?.Formula;
            formulaBox.SelectionStart = formulaBox.TextLength;
            operandList.Items.AddRange((formulaProvider?.Operands ?? Enumerable.Empty<string>()).Cast<object>().ToArray());
            operandList.DoubleClick += (s, e) => InsertOperand();

            var insert = new Button { Text = "Insert", AutoSize = true };
            var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, AutoSize = true };
            var cancel = new Button { Text = "Cancel", DialogResult = DialogResult.Cancel, AutoSize = true };
            insert.Click += (s, e) => InsertOperand();
            var buttons = new FlowLayoutPanel { Dock = DockStyle.Bottom, FlowDirection = FlowDirection.RightToLeft, AutoSize = true };
            buttons.Controls.AddRange(new Control[] { cancel, ok, insert });
            AcceptButton = ok;
            CancelButton = cancel;

            Controls.Add(operandList);
            Controls.Add(new Label { Text = "Operands (double-click to insert):", Dock = DockStyle.Top, AutoSize = true });
            Controls.Add(formulaBox);
            Controls.Add(buttons);
        }

        /// <summary>The formula as edited in the dialog.</summary>
        public string Formula => formulaBox.Text;

        private void InsertOperand()
        {
            if (operandList.SelectedItem == null) return;
            formulaBox.SelectedText = operandList.SelectedItem.ToString();
            formulaBox.Focus();
        }
    }
}
