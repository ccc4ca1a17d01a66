/*
 * Hosts the notes page of the task dialog. The page has a formatted text editor for the task's
 * notes and a row of buttons that send font, color, alignment and image styles to the editor
 * through its EditInfo. InitDialog must run first. It calls the base to capture the dialog and the
 * resolved task settings, loads the task's notes, lays out the buttons, sets the label text, and
 * then enables or locks the controls according to those settings. UpdateTask writes the editor
 * value back to the current task. AdjustFormForTouch enlarges and respaces the buttons, then moves
 * and shortens the editor to fit below the button panel.
 */
namespace Infragistics.Win.UltraWinSchedule.TaskUI
{
    using System;
    using System.ComponentModel;
    using System.Drawing;
    using System.Text;
    using System.Windows.Forms;

    using Infragistics.Win.Misc;
    using Infragistics.Win.FormattedLinkLabel;
    using Infragistics.Win.UltraWinSchedule;
    using Infragistics.Win.UltraWinGanttView;
    using Infragistics.Win.UltraWinGrid;
    using Infragistics.Shared;
    using Infragistics.Win.Touch;

    /// <summary>
    /// TaskDialogNotesPage.
    /// </summary>
    [ToolboxItem(false)]
    internal class TaskDialogNotesPage : TaskDialogPageControl
    {
        #region Private Members

        /// <summary>
        /// GetStyleStringForTextStyle maps each value to its alignment word; Justify is mapped
        /// there but no button on this page uses it.
        /// </summary>
        private enum TextStyleType
        {
            Left = 1,
            Center = 2,
            Right = 3,
            Justify = 4
        }

        // Required designer variable.
        private System.ComponentModel.IContainer components = null;

        private UltraLabel lblNotes;
        private UltraFormattedTextEditor formattedTxtEditorNotes;
        private UltraPanel buttonContainerPanel;
        private UltraButton btnCenterAlign;
        private UltraButton btnLeftAlign;
        private UltraButton btnRightAlign;
        private UltraButton btnObject;
        private UltraButton btnFontDialog;
        /// <summary>
        /// Kept as a field so that btnFontDialog_Click and ApplyFontForeColor can both read the
        /// font and color chosen in the last dialog session.
        /// </summary>
        private System.Windows.Forms.FontDialog fontDialogForNotes;

        #endregion // Private Members

        #region Constructor

        // Constructor
        public TaskDialogNotesPage()
        {
            // This call is required by the Windows.Forms Designer.
            InitializeComponent();
        }

        #endregion

        #region Methods

        // Initialize from Resource
        private void InitializeLocalizableDialogStrings()
        {
            // Replaces the designer text "Notes:" with the resource string;
            // InitializePropertiesOfChildControls measures this text afterwards, so it must be set
            // first.
            lblNotes.Text = SR.GetString("TaskDialog_lblNotes");
        }

        // Position buttons
        private void PositionButtons()
        {
            // Lays the buttons out left to right from (2, 2) with a 2 px gap, each placed after
            // the previous one's right edge; with 24 px buttons the x positions are 2, 28, 54, 80
            // and 106.
            int spacing = 2;
            int left = spacing;
            int top = spacing;

            this.btnFontDialog.Location = new System.Drawing.Point(left, top);
            this.btnLeftAlign.Location = new System.Drawing.Point(this.btnFontDialog.Location.X + this.btnFontDialog.Width + spacing, top);
            this.btnCenterAlign.Location = new System.Drawing.Point(this.btnLeftAlign.Location.X + this.btnLeftAlign.Width + spacing, top);
            this.btnRightAlign.Location = new System.Drawing.Point(this.btnCenterAlign.Location.X + this.btnCenterAlign.Width + spacing, top);
            this.btnObject.Location = new System.Drawing.Point(this.btnRightAlign.Location.X + this.btnRightAlign.Width + spacing, top);
        }

        private void btnFontDialog_Click(object sender, System.EventArgs e)
        {
            // Styles are applied only when the user confirms with OK; cancelling leaves the editor
            // untouched.
            System.Windows.Forms.DialogResult result = fontDialogForNotes.ShowDialog();

            // Font applied to the HTML text varies.
            if (result == System.Windows.Forms.DialogResult.OK)
            {
                string fontName = fontDialogForNotes.Font.Name;

                this.formattedTxtEditorNotes.EditInfo.ApplyStyle("Font-family: " + fontName, false);

                // Applies the color chosen in the same dialog session between the family and size
                // styles.
                this.ApplyFontForeColor();

                float fontPoint = fontDialogForNotes.Font.SizeInPoints;

                // A 10 point font yields "Font-size: 10pt".
                this.formattedTxtEditorNotes.EditInfo.ApplyStyle(string.Format("Font-size: {0}pt", fontPoint), false);

                // Turns the FontStyle flags, such as bold or italic, into a style string for the
                // editor.
                string fontStyle = FormattedTextEditInfo.FormatStringFromFontStyle(fontDialogForNotes.Font.Style);

                this.formattedTxtEditorNotes.EditInfo.ApplyStyle(fontStyle, false);
            }
        }

        private void btnLeftAlign_Click(object sender, System.EventArgs e)
        {
            // Left yields "Left", which AlignText turns into "Text-align: Left".
            string textAlignValue = GetStyleStringForTextStyle(TextStyleType.Left);

            AlignText(textAlignValue);
        }
        
        private void btnCenterAlign_Click(object sender, System.EventArgs e)
        {
            string textAlignValue = GetStyleStringForTextStyle(TextStyleType.Center);
            AlignText(textAlignValue);
        }

        private void btnRightAlign_Click(object sender, System.EventArgs e)
        {
            string textAlignValue = GetStyleStringForTextStyle(TextStyleType.Right);

            AlignText(textAlignValue);
        }

        private void btnObject_Click(object sender, System.EventArgs e)
        {
            // Lets the editor open its own dialog for inserting an image into the notes.
            this.formattedTxtEditorNotes.EditInfo.ShowImageDialog();
        }

        // Align text
        private void AlignText(string key)
        {
            // The key "Center" gives "Text-align: Center"; this call passes true where the font
            // and color styles pass false.
            this.formattedTxtEditorNotes.EditInfo.ApplyStyle("Text-align: " + key, true);
        }
        
        // Return Text Style
        private string GetStyleStringForTextStyle(TextStyleType textFormat)
        {
            // A value outside the four cases returns this empty string, so AlignText would send
            // "Text-align: " with no value.
            string style = string.Empty;
            
            switch (textFormat)
            {
                case TextStyleType.Center:
                    style = "Center";
                    break;

                case TextStyleType.Left:
                    style = "Left";
                    break;

                case TextStyleType.Right:
                    style = "Right";
                    break;

                case TextStyleType.Justify:
                    style = "Justify";
                    break;
            }

            return style;
        }

        // Apply font fore color
        private void ApplyFontForeColor()
        {
            System.Drawing.Color foreColor = this.fontDialogForNotes.Color;
            // ToHtml gives a color name for named colors and "#RRGGBB" otherwise, e.g. RGB(255,
            // 128, 0) becomes "#FF8000".
            string strColor = System.Drawing.ColorTranslator.ToHtml(foreColor);

            this.formattedTxtEditorNotes.EditInfo.ApplyStyle("Color: " + strColor, false);

            // The same color is also applied as the border color.
            this.formattedTxtEditorNotes.EditInfo.ApplyStyle("Border-color: " + strColor, false);
        }

        // Initialize properties of child controls
        private void InitializePropertiesOfChildControls()
        {
            // Check if TaskSettings are enabled for the current task or not.         
            if (IsTaskSettingsEnabled == false)
            {
                // With task settings disabled, the editor and every formatting button are turned
                // off regardless of field activation.
                this.formattedTxtEditorNotes.Enabled = false;
                this.btnCenterAlign.Enabled = false;
                this.btnFontDialog.Enabled = false;
                this.btnLeftAlign.Enabled = false;
                this.btnObject.Enabled = false;
                this.btnRightAlign.Enabled = false;
            }
            else
            {
                ResolvedTaskSettings resolvedTaskSettings = this.CurrentTaskResolvedTaskSettings;
                
                // Per-field activation decides how editable the notes are when settings are
                // enabled.
                Activation activation = resolvedTaskSettings.GetCellActivation(TaskField.Notes);
                switch (activation)
                {
                    // Both read-only cases lock only the editor; the formatting buttons stay
                    // enabled.
                    case Activation.ActivateOnly:
                    case Activation.NoEdit:
                        this.formattedTxtEditorNotes.ReadOnly = true;
                        break;
                    // Disables the same set of controls as the disabled-settings branch.
                    case Activation.Disabled:
                        this.formattedTxtEditorNotes.Enabled = false;
                        this.btnCenterAlign.Enabled = false;
                        this.btnFontDialog.Enabled = false;
                        this.btnLeftAlign.Enabled = false;
                        this.btnObject.Enabled = false;
                        this.btnRightAlign.Enabled = false;
                        break;
                    // Any other activation value is treated like AllowEdit and changes nothing.
                    default:
                    case Activation.AllowEdit:
                        break;
                }  
            }

            // Widens the label by 3 * padding = 9 px, keeping the measured height; measured text
            // 40 px wide gives a 49 px label.
            int padding = 3;
            // Calculated actual width of label
            Size sz = TextRenderer.MeasureText(this.lblNotes.Text, this.lblNotes.Font);

            // Increased dimensions by padding, 3 px at all sides
            this.lblNotes.Size = new Size(sz.Width + 3 * padding, sz.Height);
        }

        #endregion // Methods

        #region Overridden Methods

        internal override void InitDialog(TaskDialog dialog)
        {
            // The base call must come first, because it sets the resolved settings that
            // InitializePropertiesOfChildControls reads.
            base.InitDialog(dialog);

            Task task = dialog.CurrentTask;  
            // Without a current task the editor starts empty.
            if (task != null)
                this.formattedTxtEditorNotes.EditInfo.Editor.Value = task.Notes;
            else
                this.formattedTxtEditorNotes.EditInfo.Editor.Value = string.Empty;

            // Order matters: the label text must be localized before
            // InitializePropertiesOfChildControls measures it.
            this.PositionButtons();
            this.InitializeLocalizableDialogStrings();
            this.InitializePropertiesOfChildControls();
        }

        internal override bool UpdateTask(out System.Exception exception)
        {
            exception = null;

            try
            {
                // Any exception raised while reading the editor value or setting Notes is caught,
                // returned through the out parameter and reported as false.
                this.CurrentTask.Notes = this.formattedTxtEditorNotes.EditInfo.Editor.Value.ToString();
            }
            catch (System.Exception ex)
            {
                exception = ex;
                return false;
            }

            return true;
        }

        /// <summary>
        /// Used for positioning and re-sizing of child controls in response to touch mode
        /// </summary>
        /// <param name="touchenabled"></param>
        internal override void AdjustFormForTouch(bool touchenabled)
        {
            base.AdjustFormForTouch(touchenabled);

            // Paired with ResumeLayout(true) at the end so the moves below are laid out once.
            this.SuspendLayout();

            // Resets the 2 px layout first; the steps below then respace the buttons 10 px apart
            // from the font button's position.
            this.PositionButtons();

            int spacing = 10;
            Size sz = new Size(24, 24);
            // Starts from the designer's 24 x 24 button size and lets TouchUtilities adjust it for
            // the touch state.
            Size payloadSize = TouchUtilities.AdjustForTouchMode(this, touchenabled, sz);
			
			#region Modify the Buttons (Set the Size and Images for Touch Mode)

			// The font button keeps its location and only takes the new size; each later button is
			// placed after its predecessor's new right edge plus 10 px. With 36 px buttons the x
			// positions are 2, 48, 94, 140 and 186.
			this.btnFontDialog.Size = payloadSize;
            this.btnFontDialog.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center;
            this.btnFontDialog.Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle;

            // Set Location of Left Align button since the size of the btnFontDialog button could have changed...
            this.btnLeftAlign.Location = new Point(this.btnFontDialog.Location.X + this.btnFontDialog.Width + spacing, this.btnLeftAlign.Location.Y);
            this.btnLeftAlign.Size = payloadSize;
            this.btnLeftAlign.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center;
            this.btnLeftAlign.Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle;
            // Clears the short caption so only the image shows at the new size.
            this.btnLeftAlign.Text = string.Empty;

            // Set Location of Center Align button since the size of the this.btnLeftAlign button could have changed...
            this.btnCenterAlign.Location = new Point(this.btnLeftAlign.Location.X + this.btnLeftAlign.Width + spacing, this.btnCenterAlign.Location.Y);
            this.btnCenterAlign.Size = payloadSize;
            this.btnCenterAlign.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center;
            this.btnCenterAlign.Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle;
            this.btnCenterAlign.Text = string.Empty;

            // Set Location of Right Align button since the size of the this.btnCenterAlign button could have changed...
            this.btnRightAlign.Location = new Point(this.btnCenterAlign.Location.X + this.btnCenterAlign.Width + spacing, this.btnRightAlign.Location.Y);
            this.btnRightAlign.Size = payloadSize;
            this.btnRightAlign.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center;
            this.btnRightAlign.Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle;
            this.btnRightAlign.Text = string.Empty;

            // Set Location of Object button since the size of the this.btnRightAlign button could have changed...
            this.btnObject.Location = new Point(this.btnRightAlign.Location.X + this.btnRightAlign.Width + spacing, this.btnObject.Location.Y);
            this.btnObject.Size = payloadSize;
            this.btnObject.Appearance.ImageHAlign = Infragistics.Win.HAlign.Center;
            this.btnObject.Appearance.ImageVAlign = Infragistics.Win.VAlign.Middle;
            this.btnObject.Text = string.Empty;

            #endregion // Modify the Buttons (Set the Size and Images for Touch Mode)

            int verticalSpacing = 8;
            // Bottom of the buttons, measured inside the panel.
            int containerPanelVerticalEnd = this.btnFontDialog.Location.Y + this.btnFontDialog.Height;
            // Bottom of the panel, measured in this page's coordinates.
            int containerPanelVerticalBegin = this.buttonContainerPanel.Location.Y + this.buttonContainerPanel.Height;

            // Set the new size of the containerpanel.
            if ((containerPanelVerticalBegin - containerPanelVerticalEnd) != verticalSpacing)
                this.buttonContainerPanel.Size = new Size(
                    this.buttonContainerPanel.Width,
                    containerPanelVerticalEnd + verticalSpacing);

            // Editor top before the move, used to shorten the editor by the same amount.
            int controlYBegin = this.formattedTxtEditorNotes.Location.Y;

            // Set Location of the formatted text editor (which is the control we need to resize to bring it in line with the notes label) 
            // since the size of the Button container panel changed...
            this.formattedTxtEditorNotes.Location = new Point(
                                                        this.formattedTxtEditorNotes.Location.X,
                                                        this.buttonContainerPanel.Location.Y + this.buttonContainerPanel.Height + 2);

            // The editor now starts 2 px below the panel's bottom edge.
            int controlYEnd = this.formattedTxtEditorNotes.Location.Y;

            // Adjust the Height of the formatted Text Editor based on the touch mode related adjustments
            // so it doesn't run off the end of the form.
            if ((controlYEnd - controlYBegin) > 0)
                this.formattedTxtEditorNotes.Height = this.formattedTxtEditorNotes.Height - (controlYEnd - controlYBegin);
            else
                this.formattedTxtEditorNotes.Height = 185; // # Default Height of UltraFormattedTextEditor

            // Passing true performs the layout postponed by SuspendLayout.
            this.ResumeLayout(true);

        }

        #endregion // Overridden Methods

        #region Windows Form Designer generated code

        /// <summary>
        /// Disposes the designer container's components when disposing, before the base cleanup.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                if (components != null)
                {
                    components.Dispose();
                }
            }
            base.Dispose(disposing);

        }


        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            Infragistics.Win.Appearance appearance3 = new Infragistics.Win.Appearance();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(TaskDialogNotesPage));
            Infragistics.Win.Appearance appearance1 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance4 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance5 = new Infragistics.Win.Appearance();
            Infragistics.Win.Appearance appearance2 = new Infragistics.Win.Appearance();
            this.lblNotes = new Infragistics.Win.Misc.UltraLabel();
            this.formattedTxtEditorNotes = new Infragistics.Win.FormattedLinkLabel.UltraFormattedTextEditor();
            this.buttonContainerPanel = new Infragistics.Win.Misc.UltraPanel();
            this.btnCenterAlign = new Infragistics.Win.Misc.UltraButton();
            this.btnLeftAlign = new Infragistics.Win.Misc.UltraButton();
            this.btnRightAlign = new Infragistics.Win.Misc.UltraButton();
            this.btnObject = new Infragistics.Win.Misc.UltraButton();
            this.btnFontDialog = new Infragistics.Win.Misc.UltraButton();
            this.fontDialogForNotes = new System.Windows.Forms.FontDialog();
            this.buttonContainerPanel.ClientArea.SuspendLayout();
            this.buttonContainerPanel.SuspendLayout();
            this.SuspendLayout();
            // 
            // lblNotes
            // 
            this.lblNotes.Location = new System.Drawing.Point(17, 11);
            this.lblNotes.Name = "lblNotes";
            this.lblNotes.Size = new System.Drawing.Size(41, 17);
            this.lblNotes.TabIndex = 1;
            this.lblNotes.Text = "Notes:";
            // 
            // formattedTxtEditorNotes
            // 
            this.formattedTxtEditorNotes.Location = new System.Drawing.Point(16, 62);
            this.formattedTxtEditorNotes.Name = "formattedTxtEditorNotes";
            this.formattedTxtEditorNotes.Size = new System.Drawing.Size(598, 185);
            this.formattedTxtEditorNotes.TabIndex = 37;
            this.formattedTxtEditorNotes.Value = "";
            // 
            // buttonContainerPanel
            // 
            this.buttonContainerPanel.BorderStyle = Infragistics.Win.UIElementBorderStyle.Etched;
            this.buttonContainerPanel.ClientArea.Controls.Add(this.btnCenterAlign);
            this.buttonContainerPanel.ClientArea.Controls.Add(this.btnLeftAlign);
            this.buttonContainerPanel.ClientArea.Controls.Add(this.btnRightAlign);
            this.buttonContainerPanel.ClientArea.Controls.Add(this.btnObject);
            this.buttonContainerPanel.ClientArea.Controls.Add(this.btnFontDialog);
            this.buttonContainerPanel.Location = new System.Drawing.Point(16, 28);
            this.buttonContainerPanel.Name = "buttonContainerPanel";
            this.buttonContainerPanel.Size = new System.Drawing.Size(598, 32);
            this.buttonContainerPanel.TabIndex = 36;
            // 
            // btnCenterAlign
            // 
            appearance3.Image = ((object)(resources.GetObject("appearance3.Image")));
            this.btnCenterAlign.Appearance = appearance3;
            this.btnCenterAlign.Location = new System.Drawing.Point(71, 0);
            this.btnCenterAlign.Name = "btnCenterAlign";
            this.btnCenterAlign.Size = new System.Drawing.Size(24, 24);
            this.btnCenterAlign.TabIndex = 5;
            this.btnCenterAlign.Text = "Ctr";
            this.btnCenterAlign.Click += new System.EventHandler(this.btnCenterAlign_Click);
            // 
            // btnLeftAlign
            // 
            appearance1.Image = ((object)(resources.GetObject("appearance1.Image")));
            this.btnLeftAlign.Appearance = appearance1;
            this.btnLeftAlign.Location = new System.Drawing.Point(37, 0);
            this.btnLeftAlign.Name = "btnLeftAlign";
            this.btnLeftAlign.Size = new System.Drawing.Size(24, 24);
            this.btnLeftAlign.TabIndex = 4;
            this.btnLeftAlign.Text = "Lft";
            this.btnLeftAlign.Click += new System.EventHandler(this.btnLeftAlign_Click);
            // 
            // btnRightAlign
            // 
            appearance4.Image = ((object)(resources.GetObject("appearance4.Image")));
            this.btnRightAlign.Appearance = appearance4;
            this.btnRightAlign.Location = new System.Drawing.Point(105, 0);
            this.btnRightAlign.Name = "btnRightAlign";
            this.btnRightAlign.Size = new System.Drawing.Size(24, 24);
            this.btnRightAlign.TabIndex = 6;
            this.btnRightAlign.Text = "Rt";
            this.btnRightAlign.Click += new System.EventHandler(this.btnRightAlign_Click);
            // 
            // btnObject
            // 
            appearance5.Image = ((object)(resources.GetObject("appearance5.Image")));
            this.btnObject.Appearance = appearance5;
            this.btnObject.Location = new System.Drawing.Point(139, 0);
            this.btnObject.Name = "btnObject";
            this.btnObject.Size = new System.Drawing.Size(24, 24);
            this.btnObject.TabIndex = 7;
            this.btnObject.Text = "Obj";
            this.btnObject.Click += new System.EventHandler(this.btnObject_Click);
            // 
            // btnFontDialog
            // 
            appearance2.Image = ((object)(resources.GetObject("appearance2.Image")));
            this.btnFontDialog.Appearance = appearance2;
            this.btnFontDialog.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.25F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.btnFontDialog.Location = new System.Drawing.Point(3, 0);
            this.btnFontDialog.Name = "btnFontDialog";
            this.btnFontDialog.Size = new System.Drawing.Size(24, 24);
            this.btnFontDialog.TabIndex = 3;
            this.btnFontDialog.Click += new System.EventHandler(this.btnFontDialog_Click);
            // 
            // TaskDialogNotesPage
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.buttonContainerPanel);
            this.Controls.Add(this.formattedTxtEditorNotes);
            this.Controls.Add(this.lblNotes);
            this.Name = "TaskDialogNotesPage";
            this.Size = new System.Drawing.Size(630, 260);
            this.buttonContainerPanel.ClientArea.ResumeLayout(false);
            this.buttonContainerPanel.ResumeLayout(false);
            this.ResumeLayout(false);

        }
        #endregion
    }
}
