using Core.Enums;
using Infragistics.ReportPlus.DashboardModel;
using System;
using Action = System.Action;
using DashboardDataType = Infragistics.ReportPlus.DashboardModel.DashboardDataType;

namespace Infragistics
{
    /// <summary>
    /// Text cell for a link value. In click mode it suggests schema fields once "[" is typed;
    /// toggle mode has no text box here.
    /// </summary>
    public abstract class RPLinkCell : RPDashboardLinkTextCell
    {
        protected DashboardActionTriggerType _trigger;

        private CPList _schema = null;
        private string _currentPopup = null;

        /// <summary>
        /// Subclasses set this while they write the text themselves, so those changes open no popup
        /// and show no tooltip.
        /// </summary>
        protected bool _isSettingText;

        protected abstract string GetTextTooltipText();
        protected abstract string GetLabelText();
        protected abstract string GetHintText();

        public RPLinkCell(string contextId, string sizingGuide, string identifier, CPList schema, DashboardActionTriggerType trigger) : base(contextId, sizingGuide, identifier)
        {
            this._schema = schema;
            this._trigger = trigger;

            TextLabel.SetText(GetLabelText());
            TextView.SetHintText(GetHintText());

            // if the trigger type is toggle, we don't want a text box in the cell,
            // just a checkbox, and that is set up in the subclass
            if (_trigger == DashboardActionTriggerType.TriggerOnClick)
            {
                TextView.RegisterGotFocus(delegate ()
                {
                    TextBoxGotFocus();
                });

                TextView.RegisterLostFocus(delegate ()
                {
                    TextBoxLostFocus();
                });

                TextView.RegisterTextChanged(delegate ()
                {
                    this.TextChanged();
                });

                SetTooltip(GetTextTooltipText());
            }
        }

        /// <summary>
        /// Every change is forwarded to CellAction, even while _isSettingText is set.
        /// </summary>
        private void TextChanged()
        {
            string text = TextView.GetText();

            //hide the popup when setting the text
            if (!_isSettingText)
            {
                // Determine if we're working with a field or a string.
                // Check to see if there's an unclosed bracket in the string.
                int bracketPos = text.LastIndexOf("[");

                // If there's an unclosed bracket, deal with a popup
                if (bracketPos >= 0)
                {
                    // and ignore if it's closed.
                    if (text.LastIndexOf("]") < bracketPos)
                    {
                        // Grab what was typed in between the brackets, will be empty if nothing typed yet
                        string soFar = text.Substring(bracketPos + 1, text.Length - (bracketPos + 1));

                        // Right after "[" the filter is empty and every schema column is listed.
                        bool showAll = soFar == null || soFar.Equals("");

                        CPList items = new CPList();

                        for (int i = 0; i < _schema.Count; i++)
                        {
                            BaseColumnSpec col = (BaseColumnSpec)_schema[i];
                                // If we're showing all, or current bracket content matches column name
                                if (showAll || col.Label.ToLower().StartsWith(soFar.ToLower()))
                                {
                            
                                RPLinkFieldPopupItem l_item = new RPLinkFieldPopupItem(this.ContextId, col, col, delegate (object o)
                                    {
                                        // The column's Identifier is inserted, not its label.
                                        return FieldPopupItemClicked(((BaseColumnSpec)o).Identifier);
                                    });

                                    items.Add(l_item);
                        }
                        }

                        // If there are no popups yet
                        if (_currentPopup == null)
                        {
                            // Show new popup
                            _currentPopup = ShowPopup(this, items);
                        }
                        else
                        {
                            // Update existing popup
                            CPPopupListManager manager = (CPPopupListManager)CPPopupManager.Manager(base.ContextId).GetPopupManagerById(_currentPopup);
                            // An open popup gets its items swapped in place, so typing does not
                            // make it flicker.
                            manager.UpdateItems(items);
                        }

                        HideTooltip();
                    }
                    else
                    {
                        ClosePopup();
                    }
                }
                else
                {
                    ClosePopup();
                    // only show tooltip if we're not setting the text
                    ShowTooltip();
                }
            }

            RPLinkingCellInfo info = (RPLinkingCellInfo)Data;
            info.CellAction(text, null);
        }

        /// <summary>
        /// Drops everything after the last "[" and adds "[identifier]", so the caret ends up past
        /// the closed field.
        /// </summary>
        private bool FieldPopupItemClicked(string val)
        {
            string text = TextView.GetText();

            // Get the end of the bracket split up
            int bracketPos = text.LastIndexOf("[");

            // Construct replaced text
            text = text.Substring(0, bracketPos);
            text = text + "[" + val + "]";

            // Set new text
            TextView.SetText(text);

            // Set focus
            TextView.SetFocus();
            TextView.MoveCaretToTheEnd();

            return true;
        }

        private void ClosePopup ()
        {
            if (_currentPopup != null) {
                CPPopupManager.Manager(base.ContextId).ClosePopup(_currentPopup, false);
                _currentPopup = null;
            }     
        }

        private void TextBoxGotFocus()
        {
            ShowTooltip();
        }

        /// <summary>
        /// Only the id is forgotten on focus loss; the popup itself is not closed here.
        /// </summary>
        private void TextBoxLostFocus()
        {
            HideTooltip();
            _currentPopup = null;
        }
    }
}
