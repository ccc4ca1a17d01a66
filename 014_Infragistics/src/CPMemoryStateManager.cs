/*
 * Keeps two in-memory key-value stores for one context, each a CPJSONObject, resolved through
 * CPContextManager by context id. SetValue, SetDictionaryValue and SetJsonValue write to the main
 * state. SetValueNonSession writes to a second store. Every typed getter looks in the main state
 * first and falls back to the second, so a key in both returns the main-state value. Remove clears
 * the key from both.
 */
using System;

namespace Infragistics
{
	public class CPMemoryStateManager
	{
		#region ContextManager

		private CPJSONObject _inMemoryState;
		private CPJSONObject _inMemoryNonSessionState;

		public const string ContextManagerKey = "CPMemoryStateManager";

		public static CPMemoryStateManager Manager(string contextId)
		{
			return (CPMemoryStateManager)CPContextManager.ResolveManager(contextId, CPMemoryStateManager.ContextManagerKey);
		}

		public CPMemoryStateManager(string contextId)
		{
			_contextId = contextId;
			var _ = SessionKey;
			if (_inMemoryState == null) {
				_inMemoryState = new CPJSONObject();
			}
			_inMemoryNonSessionState = new CPJSONObject();

		}
		#endregion ContextManager

		#region ContextManager

		public void ContextReset()
		{
		}

		public void ContextRemoved()
		{
		}

		#endregion ContextManager

		#region Universal In Memory State

		private string _contextId;
		public string ContextId {
			get {
				return _contextId;
			}
		}

		CPJSONObject State {
			get {
				return _inMemoryState;
			}
		}

		CPJSONObject NonSessionState {
			get {
				return _inMemoryNonSessionState;
			}
		}

		#endregion Universal In Memory State

		public static void Clear()
		{
		}

		private static string SessionKey = "IG_MemoryManager";

		private void UpdateSessionStorage()
		{
		}

		public bool ContainsKey(string key)
		{
			// True when the key is in either store.
			return State.ContainsKey(key) || NonSessionState.ContainsKey(key);
		}

		public void SetValue(string key, object value)
		{
			State.SetValueForKey(key, value);
			UpdateSessionStorage();
		}

		/// <summary>
		/// Writes only to the secondary store, so a main-state value with the same key still wins
		/// on reads.
		/// </summary>
		public void SetValueNonSession(string key, object value)
		{
			NonSessionState.SetValueForKey(key, value);
		}

		public void SetDictionaryValue(string key, CPDictionary value)
		{
			State.SetDictionaryForKey(key, value);
			UpdateSessionStorage();
		}

		public void SetJsonValue(string key, CPJSONObject value)
		{
			State.SetJSONForKey(key, value);
			UpdateSessionStorage();
		}

		public object GetDictionaryValue(string key)
		{
			if (State.ContainsKey(key)) {
				return State.ResolveDictionaryForKey(key);
			}
			return NonSessionState.ResolveDictionaryForKey(key);
		}

		/// <summary>
		/// The fallback read uses the second store's Resolve call, even when that store lacks the
		/// key.
		/// </summary>
		public object GetValue(string key)
		{
			if (State.ContainsKey(key)) {
				return State.ResolveObjectForKey(key);
			}
			return NonSessionState.ResolveObjectForKey(key);
		}

		public string GetStringValue(string key)
		{
			if (State.ContainsKey(key)) {
				return State.ResolveStringForKey(key);
			}
			return NonSessionState.ResolveStringForKey(key);
		}

		public bool GetBoolValue(string key)
		{
			if (State.ContainsKey(key)) {
				return State.ResolveBoolForKey(key);
			}
			return NonSessionState.ResolveBoolForKey(key);
		}

		public double GetDoubleValue(string key)
		{
			if (State.ContainsKey(key)) {
				return State.ResolveDoubleForKey(key);
			}
			return NonSessionState.ResolveDoubleForKey(key);
		}

		public CPList GetListValue(string key)
		{
			if (State.ContainsKey(key)) {
				return State.ResolveListForKey(key);
			}
			return NonSessionState.ResolveListForKey(key);
		}

		public CPJSONObject GetJsonValue(string key)
		{
			if (State.ContainsKey(key)) {
				return State.ResolveJSONForKey(key);
			}
			return NonSessionState.ResolveJSONForKey(key);
		}

		public void Remove(string key)
		{
			if (State.ContainsKey(key)) {
				State.RemoveForKey(key);
			}
			if (NonSessionState.ContainsKey(key)) {
				NonSessionState.RemoveForKey(key);

			}
			UpdateSessionStorage();
		}
	}
}
