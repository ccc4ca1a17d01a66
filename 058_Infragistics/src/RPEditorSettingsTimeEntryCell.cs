/*
 * Wraps a CPTimeEntryView that has hour, minute and AM/PM parts, and moves keyboard focus among
 * those parts itself. Focus entering the cell goes to the hour box. Tab and Shift+Tab step through
 * hour, minute and AM/PM, and Enter triggers a click on the AM/PM part. `focusElem` records which
 * part has focus and is null while the cell is unfocused.
 */
using System;
using System.Windows;
using System.Windows.Input;

using Infragistics.ReportPlus;

namespace Infragistics
{
	public class RPEditorSettingsTimeEntryCell : RPEditorSettingsContentView
	{
		private CPTimeEntryView _content;
		private PathIcon _icon;

		/// <summary>
		/// These are raised when the inner time view gains or loses focus, and only if a handler is
		/// assigned.
		/// </summary>
		public ExecutionBlock CellGotFocus;
		public ExecutionBlock CellLostFocus;
		
		private CPViewBase focusElem = null;

		public RPEditorSettingsTimeEntryCell(string contextId, PathIcon icon, string title, DateTime time, ObjectBlock timeChanged) : base(contextId)
		{
			_icon = icon;

			_content = new CPTimeEntryView(this.ContextId, icon, title, time, timeChanged);

			_content.ViewGotFocus = delegate
			{
				if(CellGotFocus != null)
				{
					CellGotFocus();
				}
			};

			_content.ViewLostFocus = delegate
			{
				if(CellLostFocus != null)
				{
					CellLostFocus();
				}
			};

			this.AddSubview (_content);
		}

		/// <summary>
		/// Does nothing when elem already has focus. Otherwise the previous part loses focus first.
		/// elem must not be null.
		/// </summary>
		private void SetFocusOnElem(CPViewBase elem)
		{
			if(focusElem != elem)
			{
				if(focusElem != null)
				{
					focusElem.ElementLostFocus();
				}
				
				focusElem = elem;
				focusElem.ElementGotFocus();
			}

		}

		public override void SizeChanged (double w, double h)
		{
			base.SizeChanged (w, h);

			// With no icon the content is inset by Padding10. While disabled it is drawn at
			// DisabledOpacity.
			double leftMargin = _icon != null ? 0 : CurrentTheme.Padding10;

			this.MeasureView (_content, leftMargin, 0, w - leftMargin, h, IsDisabled() ? CurrentTheme.DisabledOpacity : 1);
		}

		public override bool OverridesFocus ()
		{
			return true;
		}

		public override void ElementGotFocus ()
		{
			//Forward focus down to textbox
			SetFocusOnElem(_content.GetHourBox());

		}

		public override void ElementLostFocus ()
		{
			if(focusElem != null)
			{
				focusElem.ElementLostFocus();
				focusElem = null;
			}
		}

		public override CPList GetSupportedKeyCommands()
		{
			// The commands offered depend on the focused part. On the hour box only Tab is
			// offered. On the minute box both Tab and Shift+Tab are offered. On AM/PM, Shift+Tab
			// and Enter are offered. When focusElem is null only the base commands are returned.
			CPList listCommands = base.GetSupportedKeyCommands();

			if(focusElem != null)
			{

			//Only show shift-tab when hour spinner is not focused
			if(focusElem != _content.GetHourBox())
			{
				listCommands.Add (new CPKeyCommand(new CPKeyCombo("Move Focus Back", Key.Tab, false, true,false),delegate(CPKeyCombo combination)
					{
						if(focusElem == _content.GetMinuteBox())
						{
							SetFocusOnElem(_content.GetHourBox());
						}
						else if(focusElem == _content.GetAMPM())
						{
							SetFocusOnElem(_content.GetMinuteBox());
						}
					}));
			}

			if(focusElem != _content.GetAMPM())
			{
				listCommands.Add (new CPKeyCommand(new CPKeyCombo(Key.Tab),delegate(CPKeyCombo combination)
					{ //Move from minute box to AM/PM box
						if(focusElem == _content.GetHourBox())
						{
							SetFocusOnElem(_content.GetMinuteBox());
						}
						else if(focusElem == _content.GetMinuteBox())
						{
							SetFocusOnElem(_content.GetAMPM());
						}
					}));
			}


			if(focusElem == _content.GetAMPM())
			{
				listCommands.Add (new CPKeyCommand(new CPKeyCombo(Key.Enter),delegate(CPKeyCombo combination)
					{ //invoke the default radio button on enter AM/PM
						_content.GetAMPM().TriggerClick();

					}));
			}
		}

			return listCommands;
		}




        public override double GetCalculatedHeight ()
		{
			return CurrentTheme.MediumHitSize;
		}

        /// <summary>
		/// Need to call setEnabled on subviews
		/// </summary>
		public override void Disable()
		{
			base.Disable ();
			_content.Disable ();
		}

		/// <summary>
		/// Enable mirrors Disable by forwarding to the inner time view.
		/// </summary>
		public override void Enable()
		{
			base.Enable ();
			_content.Enable ();
		}
	}
}
