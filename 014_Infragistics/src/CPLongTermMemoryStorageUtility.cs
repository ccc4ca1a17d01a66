/*
 * Stores each user's long-term values as one JSON document in native storage. The document is
 * shared by every instance through a static cache, keyed by user id, with a key for the universal
 * context. Each instance is bound to a context id and works on that user's sub-object. Reads for a
 * key missing from it migrate any legacy value stored directly under that key in native storage,
 * deleting the legacy entry. Every write rewrites the whole document.
 */
using System.Collections.Generic;

namespace Infragistics
{
	public class CPLongTermMemoryStorageUtility : IContextualUserManager
	{
		/// <summary>
		/// These statics are shared by all instances. _globalCache is loaded lazily by
		/// EnsureGlobal; _universalInMemoryCache is used only when no user key can be resolved.
		/// </summary>
		private static CPJSONObject _globalCache;
		private static CPJSONObject _universalInMemoryCache;
		private CPJSONObject _userCache;
		private string _contextId;

		#region Context Manager

		public static string ContextManagerKey = "CPLongTermMemoryStorageUtility";

		public static CPLongTermMemoryStorageUtility Utility(string contextId)
		{
			return (CPLongTermMemoryStorageUtility)CPContextManager.ResolveManager(contextId, ContextManagerKey);
		}

		/// <summary>
		/// Deletes the stored document and drops the static cache so the next access reloads it.
		/// </summary>
		public static void ClearAllCache()
		{
			NativeLongTermStorageUtility.DeleteItemForKey(GlobalJSonKey);
			_globalCache = null;
		}

		static string GlobalJSonKey = "appLongTermData";

		private static void EnsureGlobal()
		{
			if (_globalCache == null) {
				string json = NativeLongTermStorageUtility.LoadItemForKey("appLongTermData");
				if (json != null) {
					_globalCache = CPJSONObject.CreateFromString(json);
				}

				if (_globalCache == null)
					_globalCache = new CPJSONObject();
			}
		}

		/// <summary>
		/// Copies the keys so that removing the universal context does not change the cached
		/// document.
		/// </summary>
		public static CPList GetUsersList()
		{
			EnsureGlobal();
			var list = ArrayUtility.CopyCPList(_globalCache.GetKeys());
			list.Remove(CPContextManager.UniversalContext);
			return list;
		}

		#endregion Public

		#region internal

		public CPLongTermMemoryStorageUtility(string contextId)
		{
			_contextId = contextId;
		}

		/// <summary>
		/// Resolves the user's sub-object once and adds it to the global document if absent. With
		/// no user key, it falls back to a shared in-memory object; Save never persists that
		/// object, because _userCache stays null.
		/// </summary>
		public CPJSONObject UserCache {
			get {
				if (_userCache == null) {
					var userKey = UserKey;
					if (userKey != null && userKey.Length > 0) {
						EnsureGlobal();
						if (_globalCache.ContainsKey(userKey)) {
							_userCache = _globalCache.ResolveJSONForKey(userKey);
						} else {
							_userCache = new CPJSONObject();
							_globalCache.SetJSONForKey(userKey, _userCache);
						}
					}
				}
				if (_userCache == null) {
					if (_universalInMemoryCache == null) {
						_universalInMemoryCache = new CPJSONObject();
					}
					return _universalInMemoryCache;
				}
				return _userCache;
			}
		}
		public string ContextId {
			get {
				return _contextId;
			}
		}

		/// <summary>
		/// A null context or the universal context maps to the universal key; any other context
		/// maps to its resolved user id.
		/// </summary>
		string UserKey {
			get {
				if (ContextId == null || CPStringUtility.AreStringsEqual(ContextId, CPContextManager.UniversalContext)) {
					return CPContextManager.UniversalContext;
				} else {
					return CPContextManager.ResolveUserId(ContextId);
				}
			}
		}

		/// <summary>
		/// Writes back the cached user object and then serializes the entire global document under
		/// one storage key.
		/// </summary>
		void Save()
		{
			if (UserKey != null && _userCache != null) {
				EnsureGlobal();
				_globalCache.SetJSONForKey(UserKey, _userCache);
				var json = _globalCache.ConvertToString();
				NativeLongTermStorageUtility.SaveItemForKey(GlobalJSonKey, json);
			}
		}

		string LoadOldValueForKey(string key)
		{
			return NativeLongTermStorageUtility.LoadItemForKey(key);
		}

		void RemoveOldValueForKey(string key)
		{
			NativeLongTermStorageUtility.DeleteItemForKey(key);
		}

		public void SaveString(string key, string value)
		{
			SaveObject(key, value);
		}

		/// <summary>
		/// A cached key returns directly. Otherwise the legacy value is moved into the cache, and
		/// the document is saved only when a legacy value existed.
		/// </summary>
		public string GetString(string key)
		{
			var user = UserCache;
			if (user.ContainsKey(key)) {
				return user.ResolveStringForKey(key);
			}

			var stringValue = FixOldValue(key);

			user.SetValueForKey(key, stringValue);
			if (stringValue != null) {
				Save();
			}

			return stringValue;
		}

		/// <summary>
		/// Reads a legacy per-key entry and deletes it, so each legacy value is migrated at most
		/// once.
		/// </summary>
		private string FixOldValue(string key)
		{
			var stringValue = LoadOldValueForKey(key);
			if (stringValue != null) {
				RemoveOldValueForKey(key);
			}

			return stringValue;
		}

		public void SaveJson(string key, CPJSONObject value)
		{
			var user = UserCache;
			if (!user.ContainsKey(key)) {
				FixOldValue(key);
			}
			user.SetJSONForKey(key, value);
			Save();
		}

		/// <summary>
		/// A missing key without legacy data gets a new empty object placed in the cache but not
		/// saved. Changes to it persist only at a later Save.
		/// </summary>
		public CPJSONObject GetJson(string key)
		{
			var user = UserCache;
			if (user.ContainsKey(key)) {
				return user.ResolveJSONForKey(key);
			}

			var json = FixOldValue(key);

			CPJSONObject value = null;
			if (!CPStringUtility.IsNullOrEmpty(json)) {
				value = CPJSONObject.CreateFromString(json);
				user.SetJSONForKey(key, value);
				Save();
			} else {
				value = new CPJSONObject();
				user.SetJSONForKey(key, value);
			}

			return value;
		}

		/// <summary>
		/// A key not in the cache is removed from legacy storage instead.
		/// </summary>
		public void RemoveItem(string key)
		{
			var user = UserCache;
			if (user.ContainsKey(key)) {
				user.RemoveForKey(key);
				Save();
			} else {
				RemoveOldValueForKey(key);
			}
		}

		public void SaveBool(string key, bool value)
		{
			SaveObject(key, value);
		}

		void SaveObject(string key, object value)
		{
			var user = UserCache;
			// fix for regression in 17.2, where the mirgration pulled in outdated data and overwrote new stuff
			// by pulling out the old value and setting it in the new context, we will always set it, and later gets become correct
			if (!user.ContainsKey(key))
			{
				FixOldValue(key);
			}
			user.SetValueForKey(key, value);
			Save();
		}

		public bool GetBool(string key)
		{
			var user = UserCache;
			if (user.ContainsKey(key)) {
				return user.ResolveBoolForKey(key);
			}

			var string_value = FixOldValue(key);

			// A legacy string counts as true only when it is exactly "true".
			bool value = (string_value != null && string_value == "true");

			user.SetValueForKey(key, value);
			if (string_value != null) {
				Save();
			}
			return value;
		}

		public void SaveDouble(string key, double value)
		{
			SaveObject(key, value);
		}

		public double GetDouble(string key)
		{
			var user = UserCache;
			if (user.ContainsKey(key)) {
				return user.ResolveDoubleForKey(key);
			}

			var string_value = FixOldValue(key);

			// An empty or missing legacy string becomes 0.
			double value = CPStringUtility.IsNullOrEmpty(string_value) ? (0) : NativeStringUtility.ParseNumber(string_value);

			user.SetValueForKey(key, value);
			if (string_value != null) {
				Save();
			}
			return value;
		}

		public string SecureLoadItemForKey(string key)
		{
			return NativeLongTermStorageUtility.SecureLoadItemForKey(key);
		}

		public void SecureSaveItemForKey(string key, string item)
		{
			NativeLongTermStorageUtility.SecureSaveItemForKey(key, item);
		}

		public void Clear()
		{
			var key = UserKey;
			ClearUser(key);
		}

		/// <summary>
		/// Acts only when the user exists in the document. It then resets this instance's cache
		/// object and persists the document without that user.
		/// </summary>
		private void ClearUser(string userKey)
		{
			EnsureGlobal();
			if (_globalCache.ContainsKey(userKey)) {
				_userCache = new CPJSONObject();
				_globalCache.RemoveForKey(userKey);
				var json = _globalCache.ConvertToString();
				NativeLongTermStorageUtility.SaveItemForKey(GlobalJSonKey, json);
			}
		}

		public void UserRemoved(string userId)
		{
			ClearUser(userId);
		}

		#endregion internal
	}
}
