using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.InteropServices;
using Infragistics.Reveal.Collections;

namespace Infragistics.Reveal.Shared
{
	/// <summary>
	/// An object which provides custom text strings which will be used instead of the default text strings.
	/// </summary>
	/// <seealso cref="ResourceCustomizer.SetCustomizedString(string, string)"/>
	/// <seealso cref="Shared.GeneralResourceName"/>
	[ComVisible(false)]
	public sealed class ResourceCustomizer
	{
		/// <summary>
		/// One static lock serves all instances, so reads and writes on different customizers also
		/// serialize against each other.
		/// </summary>
		private static readonly object CustomizedStringsLock = new object();
		private static readonly object ResourceCustomizerListLock = new object();
		private readonly Dictionary<string, string> customizedStrings;
		private int versionNumber;
		/// <summary>
		/// Weak list so customizers can be collected; RefreshLocalizedResources compacts it before
		/// notifying.
		/// </summary>
		static WeakList<ResourceCustomizer> _allCustomizers = new WeakList<ResourceCustomizer>();

		private static readonly object ResourceCustomizationChangedLock = new object();
		private PropertyChangedEventHandler _resourceCustomizationChanged;

		/// <summary>
		/// Initializes a new <see cref="ResourceCustomizer"/> object.
		/// </summary>
		public ResourceCustomizer()
		{
			this.customizedStrings = new Dictionary<string, string>();

			lock (ResourceCustomizerListLock)
				_allCustomizers.Add(this);
		}

		/// <summary>
		/// Returns the text that will be used for a string resource. If there is no custom text, null will be returned.
		/// </summary>
		/// <param name="name">The name of the string resource.</param>
		/// <returns>The customized string or null if there is no custom string.</returns>
		public string GetCustomizedString(string name)
		{
			string result;
			lock (CustomizedStringsLock)
			{
				// A missing name leaves result null, which callers treat as "use the default
				// text".
				this.customizedStrings.TryGetValue(name, out result);
			}

			return result;
		}

		private void RaisePropertyChangedEvent(string resourceName)
		{
			// The handler is copied first so a concurrent unsubscribe cannot null it between check
			// and call.
			var handlers = _resourceCustomizationChanged;
			if (handlers != null)
				handlers(this, new PropertyChangedEventArgs(resourceName));
		}


		/// <summary>
		/// A null property name in PropertyChangedEventArgs signals that all strings may have
		/// changed.
		/// </summary>
		internal static void RefreshLocalizedResources()
		{
			// Call cleanup to make sure we don't have any dead refs
			ResourceCustomizer[] allCustomizers = null;
			lock (ResourceCustomizerListLock)
			{
				_allCustomizers.Compact();

				// Copied under the lock and raised outside it, so handlers can create customizers
				// without deadlocking on this lock.
				allCustomizers = new ResourceCustomizer[_allCustomizers.Count];
				_allCustomizers.CopyTo(allCustomizers, 0);
			}

			foreach (ResourceCustomizer resourceCustomizer in allCustomizers)
			{
				resourceCustomizer.RaisePropertyChangedEvent(null);
			}
		}

		/// <summary>
		/// Resets all customized text strings so the default text strings are used.
		/// </summary>
		public void ResetAllCustomizedStrings()
		{
			lock (CustomizedStringsLock)
			{
				this.customizedStrings.Clear();
			}
			// Incremented outside the lock; concurrent changes from several threads can lose
			// increments.
			this.versionNumber += 1;

			this.RaisePropertyChangedEvent(null);
		}

		/// <summary>
		/// Resets a customized text string so the default text string is used.
		/// </summary>
		/// <param name="name">A resource name. <see cref="Shared.GeneralResourceName">See GeneralResourceName</see> for a list of resource names.</param>
		public void ResetCustomizedString(string name)
		{
			this.SetCustomizedString(name, null);
		}

		/// <summary>
		/// Sets the customized text string. 
		/// </summary>
		/// <param name="name">A resource name. <see cref="Shared.GeneralResourceName">See GeneralResourceName</see> for a list of resource names.</param>
		/// <param name="customizedText">The text string that will be used instead of the default text string.</param>        
		public void SetCustomizedString(string name, string customizedText)
		{
			lock (CustomizedStringsLock)
			{
				// Null means reset; an empty string is stored as a real customization.
				if (customizedText == null)
					this.customizedStrings.Remove(name);
				else
					this.customizedStrings[name] = customizedText;
			}

			// Bumped even when nothing changed, so visualization controls redraw on every call.
			this.versionNumber += 1;

			this.RaisePropertyChangedEvent(name);
		}

		/// <summary>
		/// Used by the Data Visualization controls, returns the version number of the customized text strings. If the version number has changed, the control is invalidated.
		/// </summary>
		/// <remarks>
		/// <p class="body">This is an advanced API that is not meant to be called directly from code. Instead, the Data Visualization controls make use of this value to detect when the customized text strings have changed.</p>
		/// </remarks>
		[EditorBrowsable(EditorBrowsableState.Never)]
        public int CustomizedStringsVersion
		{
			get
			{
				return this.versionNumber;
			}
		}

		/// <summary>
		/// Raised when the localization changes to allow the control to invalidate layout.
		/// </summary>
		/// <remarks>
		/// <para class="note">This event applies to data visualization elements only.</para>
		/// </remarks>
		public event PropertyChangedEventHandler ResourceCustomizationChanged
		{

			add { lock (ResourceCustomizationChangedLock) { _resourceCustomizationChanged += value; } }
			remove { lock (ResourceCustomizationChangedLock) { _resourceCustomizationChanged -= value; } }
		}

    }
}
