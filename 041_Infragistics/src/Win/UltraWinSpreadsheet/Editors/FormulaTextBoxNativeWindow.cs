#region Using Directives

using System;
using System.Windows.Forms;

#endregion Using Directives

namespace Infragistics.Win.UltraWinSpreadsheet.Editors
{
	/// <summary>
	/// Enables to handle window messages before they get to the <see cref="TextBox"/> control's <see cref="System.Windows.Forms.Control.WndProc(ref Message)"/> message.
	/// </summary>
	internal class FormulaTextBoxNativeWindow : NativeWindow
	{
		#region Private Vars

		/// <summary>
		/// The text box reference is kept so its handle can be subclassed below.
		/// </summary>
		private TextBox textBox;

		#endregion Private Vars

		#region Constructor

		/// <summary>
		/// The window is subclassed in the constructor, so the text box handle must already exist;
		/// reading Handle forces it to be created.
		/// </summary>
		internal FormulaTextBoxNativeWindow( TextBox textBox )
		{
			this.textBox = textBox;
			this.AssignHandle( this.textBox.Handle );
		}

		#endregion Constructor

		#region Events

		/// <summary>
		/// Occurs just before the window procedure is executed allowing to perform some expensive action only after the event handler is attached to this event.
		/// </summary>
        public event EventHandler<WndProcEventArgs> BeforeWndProc;

		/// <summary>
		/// Raises the <see cref="BeforeWndProc"/> event.
		/// </summary>
		/// <param name="e">An <see cref="WndProcEventArgs"/> containing information about the event. </param>
		protected virtual void OnBeforeWndProc( WndProcEventArgs e )
		{
			// With no handler attached, filtered messages pass straight through to the text box.
			if ( null != this.BeforeWndProc )
				this.BeforeWndProc( this, e );
		}

		#endregion Events

		#region Base Overrides

		protected override void WndProc( ref Message m )
		{
			switch ( m.Msg )
			{
				// Only this fixed set of message ids is offered to BeforeWndProc; every other
				// message reaches the text box untouched.
				case 0x20:
				case 0x100:
				case 0x101:
				case 0x102:
				case 0x300:
				case 0x301:
				case 0x302:
				case 0x303:
				case 0x304:
				{
					// The args hold a copy of the message, so a handler can read it or cancel it
					// but its changes do not reach the window procedure.
					WndProcEventArgs e = new WndProcEventArgs( ref m );
					this.OnBeforeWndProc( e );

					// A cancelled message is swallowed and never reaches the text box's own window
					// procedure.
					if ( e.Cancel )
						return;

					break;
				}
			}

			base.WndProc( ref m );
		}

		#endregion Base Overrides
	}

	/// <summary>
	/// Cancel comes from CancelEventArgs; setting it makes WndProc drop the message.
	/// </summary>
	internal class WndProcEventArgs : System.ComponentModel.CancelEventArgs
	{
		private Message m;

		internal WndProcEventArgs( ref Message m )
		{
			this.m = m;
		}

		public Message M
		{
			get
			{
				return this.m;
			}
		}
	}
}
