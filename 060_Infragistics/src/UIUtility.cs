/**
 @class UIUtility
 A cross-platform utilities collection.
 */
namespace Infragistics
{
	/// <summary>
	/// Per-context holder for a URL interceptor and an activity callback, plus static helpers for
	/// angles, accessibility names and mouse capture.
	/// </summary>
	public class UIUtility
	{
		public const string ContextManagerKey = "UIUtility";

		private string _contextId;
		private CancellableObjectBlock _urlInterceptor;
		private StringBlock _activityInterceptor;
		

		public static UIUtility Utility(string contextId)
		{
			// Returns whatever is registered under ContextManagerKey for the context; the cast
			// expects a UIUtility there.
			return (UIUtility)CPContextManager.ResolveManager(contextId, UIUtility.ContextManagerKey);
		}

		public string ContextId
		{
			get
			{
				return _contextId;
			}
		}

		public UIUtility(string contextId)
		{
			_contextId = contextId;
		}


		/**
		@method		registerUrlInterceptor
		@param {CancellableObjectBlock} urlInterceptor
		Register a callback that gets each url first and may handle it instead of opening it.
		*/
		public void RegisterUrlInterceptor(CancellableObjectBlock urlInterceptor)
		{
			// Only one interceptor is held; registering again replaces it, and null removes it.
			_urlInterceptor = urlInterceptor;
		}

		/**
		@method		registerActivityInterceptor
		@param {StringBlock} activityInterceptor
		Register a callback to fire whenever the user has activity, to measure how long they've been away, for example.
		*/
		public void RegisterActivityInterceptor(StringBlock activityInterceptor)
		{
			_activityInterceptor = activityInterceptor;
		}

		public void TrackActivity()
		{
			if (_activityInterceptor != null)
			{
				// The callback receives this utility's context id.
				_activityInterceptor(ContextId);
			}
		}

		public void OpenUrl(string url)
		{
			if (_urlInterceptor != null)
			{
				// A true result from the interceptor stops the native open.
				if (_urlInterceptor(url))
				{
					// intercepted, still give the intercepter the url first
					return;
				}
			}

			// Any exception from the native open is caught and dropped, so the caller gets no
			// failure signal.
			try
			{
				NativeUIUtility.Utility().OpenUrl(url);
			}
			catch
			{ }
		}

		/// <summary>
		/// Runs the same interceptor check as OpenUrl without opening anything. True means the
		/// interceptor took the url; false means there is no interceptor or it declined.
		/// </summary>
		internal bool PreprocessUrl(string url)
		{
			if (_urlInterceptor != null)
			{
				if (_urlInterceptor(url))
				{
					// intercepted, still give the intercepter the url first
					return true;
				}
			}
			return false;
		}

		/******************
			Misc.
		 ******************/

		public static void AddRange(CPList from, CPList to)
		{
			to.AddRange(from);
		}

		public static float ConvertDegreesToRadians(float degrees)
		{
			// 0.0174532925 is pi/180, so 180 degrees gives about 3.14159.
			return degrees * 0.0174532925f;
		}

		public static float ConvertRadiansToDegrees(float radians)
		{
			return radians / 0.0174532925f;
		}

        public static string GetValidAccessibilityName(string id)
        {
			if(id != null)
			{
				// Every character other than ASCII letters and digits becomes an underscore, then
				// a leading digit does too: "1 a-b" becomes "1_a_b" and then "__a_b".
				id = NativeStringUtility.RegexReplace(id, "[^a-zA-Z0-9]", "_");
				//Replace the first Number with _
				return NativeStringUtility.RegexReplace(id, "^[0-9]", "_");
			}
			return "";
        }

        public static string GetValidAccessibilityName(string prefix, string identifier)
        {
			// The parts are joined before sanitizing; either part being null gives an empty
			// string.
			if(prefix != null && identifier != null)
			{
                return UIUtility.GetValidAccessibilityName(prefix + identifier);
			}
			return "";
        }
		public static void SetAccessibilityNameIfNotSet(CPViewCore element, string identifier)
		{
			if ((element != null) && (identifier != null)) {
				// A null or empty name counts as unset; an existing name is kept.
				if (element.AccessibilityName == null || element.AccessibilityName == "") {
					SetAccessibilityName(element, identifier);
				}
			}
		}
		/// <summary>
		/// These overloads change the name only when the element and every string part are
		/// non-null.
		/// </summary>
		public static void SetAccessibilityName(CPViewCore element, string identifier) {
			if ((element != null) && (identifier != null))
			{
				element.AccessibilityName = UIUtility.GetValidAccessibilityName(identifier);
			}
		}

		public static void SetAccessibilityName(CPViewCore element, string prefix, string identifier) {
			if ((element != null) && (prefix != null) && (identifier != null))
			{
				element.AccessibilityName = UIUtility.GetValidAccessibilityName(prefix + identifier);
			}
		}

		public static void SetAccessibilityName(CPViewCore element, string prefix1, string prefix2, string identifier) {
			if ((element != null) && (prefix1 != null) && (prefix2 != null) && (identifier != null))
			{
				element.AccessibilityName = UIUtility.GetValidAccessibilityName(prefix1 + prefix2 + identifier);
			}
		}
		public static void SetAccessibilityName(CPViewCore element, string prefix1, string prefix2, string prefix3, string identifier) {
			if ((element != null) && (prefix1 != null) && (prefix2 != null) && (prefix3 != null) && (identifier != null))
			{
				element.AccessibilityName = UIUtility.GetValidAccessibilityName(prefix1 + prefix2 + prefix3 + identifier);
			}
		}

		public static void SetAccessibilityName(CPLabel element, string identifier) {
			if ((element != null) && (identifier != null)) {
				element.AccessibilityName = UIUtility.GetValidAccessibilityName(identifier);
			}
		}

        public static void SetPopUpAccessibilityName(string contextId, string popUpID, string identifier)
        {
			// The popup is looked up by id in the context's popup manager; if that gives null,
			// nothing is set.
			UIUtility.SetPopUpAccessibilityNameWithElement(CPPopupManager.Manager(contextId).GetPopupManagerById(popUpID), identifier);
        }
        public static void SetPopUpAccessibilityNameWithElement(CPPopupManagerBase element, string identifier)
        {
			if((element != null) && (identifier != null))
			{
				element.AccessibilityName = UIUtility.GetValidAccessibilityName(identifier);
			}
        }
		public static void ReleaseMouseCapture()
		{
			// Releases whichever WPF element currently holds mouse capture; with none captured it
			// does nothing.
			System.Windows.IInputElement captured = System.Windows.Input.Mouse.Captured;
            if (captured != null)
            {
                captured.ReleaseMouseCapture();
            }
        }
	}
}
