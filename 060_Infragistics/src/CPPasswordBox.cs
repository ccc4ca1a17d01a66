using System.Windows;
using System.Windows.Controls;
namespace Infragistics
{
	/// <summary>
	/// CPPasswordBox: Copy Paste
	/// Text view whose internal control is a native WPF PasswordBox, so the entered text is masked.
	/// </summary>
	public class CPPasswordBox : CPTextView
	{
		/// <summary>
		/// internal passwordbox control
		/// </summary>
		private System.Windows.Controls.PasswordBox _passwordBox;

		#region Constructor

		/// <summary>
		/// Constructor
		/// </summary>
		/// <param name="contextId">Id of context</param>
		public CPPasswordBox(string contextId) : base(contextId)
		{
		}

		/// <summary>
		/// Override to handle additional things specific to password field
		/// </summary>
		public override void Setup()
		{
			base.Setup();
			// Runs after base.Setup() so the show/hide button always starts switched off, whatever
			// the base setup left in place.
			UseShowHideButton = false;
		}

		#endregion //Constructor
		#region OverrideMethods

		/// <summary>
		/// Overriden by derived classes to create their specific internal control (i.e. text box vs.
		/// password box)
		/// </summary>
		/// <returns></returns>
		protected override Control CreateTextBox()
		{
			// A transparent background with no border lets the surrounding view supply the field's
			// look.
			_passwordBox = new System.Windows.Controls.PasswordBox() { 
				VerticalContentAlignment = System.Windows.VerticalAlignment.Center,
                Background = new System.Windows.Media.SolidColorBrush(System.Windows.Media.Colors.Transparent),
				};

			_passwordBox.GotFocus += TextBox_GotFocus;
			_passwordBox.LostFocus += TextBox_LostFocus;
			_passwordBox.BorderThickness = new Thickness(0);
			// Routes every password edit through TextChanged(), so callers see masked edits the
			// same way as plain text edits, including those made by SetText.
			_passwordBox.PasswordChanged += _TextBox_PasswordChanged;

			// Returned to the base class as the internal control, so every override below assumes
			// _passwordBox is already set and must only run after this has been called.
			return _passwordBox;        
		}

		/// <summary>
		/// Get text in text box
		/// </summary>
		/// <returns>text in text box, or "" if text box is empty</returns>
		public override string GetText()
		{
			// PasswordBox.Password is never null; an empty box returns "", matching the documented
			// return value.
			return _passwordBox.Password;
		}

		/// <summary>
		/// Set text in text box
		/// </summary>
		/// <param name="text">text to set into text box</param>
		public override void SetText(string text)
		{
			_passwordBox.Password = text;
		}

		/// <summary>
		/// Set text alignment
		/// </summary>
		/// <param name="align">Specified alignment</param>
		public override void SetTextAlignment(TextAlignment align)
		{
			// TextAlignment.Justify has no matching horizontal alignment, so it falls through and
			// leaves the current alignment unchanged.
			if (align == System.Windows.TextAlignment.Left)
			{
				_passwordBox.HorizontalContentAlignment = HorizontalAlignment.Left;
			}
			else if (align == System.Windows.TextAlignment.Right)
			{
				_passwordBox.HorizontalContentAlignment = HorizontalAlignment.Right;
			}
			else if (align == System.Windows.TextAlignment.Center)
			{
				_passwordBox.HorizontalContentAlignment = HorizontalAlignment.Center;
			}
		}

		/// <summary>
		/// Override whether can be customized, password box does not support it
		/// </summary>
		protected override bool SupportsCustomPasing { get { return false; } }

		/// <summary>
		/// Override whether text box contains any text
		/// </summary>
		/// <returns>true if text box has text</returns>
		protected override bool HasText()
		{
			// Reads the Password property rather than the box's visual content, so an empty
			// password always reports no text.
			return _passwordBox.Password.Length > 0;
		}

		#endregion //OverrideMethods

		#region EventHandlers

		/// <summary>
		/// Event handler for when the password changes
		/// </summary>
		/// <param name="sender">password box</param>
		/// <param name="e">Information about the event</param>
		void _TextBox_PasswordChanged(object sender, System.Windows.RoutedEventArgs e)
		{
			TextChanged();
		}

		#endregion //EventHandlers

		#region ServiceProviders

		/// <summary>
		/// Select all text
		/// </summary>
		public override void SelectAllText()
		{
			_passwordBox.SelectAll();
		}

		#endregion //ServiceProviders

        public string ShowText
        {
            get; set;
        }

        public string HideText
        {
            get; set;
        }

        public bool UseShowHideButton
        {
            get; set;
        }
    }
}
