using System;using Infragistics;


namespace Infragistics {
	/// <summary>
	/// Header views expose write-only properties; the host sets values and callbacks but cannot
	/// read them back.
	/// </summary>
	public interface IBaseHeaderView {
		// MARK: - Properties
		/// <summary>
		/// Block that gets executed once the appearance of the view is complete
		/// @remarks
		/// SETTER
		/// 
		/// </summary>
		ExecutionBlock WhenReady { set; }

		/// <summary>
		/// Block that gets executed once the appearance of the view is complete
		/// @remarks
		/// SETTER
		/// 
		/// </summary>
		ExecutionBlock WhenDidAppear { set; }
		
		/// <summary>
		/// The title.
		/// @remarks
		/// SETTER
		/// </summary>
		string Title { set; }
		
		/// <summary>
		/// The subtitle.
		/// @remarks
		/// SETTER
		/// </summary>
		string Subtitle { set; }
		
		/// <summary>
		/// The header button clicked.
		/// @remarks
		/// SETTER
		/// </summary>
		ExecutionBlock HeaderButtonClicked { set; }
		
		/// <summary>
		/// The header button text.
		/// @remarks
		/// SETTER
		/// </summary>
		String HeaderButtonText { set; }
		
		/// <summary>
		/// The done button clicked.
		/// @remarks
		/// SETTER
		/// </summary>
		ExecutionBlock DoneButtonClicked { set; }
		
		
		// MARK: - Methods
		void ShowActivityIndicator();
		
		void HideActivityIndicator();
		
		/// <summary>
		/// When close is true the error also closes the view.
		/// </summary>
		void ShowError(string message, bool close);
		
		void SetHeaderButtonVisible(bool value);
		
		void SetDoneButtonVisible(bool value);
		
		void SetDoneButtonEnabled(bool enabled);
	}
}
