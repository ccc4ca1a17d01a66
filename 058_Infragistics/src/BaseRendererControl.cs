/*
 * Keeps a WPF Grid in step with a shared ComponentRenderer by serializing its description to JSON
 * and reloading it whenever a property, reference or child changes. Changes set dirty flags, and
 * the first change since the last update schedules one Update on the current synchronization
 * context, so a burst of changes is sent as a single LoadJson call. Flush runs any pending update
 * at once. Other members read and write renderer-side values by type and property name, turn items
 * into renderer references and back, build typed method calls, and wrap event handlers so that
 * each event's arguments are copied in and back out around the user callback.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
namespace Infragistics {
  public class BaseRendererControl : Grid, JsonSerializable {

	/// <summary>
	/// One renderer is shared by every instance in the process; it is created by the first
	/// constructor that finds it missing.
	/// </summary>
	private static Infragistics.Reveal.Controls.Description.ComponentRenderer _componentRenderer;
	private bool _isHidden;
	private bool _hasDirty;
	/// <summary>
	/// Set while an Update is scheduled and not yet run, so later changes don't schedule a second
	/// one.
	/// </summary>
	private bool _updateQueued;
	/// <summary>
	/// Set from the first change until Update starts; MarkContentDirty does nothing more while it
	/// is set.
	/// </summary>
	private bool _isContentDirty;
	/// <summary>
	/// Until this is set, MarkContentDirty and QueueUpdate do nothing, so no update is queued.
	/// </summary>
	private bool _ready;
	protected internal static Infragistics.Reveal.Controls.Description.ComponentRenderer ComponentRenderer { get { return _componentRenderer; } }
	protected internal Infragistics.RVLoadContext LoadContext { get { return Infragistics.RVLoadContext.Instance; } }

	public bool IsHidden {
	    get { return _isHidden; }
	    // Collapsed rather than Hidden, so a hidden control also gives up its layout space.
	    set {
		_isHidden = value;
		Visibility = _isHidden? System.Windows.Visibility.Collapsed : System.Windows.Visibility.Visible;
	    }
	}

	internal void SetInner(String propertyName, Object target, Object value) {
	    SetInnerCore(this.Type, propertyName, target, value);
	}
	internal void SetInnerCore(String type, String propertyName, Object target, Object value) {
	    // The current value is read first so the renderer receives both the old and the new value.
	    var old = ComponentRenderer.GetTargetValue(type, propertyName, target);
	    ComponentRenderer.SetTargetValue(type, propertyName, target, value, old);
	}

	internal Object GetInner(string propertyName, Object target) {
	    return GetInnerCore(this.Type, propertyName, target);
	}
	internal Object GetInnerCore(String type, string propertyName, Object target) {
	    return ComponentRenderer.GetTargetValue(type, propertyName, target);
	}

	protected virtual void EnsureModulesLoaded() {

	}

	/// <summary>
	/// Appends to the given collection without clearing it. internalRef must be an IList, or the
	/// cast throws; each item goes through FromInternalReference and is then cast to T.
	/// </summary>
	protected internal virtual Infragistics.BaseCollection<T> FromInternalCollection<T>(Infragistics.BaseCollection<T> collection, Infragistics.BaseRendererControl control, Object internalRef, Func<BaseRendererElement> createEle) {
	    var refList = (System.Collections.IList)internalRef;
	    for (int i = 0, n = refList.Count; i < n; i++) {
		Object refItem = refList[i];
		Object o = FromInternalReference(control, refItem, createEle);
		collection.Add((T)o);
	    }
	    return collection;
	}

	/// <summary>
	/// Returns an array the same length as externalRef. Each slot gets a fresh object from
	/// createInternal. An element fills it through ToInner, and a control item is passed to its
	/// ToInternalReference. Any other item leaves the fresh object as created.
	/// </summary>
	protected internal virtual Object ToInternalCollection<T>(BaseRendererControl control, System.Collections.IList externalRef, Func<T> createInternal)
	{
	    var arr = new T[externalRef.Count];
	    int i = 0;
	    foreach (Object item in externalRef) {
		var itemInternal = createInternal.Invoke();	
		    if (item is BaseRendererElement) {
			((BaseRendererElement)item).ToInner(control, itemInternal);
		    }
		    if (item is BaseRendererControl) {
			((BaseRendererControl)item).ToInternalReference(control, itemInternal);
		    }
		arr[i] = itemInternal;
		i++;   
	    }
	    return arr;
	}

	/// <summary>
	/// Update returns early unless an update is queued, so this only sends JSON when a change is
	/// pending.
	/// </summary>
	public void EnsureReady() {
	    Update();
	}   

	/// <summary>
	/// The resolved name is read right after ResolveRefName returns, so a callback that runs later
	/// leaves it null. Then a new element is built from the inner object.
	/// </summary>
	protected internal virtual Object FromInternalReference(BaseRendererControl control, Object internalRef, Func<BaseRendererElement> createEle) {
	    String resolvedName = null;

	    ComponentRenderer.ResolveRefName(control, internalRef, delegate (String name) {
		resolvedName = name;
	    });
	    if (resolvedName == null) {
		var ele = createEle.Invoke();
		// TempParent is set only while FromInner runs, so the element can reach this control
		// during the copy.
		ele.TempParent = this;
		ele.FromInner(this, internalRef);
		ele.TempParent = null;
		return ele;
	    } else {
		// In this class FindByName knows only "mainControl", so any other resolved name gives
		// null.
		return FindByName(resolvedName);
	    }

	}

	/// <summary>
	/// A control is looked up by its own Name. An element name gets the owning control's container
	/// id as a prefix, so id "c1" and element "series1" give "c1/series1". Any other value gives
	/// null.
	/// </summary>
	protected internal virtual Object ToInternalReference(BaseRendererControl control, Object externalRef) {
	    if (externalRef is BaseRendererControl) {
		var refName = ((BaseRendererControl)externalRef).Name;
		Object internalRef = null;
		ComponentRenderer.ResolveRefValue(this, refName, delegate (Object v) { internalRef = v; });
		return internalRef;
	    }
	    if (externalRef is BaseRendererElement) {
		var refName = ((BaseRendererElement)externalRef).Name;
		refName = control._containerId + "/" + refName;
		Object internalRef = null;
		ComponentRenderer.ResolveRefValue(this, refName, delegate (Object v) { internalRef = v; });
		return internalRef;
	    }
	    return null;
	}

	/// <summary>
	/// Writes one bare JSON value and returns the text; enum types are written as their member
	/// name.
	/// </summary>
	internal String ObjectToParam(object val, Type type) {
	    var w = new SimpleJsonWriter();
	    var c = new SerializationContext(w, null);
	    ObjectToParam(c, type, val);
	    return w.ToString();
	}

	internal String ObjectToParam(object val) {
	    var w = new SimpleJsonWriter();
	    var c = new SerializationContext(w, null);
	    ObjectToParam(c, val);
	    return w.ToString();
	}

	/// <summary>
	/// Components are written as {"refType":"name","id":Name}. Double, Int32 and Int64 are written
	/// as numbers, and Int16 is widened to Int64. DateTime uses the round-trip "o" format. Any
	/// other type, such as float or decimal, falls to the last branch and becomes a JSON string
	/// from ToString.
	/// </summary>
	internal void ObjectToParam(SerializationContext context, Object val) {
	    if (val == null) {
		context.Writer.WriteNullValue();
		return;
	    }
	    var writer = context.Writer;
	    var guid = Guid.Empty;
	    if (val is Infragistics.BaseRendererControl || val is Infragistics.BaseRendererElement) {
		var coll = val is Infragistics.BaseRendererControl? ((Infragistics.BaseRendererControl)val).Type : val is Infragistics.BaseRendererElement? ((Infragistics.BaseRendererElement)val).Type : val.GetType().Name;
	    }
	    if (guid != Guid.Empty) {
		writer.WriteStartObject();
		writer.WriteString("refType", "uuid");
		writer.WriteString("id", guid.ToString());
		writer.WriteEndObject();
	    } else if (val is Infragistics.BaseRendererElement) {
		writer.WriteStartObject();
		writer.WriteString("refType", "name");
		writer.WriteString("id", ((Infragistics.BaseRendererElement)val).Name);
		writer.WriteEndObject();
	    } else if (val is Infragistics.BaseRendererControl) {
		writer.WriteStartObject();
		writer.WriteString("refType", "name");
		writer.WriteString("id", ((Infragistics.BaseRendererControl)val).Name);
		writer.WriteEndObject();
	    } else if (val is Double) {
		writer.WriteNumberValue((Double)val);
	    } else if (val is Int32) {
		writer.WriteNumberValue((Int32)val);
	    } else if (val is Int64) {
		writer.WriteNumberValue((Int64)val);
	    } else if (val is Int16) {
		writer.WriteNumberValue((Int64)(Int16)val);
	    } else if (val is Boolean) {
		writer.WriteBooleanValue((Boolean)val);
	    } else if (val is DateTime) {
		writer.WriteStringValue(((DateTime)val).ToString("o"));
	    } else {
		writer.WriteStringValue(val.ToString());
	    }
	}

	/// <summary>
	/// Same mapping as the bare-value overload, but each value is written as a named property; a
	/// null value writes a named null.
	/// </summary>
	internal void ObjectToParam(SerializationContext c, String propertyName, Object val) {
	    var writer = c.Writer;
	    if (val == null) {
		writer.WriteNull(propertyName);
		return;
	    }
	    var isRef = val is Infragistics.JsonSerializable;
	    var guid = Guid.Empty;
	    if (val is Infragistics.JsonSerializable) {
		var coll = val is Infragistics.BaseRendererControl? ((Infragistics.BaseRendererControl)val).Type : val is Infragistics.BaseRendererElement? ((Infragistics.BaseRendererElement)val).Type : val.GetType().Name;
	    }
	    if (guid != Guid.Empty) {
		writer.WriteStartObject(propertyName);
		writer.WriteString("refType", "uuid");
		writer.WriteString("id", guid.ToString());
		writer.WriteEndObject();
	    } else if (val is Infragistics.BaseRendererElement) {
		writer.WriteStartObject(propertyName);
		writer.WriteString("refType", "name");
		writer.WriteString("id", ((Infragistics.BaseRendererElement)val).Name);
		writer.WriteEndObject();
	    } else if (val is Infragistics.BaseRendererControl) {
		writer.WriteStartObject(propertyName);
		writer.WriteString("refType", "name");
		writer.WriteString("id", ((Infragistics.BaseRendererControl)val).Name);
		writer.WriteEndObject();
	    } else if (val is Double) {
		writer.WriteNumber(propertyName, (Double)val);
	    } else if (val is Int32) {
		writer.WriteNumber(propertyName, (Int32)val);
	    } else if (val is Int64) {
		writer.WriteNumber(propertyName, (Int64)val);
	    } else if (val is Int16) {
		writer.WriteNumber(propertyName, (Int64)(Int16)val);
	    } else if (val is Boolean) {
		writer.WriteBoolean(propertyName, (Boolean)val);
	    } else if (val is DateTime) {
		writer.WriteString(propertyName, ((DateTime)val).ToString("o"));
	    } else {
		writer.WriteString(propertyName, val.ToString());
	    }
	}

	internal void ObjectToParam(SerializationContext c, Type type, Object val) {
	    if (type.IsEnum) {
		c.Writer.WriteStringValue(val.ToString());
		return;
	    }
	    ObjectToParam(c, val);
	}

	/// <summary>
	/// Per-property flags, stored as boxed true; IsPropDirty reads an absent key as not dirty.
	/// </summary>
	private Dictionary<string, object> _isDirty = new Dictionary<string, object>();
	private Dictionary<string, object> _isDirtyRef = new Dictionary<string, object>();
	private bool _serializeDirty = true;
	/// <summary>
	/// A new GUID per instance, used as the path prefix for this control's elements and as its id
	/// when another control refers to it.
	/// </summary>
	private string _containerId = Guid.NewGuid().ToString();
	private Dictionary<String, Object> _handlers = new Dictionary<String, Object>();
	protected string _cachedSerializedContent = "";

	#region Constructors and Initialization
	/// <summary>
	/// Initialize is virtual and runs inside this constructor, so a subclass override runs before
	/// the subclass constructor body. _ready is set first so that the final MarkContentDirty queues
	/// the first update.
	/// </summary>
	public BaseRendererControl(string contextId) : base() {

	    if (ComponentRenderer == null) {
		_componentRenderer = new Infragistics.Reveal.Controls.Description.ComponentRenderer();
	    }

	    _ready = true;

	    Initialize();
	    this.MarkContentDirty();
	}

	protected virtual void Register() {

	}

	protected virtual void Initialize() {
	    EnsureModulesLoaded();
	}


	#endregion
	#region Elements 

	public string Height { get; set; }
	public string Width { get; set; }



	//getter
	internal string ContainerId { get { return _containerId; } }

	#endregion
	#region Dirty logic
	protected virtual bool SupportsVisualChildren { get { return false; } }
	/// <summary>
	/// Marks the property for serialization and starts an update if none is pending.
	/// </summary>
	protected internal void MarkPropDirty(string propertyName) {
	    _isDirty[propertyName] = true;
	    _hasDirty = true;
	    _serializeDirty = true;
	    MarkContentDirty();
	}
	private void MarkContentDirty() {
	    if (!_isContentDirty) {
		if (_ready) {
		    _isContentDirty = true;
		    this.QueueDescription();
		}
	    }
	}

	private void QueueDescription() {

	    QueueUpdate();
	}
	/// <summary>
	/// Also tracks reference properties, since OnRefChanged sets both dictionaries.
	/// </summary>
	protected bool IsPropDirty(string propertyName) {
	    return (_isDirty.ContainsKey(propertyName) && ((bool)_isDirty[propertyName]));
	}

	/// <summary>
	/// Does not touch the per-property flags; only whole-content serialization and an update are
	/// triggered.
	/// </summary>
	internal void ChildDirty(Object child) {
	    _serializeDirty = true;
	    MarkContentDirty();
	}
	#endregion
	#region JSON Serialization
	/// <summary>
	/// Subclasses add their own properties; the name written here matches Name and FindByName.
	/// </summary>
	internal virtual void SerializeCore(RendererSerializer ser) {

	    ser.AddStringProp("name", "mainControl");
	}

	/// <summary>
	/// The class name with any leading "RV" removed, so a class named RVChart reports "Chart".
	/// </summary>
	public virtual string Type {
	    get {
		var type = this.GetType().Name.Replace("View", "View");
		if (type.StartsWith("RV")) {
		    return type.Substring(2);
		}
		return type;
	    }
	}

	public void Serialize(SerializationContext context, string propertyName = null) {
	    var ser = new RendererSerializer(context, this, Name);
	    ser.Type = Type;
	    ser.Start(propertyName);



	    SerializeCore(ser);
	    ser.End();
	}

	/// <summary>
	/// When dirty, wraps the description as {"descriptions":{"content":{...}}}; otherwise it
	/// returns the cached string field.
	/// </summary>
	public String Serialize() {
	    if (_serializeDirty) {
		var w = new SimpleJsonWriter();
		var c = new SerializationContext(w, null);
		c.Writer.WriteStartObject();
		c.Writer.WriteStartObject("descriptions");
		this.Serialize(c, "content");
		c.Writer.WriteEndObject();
		c.Writer.WriteEndObject();
		return w.ToString();

	    } else {
		return  _cachedSerializedContent;
	    }
	}

	#endregion
	#region Method Invoke

	/// <summary>
	/// types and arguments are parallel arrays, read up to types.Length, and type names match
	/// without regard to case. A name outside the four listed adds no argument for that slot. The
	/// cast for a listed name must match the argument, so "number" needs a boxed double.
	/// </summary>
	protected internal Object InvokeMethod(String methodName, String targetRef, Object[] arguments, String[] types, String returnType = "Void") {
	    var method = Infragistics.Reveal.Controls.Description.ComponentRendererMethodHelper.Call(methodName, targetRef);

	    for (int i = 0; i < types.Length; i++) {
		switch (types[i].ToLower()) {
		    case "number":
			method.Argument().AsDouble((double)arguments[i]);
			break;
		    case "string":
			method.Argument().AsString((string)arguments[i]);
			break;
		    case "boolean":
			method.Argument().AsBool((bool)arguments[i]);
			break;
		    case "stringarray":
			method.Argument().AsStringArray((string[])arguments[i]);
			break;
		}
	    }
	    // Declares the expected return kind in the call description; other names add no return
	    // declaration.
	    switch (returnType.ToLower()) {
		case "number":
		    method.Return().AsDouble();
		    break;
		case "string":
		    method.Return().AsString();
		    break;
		case "boolean":
		    method.Return().AsBool();
		    break;
		case "void":
		    method.Return().AsVoid();
		    break;
		case "size":
		    method.Return().AsSize();
		    break;
	    }
	    var json = method.Build();
	    Object retValue = null;
	    // retValue is returned as soon as ExecuteMethod returns, so it holds the parsed result
	    // only if the callback has run by then; otherwise, and for void or unlisted kinds, the
	    // method returns null.
	    ComponentRenderer.ExecuteMethod(this, json, delegate (String res) {
		switch (returnType.ToLower()) {
		    case "number":
			retValue = Infragistics.Reveal.Controls.Description.ComponentRendererMethodHelper.ReturnAsDouble(res);
			break;
		    case "string":
			retValue = Infragistics.Reveal.Controls.Description.ComponentRendererMethodHelper.ReturnAsString(res);
			break;
		    case "boolean":
			retValue = Infragistics.Reveal.Controls.Description.ComponentRendererMethodHelper.ReturnAsBool(res);
			break;
		    case "size":
			retValue = Infragistics.Reveal.Controls.Description.ComponentRendererMethodHelper.ReturnAsSize(res);
			break;
		    case "void":
			//nothing to do;			
			break;
		}
	    });
	    return retValue;
	}
	#endregion
	#region Refs

	/// <summary>
	/// Marks the property dirty as a reference and as a value. The path starts as
	/// containerId/propertyName. A null component clears the path. A new element moves under this
	/// control and gets the path containerId/elementName. A control is sent as the string
	/// "containerId:::" plus its id, and that quoted string is also given to the renderer under the
	/// control's id. refChanged then gets the final path and values.
	/// </summary>
	internal void OnRefChanged(string propertyName, Object oldValue, Object newValue, bool isElement, Action<string, Object, Object> refChanged) {
	    _isDirtyRef[propertyName] = true;
	    _isDirty[propertyName] = true;
	    _hasDirty = true;
	    _serializeDirty = true;
	    String containerPath = this._containerId + "/" + propertyName;

	    if (!isElement) {
		if (newValue is Infragistics.BaseRendererControl || newValue is Infragistics.BaseRendererElement)
		    isElement = true;
	    }
	    if (isElement) {
		if (newValue == null) {
		    containerPath = null;
		} else {
		    // The old element is detached before the new one is attached, so it no longer points
		    // to this control.
		    if (oldValue is Infragistics.BaseRendererElement) {
			((Infragistics.BaseRendererElement)oldValue).Parent = null;
		    }

		    if (newValue is Infragistics.BaseRendererElement) {
			containerPath = this._containerId + "/" + ((Infragistics.BaseRendererElement)newValue).Name;
			((Infragistics.BaseRendererElement)newValue).Parent = this;
		    } else if (newValue is Infragistics.BaseRendererControl) {
			containerPath = ((Infragistics.BaseRendererControl)newValue)._containerId;
			newValue = "containerId:::" + containerPath;

			OnRefChanged(containerPath, "\"" + newValue + "\"");
		    }
		}
	    }
	    refChanged(containerPath, oldValue, newValue);
	}

	internal string DateToString(DateTime val) {
	    return val.ToString("o");
	}

	public void OnRefChanged(string refName, Object refValue) {
	    ComponentRenderer.ProvideRefValue(this, refName, refValue);
	}
	#endregion
	#region Update

	/// <summary>
	/// Task.Delay(0) with a continuation on the current synchronization context defers Update until
	/// the current UI work finishes. FromCurrentSynchronizationContext throws if the caller's
	/// thread has no synchronization context, so this must run on a thread like the WPF UI thread.
	/// </summary>
	private void QueueUpdate() {
	    if (!_updateQueued) {
		if (_ready) {
		    _updateQueued = true;
		    Task.Delay(0)
		    .ContinueWith(delegate (Task t) {
			this.Update();
		    }, TaskScheduler.FromCurrentSynchronizationContext());
		}
	    }
	}

	/// <summary>
	/// Entered either from the scheduled continuation or from Flush; clearing _updateQueued first
	/// lets a later change schedule a fresh update.
	/// </summary>
	private void Update() {

	    if (!_updateQueued) {
		return;
	    }
	    _updateQueued = false;
	    if (!_ready) {
		return;
	    }

	    _isContentDirty = false;
	    var json = Serialize();
	    // The resolver returns this control for any name the renderer asks about.
	    ComponentRenderer.LoadJson(json, delegate (String name) { return this; });
	}

	/// <summary>
	/// Forces _updateQueued so Update runs now; a continuation already scheduled then finds the
	/// flag cleared and returns early.
	/// </summary>
	public void Flush() {
	    if (this._isContentDirty) {
		this._updateQueued = true;
		Update();
	    }
	}

	#endregion
	internal bool CanRecord { get; set; }
	private List<Object> _snapshots = new List<Object>();

	/// <summary>
	/// Joins each snapshot's JSON with ", "; an empty list gives { "snapshots": []}. Every entry
	/// must be a Snapshot or the cast throws.
	/// </summary>
	internal string ExportSnapshots() {
	    var sb = new StringBuilder();
	    sb.Append("{ \"snapshots\": [");
	    for (int i = 0; i < _snapshots.Count; i++) {
		Snapshot s = (Snapshot)_snapshots[i];
		if (i > 0) {
		    sb.Append(", ");
		}
		sb.Append(s.Serialize());
	    }
	    sb.Append("]}");
	    return sb.ToString();
	}

	/// <summary>
	/// Skips loading when no renderer exists yet.
	/// </summary>
	internal void ManualLoadJson(string json) {
	    if (ComponentRenderer != null) {
		ComponentRenderer.LoadJson(json, delegate (String name) { return this; });
	    }
	}
	public virtual Object FindByName(String name) {
	    if ("mainControl".Equals(name)) {
		return this;
	    }
	    return null;
	}
	/// <summary>
	/// A control becomes the quoted string "containerId:::" plus its container id; a value that is
	/// neither a control nor an element gives null.
	/// </summary>
	internal string ComponentToJson(Object val, int index) {
	    if (val is Infragistics.BaseRendererControl || val is Infragistics.BaseRendererElement) {
		String containerPath;
		if (val is Infragistics.BaseRendererElement) {
		    containerPath = this._containerId + "/" + ((Infragistics.BaseRendererElement)val).Name;
		} else {
		    containerPath = ((Infragistics.BaseRendererControl)val)._containerId;
		    val = "containerId:::" + containerPath;
		}
		return "\"" + val + "\"";
	    }
	    return null;
	}
	/// <summary>
	/// Lowercases only the first character, so "FontSize" becomes "fontSize"; null and empty
	/// strings are returned unchanged.
	/// </summary>
	protected string Camelize(string value) {
	    if (value == null || value.Length == 0) {
		return value;
	    }
	    return ("" + value.Substring(0, 1).ToLower()) + value.Substring(1);
	}

	protected string ToPascal(string value) {
	    if (value == null || value.Length == 0) {
		return value;
	    }
	    return ("" + value.Substring(0, 1).ToUpper()) + value.Substring(1);
	}


	/// <summary>
	/// Always "mainControl", the same name SerializeCore writes and FindByName answers to.
	/// </summary>
	internal string Name {
	    get { return "mainControl"; }
	}

	/// <summary>
	/// Handler keys take the form name/event, so renaming "series1" to "series2" moves
	/// "series1/click" to "series2/click". Matching keys are gathered first because a Dictionary
	/// can't be changed while it is being enumerated. Only the first two segments are kept in the
	/// new key.
	/// </summary>
	protected internal void OnElementNameChanged(BaseRendererElement element, String oldName, String newName) {
	    var oldKeys = new List<object>();
	    foreach (String key in _handlers.Keys) {
		if (key.Contains("/")) {
		    var parts = key.Split("/");
		    if (parts[0] == oldName) {
			oldKeys.Add(key);
		    }
		}
	    }
	    foreach (String key in oldKeys) {
		var h = _handlers[key];
		_handlers.Remove(key);
		var parts = key.Split("/");
		var newKey = newName + "/" + parts[1];
		_handlers[newKey] = h;
	    }
	}

	/// <summary>
	/// Asks the load context for an event creator matching the type and event, and gives it a
	/// wrapper around the user handler. The wrapper is registered with the renderer under refName.
	/// A null handler registers null instead.
	/// </summary>
	internal void SetHandler(String refName, String typeName, String eventName, Action<Object> handler, Func<Infragistics.BaseRendererElement> createArgs) {
	    var eventCreator = LoadContext.GetEventCreator(typeName, eventName);

	    if (handler != null) {
		// Each event builds a new args element and copies the inner event data into it. The user
		// handler runs, then ToInner writes its changes back to the inner object before TempParent
		// is cleared.
		var parentHandler = new Action<Object>(delegate (Object arg) {
		    var args = createArgs.Invoke();

		    args.TempParent = this;
		    args.FromInner(this, arg);
		    handler.Invoke(args);
		    args.ToInner(this, arg);
		    args.TempParent = null;
		});
		var handlerObj = eventCreator.Invoke(parentHandler);
		ComponentRenderer.ProvideRefValue(this, refName, handlerObj);
	    } else {
		ComponentRenderer.ProvideRefValue(this, refName, null);
	    }
	}

	internal void SetHandlerSimple(String name, Object handler) {
	    ComponentRenderer.ProvideRefValue(this, name, handler);
	}

	protected virtual void Cleanup() {
	    ComponentRenderer.Cleanup(this, true);
	}

	/// <summary>
	/// Converts a renderer SizeDescription to an RVSize; any other value gives null.
	/// </summary>
	protected Infragistics.RVSize ReturnAsSize(object val) {
	    if (val is Infragistics.Reveal.Controls.Description.SizeDescription) {
		var sz = (Infragistics.Reveal.Controls.Description.SizeDescription)val;
		return new Infragistics.RVSize (sz.Width, sz.Height);
	    }
	    return null;
        }
    }
}
