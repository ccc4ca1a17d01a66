/*
 * Maps a description model onto live WinForms objects, working entirely through reflection. Type
 * names are turned into Types by GetTypeFromName, with found Types cached in _qualifiedNames.
 * CreateObject and CoerceToEnum build on that lookup. Property, event and collection edits go
 * through GetPropertyValue and SetPropertyValue, which walk dotted paths. Arrays are rebuilt and
 * reassigned, while other lists are edited in place. The root item is always the first child of a
 * container that must be a Control, and colors, brushes, points, sizes, rectangles, time spans and
 * double lists are turned into strings, numbers or JSON dictionaries.
 */
using System;
using System.Collections.Generic;
using System.Reflection;
using System.Collections;
using System.Linq;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows.Forms;

namespace Infragistics.Win.Description
{
    internal class WinFormsComponentRendererAdapter : IComponentRendererAdapter
    {
        /// <summary>
        /// Maps each requested name, including names with the "Description" suffix added by
        /// GetDescriptionObjectType, to the Type found for it. Entries are added only by the
        /// assembly scans: a Type found by Type.GetType is not stored, and failed lookups are not
        /// stored, so an unresolved name repeats the full scan on every call.
        /// </summary>
        Dictionary<string, Type> _qualifiedNames = new Dictionary<string, Type>();

        public void ExecuteMethod(object target, string methodName, object[] argumentValues, TypeDescriptionMetadata[] argumentMetadata, Action<object> onFinished)
        {
            string prop = TypeDescriptionMetadata.ToPascal(methodName);
            // The lookup uses the Pascal-cased form of methodName. A missing method
            // throws a NullReferenceException here, and onFinished receives null for void methods.
            object result = target.GetType().GetMethod(prop).Invoke(target, argumentValues);
            // Runs synchronously on the caller's thread. If the invoked method throws, Invoke
            // wraps the error in a TargetInvocationException and onFinished is not called.
            onFinished(result);
        }

        public object SerializeBrush(object value)
        {
            if (value == null)
                return null;

            // The value must be an Infragistics.Win.DataVisualization.Brush, which is then
            // converted to the portable brush type that CSSColorUtil accepts; any other type
            // throws InvalidCastException.
            return CSSColorUtil.BrushToString((Portable.Graphics.Media.Brush)(Infragistics.Win.DataVisualization.Brush)value);
        }

        public object SerializeColor(object value)
        {
            if (value == null)
                return null;

            // Unboxing requires a boxed System.Drawing.Color exactly. It is converted to the
            // portable color before being formatted as a CSS string.
            return CSSColorUtil.ColorToString((Portable.Graphics.Media.Color)(System.Drawing.Color)value);

        }

        public object SerializeBrushCollection(object value)
        {
            if (value == null)
                return null;

            // Builds a comma-separated string, for example "A, B" for two brushes. An empty
            // collection yields "" rather than null.
            string coll = "";
            BrushCollection colors = (BrushCollection)value;
            bool first = true;
            foreach (Portable.Graphics.Media.Brush color in colors)
            {
                if (first)
                {
                    first = false;
                }
                else
                {
                    coll += ", ";
                }
                // Each item goes through SerializeBrush, so it carries that method's cast rules.
                coll += this.SerializeBrush(color);
            }



            return coll;
        }

        public object SerializePoint(object value)
        {

            // No null check here: the value must be a boxed Point, and its coordinates go out as
            // numeric "x" and "y" entries.
            Infragistics.Win.DataVisualization.Point p = (Infragistics.Win.DataVisualization.Point)value;
            return new JsonDictionaryObject()
            {
                ["x"] = new JsonDictionaryValue()
                {
                    Type = JsonDictionaryValueType.NumberValue,
                    Value = p.X
                },
                ["y"] = new JsonDictionaryValue()
                {
                    Type = JsonDictionaryValueType.NumberValue,
                    Value = p.Y
                }
            };

        }
        public object SerializeSize(object value)
        {
            // Unboxing null into SizeF throws NullReferenceException, so callers must pass a real
            // size.
            System.Drawing.SizeF sz = (System.Drawing.SizeF)value;
            return new JsonDictionaryObject()
            {
                ["width"] = new JsonDictionaryValue()
                {
                    Type = JsonDictionaryValueType.NumberValue,
                    Value = sz.Width
                },
                ["height"] = new JsonDictionaryValue()
                {
                    Type = JsonDictionaryValueType.NumberValue,
                    Value = sz.Height
                }
            };
        }
        public object SerializeRect(object value)
        {
            // Produces a dictionary with four numeric entries, "left", "top", "width" and
            // "height", read from the rectangle.
            Infragistics.Win.DataVisualization.Rectangle r = (Infragistics.Win.DataVisualization.Rectangle)value;
            return new JsonDictionaryObject()
            {
                ["left"] = new JsonDictionaryValue()
                {
                    Type = JsonDictionaryValueType.NumberValue,
                    Value = r.Left
                },
                ["top"] = new JsonDictionaryValue()
                {
                    Type = JsonDictionaryValueType.NumberValue,
                    Value = r.Top
                },
                ["width"] = new JsonDictionaryValue()
                {
                    Type = JsonDictionaryValueType.NumberValue,
                    Value = r.Width
                },
                ["height"] = new JsonDictionaryValue()
                {
                    Type = JsonDictionaryValueType.NumberValue,
                    Value = r.Height
                },
            };

        }

        public object SerializeColorCollection(object value)
        {
            if (value == null)
                return null;

            string coll = "";
            // Only an ObservableCollection of portable colors is accepted; any other collection
            // type throws InvalidCastException. The colors are joined with ", " in enumeration
            // order.
            System.Collections.ObjectModel.ObservableCollection<Portable.Graphics.Media.Color> colors = (System.Collections.ObjectModel.ObservableCollection<Portable.Graphics.Media.Color>)value;
            bool first = true;
            foreach (Portable.Graphics.Media.Color color in colors)
            {
                if (first)
                {
                    first = false;
                }
                else
                {
                    coll += ", ";
                }
                coll += CSSColorUtil.ColorToString(color);
            }



            return coll;
        }

        public object SerializeTimespan(object value)
        {
            if (value == null)
                return null;
            // Returns a double rather than a string. For example, 1.5 seconds becomes 1500.
            return ((TimeSpan)value).TotalMilliseconds;
        }

        public object SerializeDoubleCollection(object value)
        {
            if (value == null)
                return null;

            string coll = "";
            Portable.Graphics.Media.DoubleCollection colors = (Portable.Graphics.Media.DoubleCollection)value;
            bool first = true;
            // The collection is enumerated through its List<double> view.
            foreach (double color in (List<double>)colors)
            {
                if (first)
                {
                    first = false;
                }
                else
                {
                    coll += ", ";
                }
                // InvariantCulture keeps the decimal point fixed. For example, {2, 0.5} gives "2,
                // 0.5" on every machine, never "0,5".
                coll += color.ToString(System.Globalization.CultureInfo.InvariantCulture);
            }



            return coll;
        }

        /// <summary>
        /// Resolves a type name in a fixed order. With "_qualifiedName" metadata, it tries the full
        /// name only. Without it, three assembly scans run in turn: first a match on simple name
        /// within an Infragistics.Win namespace, then a match on simple name alone, then a match on
        /// simple name within a System namespace. The first match in assembly load order wins. Null
        /// means nothing matched.
        /// </summary>
        internal Type GetTypeFromName(string type, TypeDescriptionContext context)
        {

            // The metadata is read before the cache check, so it is fetched even when the cache
            // already holds the answer.
            TypeDescriptionMetadata meta = context.GetMetadata(type, "_qualifiedName");
            if (this._qualifiedNames.ContainsKey(type))
            {
                return this._qualifiedNames[type];
            }
            if (meta != null)
            {
                string qualName = meta.SpecificExternalType;
                Type t = Type.GetType(qualName);
                if (t != null && t.Assembly != null && t.Assembly.FullName.Contains(".Excel"))
                {
                    // don't load the Excel assembly
                    t = null;
                }
                // For a name with no assembly qualifier, Type.GetType searches only the calling
                // assembly and mscorlib. The loop below therefore matches the full name against
                // loaded assemblies whose name contains "Infragistics", still skipping Excel ones.
                if (t == null)
                {
                    // check alternates
                    foreach (var assembly in AppDomain.CurrentDomain.GetAssemblies())
                    {
                        if (assembly.FullName.Contains("Infragistics") && !assembly.FullName.Contains(".Excel"))
                        {
                            // GetTypes can throw, for example a ReflectionTypeLoadException. Any
                            // exception is swallowed and the rest of that assembly is skipped.
                            try
                            {
                                foreach (var otype in assembly.GetTypes())
                                {
                                    if (otype.FullName == qualName)
                                    {
                                        this._qualifiedNames[type] = otype;
                                        return otype;
                                    }
                                }
                            }
                            catch
                            {

                            }
                        }
                    }
                    
                }
                // When metadata exists, this result is final even if it is null; the simple-name
                // scans below run only for names without metadata.
                return t;
            }
            // Example: a name "Foo" without metadata resolves to the first type named Foo whose
            // namespace starts with "Infragistics.Win".
            foreach (var assembly in AppDomain.CurrentDomain.GetAssemblies())
            {
                if (assembly.FullName.Contains("Infragistics") && !assembly.FullName.Contains(".Excel"))
                {
                    try
                    {
                        foreach (var otype in assembly.GetTypes())
                        {
                            if (otype.Name == type && otype.Namespace.StartsWith("Infragistics.Win"))
                            {
                                this._qualifiedNames[type] = otype;
                                return otype;
                            }
                        }

                    }
                    catch 
                    {
                        /* who cares, do not throw WPF ReflectionTypeLoadExceptions*/
                    }
                }
            }

            // The second pass drops the namespace condition, so a same-named type elsewhere in an
            // Infragistics assembly can still match.
            foreach (var assembly in AppDomain.CurrentDomain.GetAssemblies())
            {
                if(assembly.FullName.Contains("Infragistics") && !assembly.FullName.Contains(".Excel"))
                {
                    try
                    {
                        foreach (var otype in assembly.GetTypes())
                        {
                            if (otype.Name == type)
                            {
                                this._qualifiedNames[type] = otype;
                                return otype;
                            }
                        }

                    }
                    catch
                    {
                        /* who cares, do not throw WPF ReflectionTypeLoadExceptions*/
                    }
                }
            }
            // The last fallback scans every loaded assembly, not just Infragistics ones, for a
            // type of that simple name in a namespace starting with "System".
            foreach (var assembly in AppDomain.CurrentDomain.GetAssemblies())
            {
                try
                {
                    foreach (var otype in assembly.GetTypes())
                    {
                        if (otype.Namespace != null && otype.Namespace.StartsWith("System") && otype.Name == type)
                        {
                            this._qualifiedNames[type] = otype;
                            return otype;
                        }
                    }
                }
                catch
                {

                }
            }
            return null;
        }
        public Type GetObjectType(string type, TypeDescriptionContext context)
        {
            return this.GetTypeFromName(type, context);
            
        }

        public Type GetDescriptionObjectType(string type, TypeDescriptionContext context)
        {
            // For example, "Brush" is looked up as "BrushDescription", and the cache key is the
            // suffixed name.
            return this.GetTypeFromName(type + "Description", context);
        }
        public object CreateColorCollection(object[] colors)
        {

            System.Collections.ObjectModel.ObservableCollection<System.Drawing.Color> coll = new System.Collections.ObjectModel.ObservableCollection<System.Drawing.Color>();
            for (int i = 0; i < colors.Length; i++)
            {
                // Each element must be a boxed System.Drawing.Color; order is kept.
                coll.Add((System.Drawing.Color)colors[i]);
            }
            return coll;
            
        }
        public object CreateBrushCollection(object[] brushes)
        {
            Infragistics.Win.DataVisualization.BrushCollection coll = new Infragistics.Win.DataVisualization.BrushCollection();
            for (int i = 0; i <  brushes.Length; i++)
            {
                // Each element must already be a DataVisualization Brush; there is no conversion.
                coll.Add((Infragistics.Win.DataVisualization.Brush)brushes[i]);
            }
            return coll;
        }
        public object CreateDoubleCollection(object[] lengths)
        {
            Portable.Graphics.Media.DoubleCollection coll = new Portable.Graphics.Media.DoubleCollection();
            for (int i = 0; i < lengths.Length; i++)
            {
                ((List<double>)coll).Add((double)lengths[i]);
            }
            return coll;

        }
        /// <summary>
        /// container and nameContext are not used. The instance comes from the public parameterless
        /// constructor.
        /// </summary>
        public object CreateObject(string type, object container, TypeDescriptionContext context, string nameContext)
        {
            Type objType = GetObjectType(type, context);
            // Unresolved type names yield null instead of throwing.
            if (objType == null)
                return null;

            return System.Activator.CreateInstance(objType);
        }

        public object CoerceToEnum(string type, TypeDescriptionContext context, string value)
        {


            Type objType = GetObjectType(type, context);
            if (objType != null && objType.IsEnum)
            {
                // Enum.Parse is case-sensitive here and accepts member names, comma-separated flag
                // names and numeric strings. Any other text throws ArgumentException.
                return Enum.Parse(objType, value);
            }

            // Non-enum or unresolved types get the original string back unchanged.
            return value;
        }
        public void OnUIThread(object container, Action action)
        {
            Control control = ((Control)container);
            // Off the control's thread, the action is queued with BeginInvoke and this method
            // returns before it runs. On the UI thread it runs at once.
            if (control.InvokeRequired)
            {
                control.BeginInvoke((System.Delegate)action);
                return;
            }
            action();
        }
        public void SetOrUpdateCollectionOnTarget(object container, string propertyName, TypeDescriptionMetadata propertyMetadata, TypeDescriptionContext context, object target, object value)
        {
            object oldCollection = this.GetPropertyValue(target, propertyName);
            // A null property gets a new collection of the metadata's SpecificType, filled from
            // value and then assigned. value must implement IList.
            if (oldCollection == null)
            {
                var newCollection = (IList)this.CreateObject(propertyMetadata.SpecificType, container, context, null);
                var list = (IList)value;
                for (int i = 0; i < list.Count; i++)
                {
                    newCollection.Add(list[i]);
                }

                this.SetPropertyValue(target, propertyName, propertyMetadata, newCollection, null, null);

                return;
            }

            IList value2 = (IList)value;
            IList oldCollection2 = (IList)oldCollection;
            // An existing collection keeps its identity: it is cleared and refilled rather than
            // replaced, so anything bound to that instance sees a Clear followed by one Add per
            // item.
            oldCollection2.Clear();
            for (int i = 0; i < value2.Count; i++)
            {
                oldCollection2.Add(value2[i]);
            }
        }

        private bool IsFrozen(object val)
        {
            // Always returns false, so only a null intermediate object leads SetPropertyValue to
            // create a new one.
            return false;
        }
        public void SetPropertyValue(object target, string propertyName, TypeDescriptionMetadata propertyMetadata, object value, object oldValue, DescriptionRef sourceRef)
        {
            // Walks a dotted path one segment at a time. For "A.B.C", A is read from target (or
            // created and assigned if null), then "B.C" is resolved on A, and then C is set on B.
            while (propertyName.Contains("."))
            {
                // set nested embedded property resolved chain
                string[] names = propertyName.Split('.');
                object newHandler = GetPropertyValue(target, names[0]);
                if (newHandler == null || IsFrozen(newHandler))
                {
                    // Creation uses the declared property type's parameterless constructor. The
                    // recursive call has a single-segment name, so it sets the new object directly
                    // without looping.
                    newHandler = Activator.CreateInstance(GetPropertyType(target, names[0]));
                    SetPropertyValue(target, names[0], propertyMetadata, newHandler, null, sourceRef);
                    propertyName = "";
                    for (int i = 1; i < names.Length; i++)
                    {
                        if (i > 1)
                            propertyName += ".";
                        propertyName += names[i];

                    }
                    target = newHandler;
                }
                else
                {
                    propertyName = "";
                    for (int i = 1; i < names.Length; i++)
                    {
                        if (i > 1)
                            propertyName += ".";
                        propertyName += names[i];

                    }
                    target = newHandler;

                }

            }
            // GetProperty matches the exact, case-sensitive public name. When no property matches,
            // the name is tried as an event.
            PropertyInfo prop = target.GetType().GetProperty(propertyName);
            if (prop == null)
            {
                EventInfo ev = target.GetType().GetEvent(propertyName);
                if (ev != null)
                {
                    // A delegate value is added as a handler. A null value with a non-null
                    // oldValue removes that old handler. Every other case is silently ignored, as
                    // is a name that is neither a property nor an event.
                    if (value != null && value is Delegate)
                    {
                        ev.AddEventHandler(target,  (Delegate)value);
                        return;
                    }
                    else if (value == null && oldValue != null)
                    {
                        ev.RemoveEventHandler(target, (Delegate)oldValue);
                        return;
                    }
                }
                return;
            }
            prop.SetValue(target, value, null);
        }

        public object GetPropertyValue(object target, string propertyName)
        {
            while (propertyName.Contains("."))
            {
                // set nested embedded property resolved chain
                string[] names = propertyName.Split('.');
                object newHandler = GetPropertyValue(target, names[0]);
                if (newHandler != null)
                {
                    propertyName = "";
                    for (int i = 1; i < names.Length; i++)
                    {
                        if (i > 1)
                            propertyName += ".";
                        propertyName += names[i];

                    }
                    target = newHandler;
                }
                else
                {
                    // Unlike SetPropertyValue, a null intermediate is replaced by a new instance
                    // that is not assigned back, so the returned value comes from a default object
                    // and target is left unchanged.
                    newHandler = Activator.CreateInstance(GetPropertyType(target, names[0]));
                    propertyName = "";
                    for (int i = 1; i < names.Length; i++)
                    {
                        if (i > 1)
                            propertyName += ".";
                        propertyName += names[i];

                    }
                    target = newHandler;

                }

            }
            // A missing final property makes GetProperty return null, and the GetValue call then
            // throws NullReferenceException.
            return target.GetType().GetProperty(propertyName).GetValue(target, null);
        }
        public object GetRootObject(object container)
        {
            Control control = (Control)container;

            if (control.Controls.Count > 0)
            {
                // The root item is taken to be the container's first child control; an empty
                // container gives null.
                return control.Controls[0];
            }
            else
                return null;
        }

        private  Type GetPropertyType(object target, string propertyName)
        {
            // Returns the declared property type, not the runtime type of its current value, which
            // is what SetPropertyValue and the array rebuilds need.
            return target.GetType().GetProperty(propertyName).PropertyType;
        }

        public void ClearContainer(object container, TypeDescriptionContext context, Action<bool> continueActions)
        {
            Control control = (Control)container;
            // Only the first child is hidden and disposed; any other children are removed by Clear
            // without being disposed.
            Control preview = control.Controls.Count > 0 ? control.Controls[0] : null;
            if (preview != null)
            {
                preview.Hide();
                preview.Dispose();
            }
            control.Controls.Clear();
            // The continuation is called synchronously with false before this method returns.
            continueActions(false);
        }

        public void ForPropertyValueItem(object target, string propertyName, Action<object> forItem)
        {

            object oldCollection = this.GetPropertyValue(target, propertyName);

            // Non-list values, including null, cause no callbacks. Items are passed in index
            // order.
            if (oldCollection is IList)
            {
                IList list = (IList)oldCollection;
                for (int i = 0; i < list.Count; i++)
                {
                    forItem(list[i]);
                }
            }
            else if (oldCollection is Array)
            {
                Array ray = (Array)oldCollection;
                for (int i = 0; i < ray.Length; i++)
                {
                    forItem(ray.GetValue(i));
                }

            }

        }

        public void ClearCollection(object target, string propertyName, TypeDescriptionMetadata metadata)
        {
            object oldCollection = this.GetPropertyValue(target, propertyName);
            if (oldCollection is IList)
            {
                IList list = (IList)oldCollection;
                // A list is emptied in place, so the collection instance stays the same.
                list.Clear();
            }
            else if (oldCollection is Array)
            {
                Array ray = (Array)oldCollection;
                this.SetPropertyValue(target, propertyName, metadata, null, ray, null);

            }
        }
        public void AddItemToCollection(string propertyName, TypeDescriptionMetadata propertyMetadata, object target, int newIndex, object item)
        {
            object oldCollection = this.GetPropertyValue(target, propertyName);
            Type collType = this.GetPropertyType(target, propertyName);
            Type itemType = collType.GetElementType();

            // Non-array lists get the item inserted in place; newIndex may range from 0 to Count.
            if (oldCollection is IList && !(oldCollection is Array))
            {
                IList list = (IList)oldCollection;
                

                list.Insert(newIndex, item);
                return;
            }

            else if (oldCollection is Array)
            {
                IList list = (IList)oldCollection;
                List<object> listItems = new List<object>();
                for (int i = 0; i < list.Count; i++)
                {
                    listItems.Add(list[i]);

                }
                listItems.Insert(newIndex, item);

                // Arrays cannot grow, so a new array of the property's type is built and assigned,
                // with the old array passed as oldValue. For example, [a, b] with c inserted at 1
                // becomes [a, c, b].
                Array ray = (Array)Activator.CreateInstance(collType, list.Count + 1);
                for (int i = 0; i < ray.Length; i++)
                {
                    ray.SetValue(listItems[i], i);
                }

                this.SetPropertyValue(target, propertyName, propertyMetadata, ray, oldCollection, null);


            }
        }

        public void ResetPropertyOnTarget(object container, string propertyName, TypeDescriptionMetadata propertyMetadata, object target)
        {
            // we don't need to do anything
        }

        public void ReplaceItemInCollection(string propertyName, TypeDescriptionMetadata propertyMetadata, object target, int newIndex, object item)
        {
            object oldCollection = this.GetPropertyValue(target, propertyName);
            Type collType = this.GetPropertyType(target, propertyName);
            Type itemType = collType.GetElementType();

            if (oldCollection is IList)
            {
                IList list = (IList)oldCollection;


                // Arrays also implement IList, so both they and other lists have the element at
                // newIndex overwritten in place. newIndex must be between 0 and Count minus 1.
                list[newIndex] = item;
                return;
            }

            else if (oldCollection is Array)
            {
                IList list = (IList)oldCollection;
                List<object> listItems = new List<object>();
                for (int i = 0; i < list.Count; i++)
                {
                    listItems.Add(list[i]);

                }
                listItems[newIndex] = item;


                Array ray = (Array)Activator.CreateInstance(collType, list.Count + 1);
                for (int i = 0; i < ray.Length; i++)
                {
                    ray.SetValue(listItems[i], i);
                }

                this.SetPropertyValue(target, propertyName, propertyMetadata, ray, oldCollection, null);


            }
        }
        public void ReplaceRootItem(object container, string type, TypeDescriptionContext context, Action<bool> continueActions)
        {
            // The new root is created before the old one is removed. If creation fails or the
            // result is not a Control, the container is left empty.
            object newRoot = this.CreateObject(type, container, context, null);
            Control control = (Control)container;
            // The old root is hidden and disposed, as in ClearContainer and RemoveRootItem.
            Control preview = control.Controls.Count > 0 ? control.Controls[0] : null;
            if (preview != null)
            {
                preview.Hide();
                preview.Dispose();
            }
            control.Controls.Clear();
            if (newRoot is Control)
            {
                ((Control)newRoot).Dock = DockStyle.Fill;
                control.Controls.Add((Control)newRoot);
                ((Control)newRoot).Show();
            }

            continueActions(false);

        }
        public void RemoveItemFromCollection(string propertyName, TypeDescriptionMetadata propertyMetadata, object target, int oldIndex)
        {
            object oldCollection = this.GetPropertyValue(target, propertyName);
            Type collType = this.GetPropertyType(target, propertyName);
            Type itemType = collType.GetElementType();

            if (oldCollection is IList && !(oldCollection is Array))
            {
                IList list = (IList)oldCollection;


                // oldIndex must be between 0 and Count minus 1, or RemoveAt throws
                // ArgumentOutOfRangeException.
                list.RemoveAt(oldIndex);
                return;
            }

            else if (oldCollection is Array)
            {
                IList list = (IList)oldCollection;
                List<object> listItems = new List<object>();
                for (int i = 0; i < list.Count; i++)
                {
                    listItems.Add(list[i]);

                }



                listItems.RemoveAt(oldIndex);


                // The array is rebuilt one element shorter and reassigned. For example, removing
                // index 1 from [a, b, c] gives [a, c].
                Array ray = (Array)Activator.CreateInstance(collType, list.Count - 1);
                for (int i = 0; i < ray.Length; i++)
                {
                    ray.SetValue(listItems[i], i);
                }

                this.SetPropertyValue(target, propertyName, propertyMetadata, ray, oldCollection, null);


            }
        }

        /// <summary>
        /// Same steps as ClearContainer: the first child is disposed, all children are removed, and
        /// the continuation receives false.
        /// </summary>
        public void RemoveRootItem(object container, TypeDescriptionContext context, Action<bool> continueActions)
        {
            Control control = (Control)container;
            Control preview = control.Controls.Count > 0 ? control.Controls[0] : null;
            if (preview != null)
            {
                preview.Hide();
                preview.Dispose();
            }
            control.Controls.Clear();
            continueActions(false);
        }

        /// <summary>
        /// Has nothing to flush, because every change above is written straight to the target
        /// through reflection.
        /// </summary>
        public void FlushChanges(object container)
        {
        }

        /// <summary>
        /// Pending references are ignored, so no property is set until a concrete value arrives
        /// through SetPropertyValue.
        /// </summary>
        public void OnPendingRef(object target, string propertyName, TypeDescriptionMetadata propertyMetadata, DescriptionRef sourceRef)
        {
            //do nothing
        }
    }

}
