/*
 * Builds, for one named description type, a flat list of property descriptions that a property
 * editor can show, using a TypeDescriptionContext, and rebuilds that list each time
 * DescriptionType or Context is set. Each setter raises PropertyChanged and then
 * PropertyUpdatedOverride, which calls UpdateData. UpdateData asks the context for the type's
 * property names, skips marker names, turns each metadata into an item through GetDataItem and
 * stores the items in Data. Collection and sub-type items get a nested data source made through
 * CreateWithCache, which shares one dictionary per build so that a type already being resolved is
 * reused instead of being built again. FindByPath then walks a dotted or indexed path through
 * these items.
 */
using System.Collections.Generic;
using System.ComponentModel;
using System.Runtime.CompilerServices;
using System.Windows;
using Infragistics.Reveal.Controls.Description;
namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
    [System.Runtime.CompilerServices.WidgetAttribute()]
    internal class PropertyEditorDataSource : IWidgetInternalObject, INotifyPropertyChanged
    {
        /// <summary>
        /// Public wrapper for this object; when it is null, the interface getter below builds a new
        /// wrapper through CreateExternalObject.
        /// </summary>
        internal Infragistics.Reveal.Controls.Layouts.PropertyEditorDataSource ExternalObject;

        internal virtual Infragistics.Reveal.Controls.Layouts.PropertyEditorDataSource CreateExternalObject()
        {
            Infragistics.Reveal.Controls.Layouts.PropertyEditorDataSource newObject = new Infragistics.Reveal.Controls.Layouts.PropertyEditorDataSource(this);
            newObject.OnImplementation_PropertyChanged(string.Empty);
            return newObject;
        }

        object IWidgetInternalObject.ExternalObject
        {
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }

        #region Property Names
        internal const string DescriptionTypePropertyName = "DescriptionType";
        internal const string ContextPropertyName = "Context";
        internal const string DataPropertyName = "Data";
        #endregion //Property Names

        #region properties
        /// <summary>
        /// The setters below never compare the old and new values, so assigning the same value
        /// again still raises PropertyChanged and rebuilds Data.
        /// </summary>
        private string _descriptionType { get; set; }
        public string DescriptionType
        {
            get { return this._descriptionType; }
            set
            {
                string oldValue = _descriptionType;
                this._descriptionType = value;
                this.OnPropertyChanged(DescriptionTypePropertyName, oldValue, _descriptionType);
            }
        }
        private TypeDescriptionContext _context { get; set; }
        [JsonAPITreatAsRef()]
        public TypeDescriptionContext Context
        {
            get { return this._context; }
            set
            {
                TypeDescriptionContext oldValue = _context;
                this._context = value;
                this.OnPropertyChanged(ContextPropertyName, oldValue, _context);
            }
        }

        private PropertyEditorPropertyDescriptionCollection _data { get; set; }
        internal PropertyEditorPropertyDescriptionCollection Data
        {
            get { return this._data; }
            set
            {
                PropertyEditorPropertyDescriptionCollection oldValue = _data;
                this._data = value;
                this.OnPropertyChanged(DataPropertyName, oldValue, _data);
            }
        }
        #endregion //properties

        #region event handlers

        /// <summary>
        /// Occurs when a property changes to notify subscriber.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// The event fires before PropertyUpdatedOverride runs, so subscribers are told about
        /// DescriptionType or Context before Data has been rebuilt; the rebuild then raises its own
        /// change for Data.
        /// </summary>
        protected void OnPropertyChanged(string propertyName, object oldValue, object newValue)
        {
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);
        }
        #endregion //event handlers

        #region methods

        /// <summary>
        /// Only DescriptionType and Context start a rebuild; a change of Data falls through, so
        /// assigning Data inside UpdateData does not start another rebuild.
        /// </summary>
        protected virtual void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            if (propertyName == PropertyEditorDataSource.DescriptionTypePropertyName)
            {
                this.UpdateData();
            }
            else  if (propertyName == PropertyEditorDataSource.ContextPropertyName)
            {
                this.UpdateData();
            }
        }

        /// <summary>
        /// Maps a description type name to the source built for it during one resolution pass; it
        /// is null outside such a pass.
        /// </summary>
        Dictionary<string, PropertyEditorDataSource> _resolutionCache;
        /// <summary>
        /// The shared cache is installed before the properties are set. Setting Context first runs
        /// UpdateData while DescriptionType is still null, which yields an empty Data; the real
        /// build happens when DescriptionType is set.
        /// </summary>
        internal static PropertyEditorDataSource CreateWithCache(TypeDescriptionContext context, string descriptionType, Dictionary<string, PropertyEditorDataSource> resolutionCache )
        {
            var result = new PropertyEditorDataSource();
            result._resolutionCache = resolutionCache;

            result.Context = context;
            result.DescriptionType = descriptionType;
            // Dropping the shared cache afterwards makes any later change to this source start its
            // own fresh cache in UpdateData.
            result._resolutionCache = null;
            return result;
        }

        /// <summary>
        /// Turns one property's metadata into an editor item; collection and sub-type items also
        /// get a nested data source.
        /// </summary>
        PropertyEditorPropertyDescription GetDataItem(TypeDescriptionMetadata metadata)
        {
            var item = new PropertyEditorPropertyDescription();
            item.PropertyPath = metadata.PropertyName;

            item.ValueType = this.GetValueType(metadata);

            // The external type name is preferred; the specific type is used only when the
            // external name is null.
            item.PropertyDescriptionType = metadata.SpecificExternalType != null ? metadata.SpecificExternalType : metadata.SpecificType;

            if (metadata.KnownType == TypeDescriptionWellKnownType.Collection)
            {
                item.ElementDescriptionType = metadata.CollectionElementType;

                // A cache hit covers self-referencing types: if type A holds a collection of A,
                // the element source is the A source that is still being built, so the recursion
                // stops there.
                if (_resolutionCache != null && _resolutionCache.ContainsKey(item.ElementDescriptionType))
                {
                    item.SubObjectDataSource = _resolutionCache[item.ElementDescriptionType];
                }
                else
                {
                    item.SubObjectDataSource = CreateWithCache(this._context, item.ElementDescriptionType, _resolutionCache);
                }
            }

            // This also covers EnumValue metadata whose external type is not "string", because
            // GetValueType maps that case to SubType.
            if (item.ValueType == PropertyEditorValueType.SubType)
            {
                if (_resolutionCache != null && _resolutionCache.ContainsKey(item.PropertyDescriptionType))
                {
                    item.SubObjectDataSource = _resolutionCache[item.PropertyDescriptionType];
                }
                else
                {
                    item.SubObjectDataSource = CreateWithCache(this._context, item.PropertyDescriptionType, _resolutionCache);
                }
            }

            if (item.ValueType == PropertyEditorValueType.EnumValue)
            {
                // Enum names are looked up by the owning DescriptionType and property name, and
                // the same names serve as the drop-down values.
                item.DropDownNames = this._context.GetEnumNames(this.DescriptionType, item.PropertyPath);
                item.DropDownValues = item.DropDownNames;
            }

            return item;
        }

        /// <summary>
        /// Delegate, Image, ImplicitBinding, Union, Unknown and any kind not listed map to
        /// Unhandled, which UpdateData leaves out of Data.
        /// </summary>
        PropertyEditorValueType GetValueType(TypeDescriptionMetadata metadata)
        {
            switch (metadata.KnownType)
            {
                case TypeDescriptionWellKnownType.Array: return PropertyEditorValueType.Array;
                case TypeDescriptionWellKnownType.Boolean: return PropertyEditorValueType.Boolean;
                case TypeDescriptionWellKnownType.Brush: return PropertyEditorValueType.Brush;
                case TypeDescriptionWellKnownType.BrushCollection: return PropertyEditorValueType.BrushCollection;
                case TypeDescriptionWellKnownType.DoubleCollection: return PropertyEditorValueType.DoubleCollection;
                case TypeDescriptionWellKnownType.Collection: return PropertyEditorValueType.Collection;
                case TypeDescriptionWellKnownType.Color: return PropertyEditorValueType.Color;
                case TypeDescriptionWellKnownType.ColorCollection: return PropertyEditorValueType.ColorCollection;
                case TypeDescriptionWellKnownType.DataRef: return PropertyEditorValueType.DataRef;
                case TypeDescriptionWellKnownType.TemplateRef: return PropertyEditorValueType.TemplateRef;
                case TypeDescriptionWellKnownType.Delegate: return PropertyEditorValueType.Unhandled;
                case TypeDescriptionWellKnownType.Date: return PropertyEditorValueType.Date;
                case TypeDescriptionWellKnownType.EventRef: return PropertyEditorValueType.EventRef;
                case TypeDescriptionWellKnownType.EnumValue:
                        // For example, an EnumValue whose external type is "string" becomes an
                        // EnumValue with a drop-down; any other external type becomes a SubType
                        // with a nested source.
                        if (metadata.SpecificExternalType == "string")
                            return PropertyEditorValueType.EnumValue;
                        else
                            return PropertyEditorValueType.SubType;
                case TypeDescriptionWellKnownType.Image: return PropertyEditorValueType.Unhandled;
                case TypeDescriptionWellKnownType.ImplicitBinding: return PropertyEditorValueType.Unhandled;
                case TypeDescriptionWellKnownType.Number: return PropertyEditorValueType.Number;
                case TypeDescriptionWellKnownType.Point: return PropertyEditorValueType.Point;
                case TypeDescriptionWellKnownType.Rect: return PropertyEditorValueType.Rect;
                case TypeDescriptionWellKnownType.Size: return PropertyEditorValueType.Size;
                case TypeDescriptionWellKnownType.StringValue: return PropertyEditorValueType.StringValue;
                case TypeDescriptionWellKnownType.TimeSpan: return PropertyEditorValueType.TimeSpan;
                case TypeDescriptionWellKnownType.Union: return PropertyEditorValueType.Unhandled;
                case TypeDescriptionWellKnownType.Unknown: 
                default:
                    return PropertyEditorValueType.Unhandled;
            }
        }

        /// <summary>
        /// Rebuilds Data from the context, and always assigns a collection, never null.
        /// </summary>
        void UpdateData()
        {
            var data = new PropertyEditorPropertyDescriptionCollection();

            // If either DescriptionType or Context is missing, Data becomes an empty collection.
            if (this.DescriptionType != null && this.Context != null)
            {
                bool clearCacheAfterUpdate = false;
                // This pass owns the cache only if none was handed in by CreateWithCache.
                if (this._resolutionCache == null)
                {
                    clearCacheAfterUpdate = true;
                    this._resolutionCache = new Dictionary<string, PropertyEditorDataSource>();
                }

                // This source registers itself before its properties are walked, so nested lookups
                // of the same type find it.
                _resolutionCache[this.DescriptionType] = this;

                var props = this.Context.GetAllProperties(this.DescriptionType);

                // A null list from the context is treated the same as a type with no properties.
                if (props == null)
                    props = new string[0];

                for (int i = 0; i < props.Length; i++)
                {
                    // Property names ending in these marker suffixes are skipped and never produce
                    // an item.
                    if (props[i].EndsWith("@names") || props[i].EndsWith("@nameBinding") || props[i].EndsWith("@ngQueryList") || props[i].EndsWith("@mustSetInCode") || props[i].EndsWith("@stringUnion"))
                        continue;
                    var md = this.Context.GetMetadata(this.DescriptionType, props[i]);
                    
                    var item = this.GetDataItem(md);
                    
                    if (item.ValueType != PropertyEditorValueType.Unhandled)
                    {
                        data.Add(item);
                    }
                }

                // Only the pass that created the cache releases it; nested passes leave the shared
                // dictionary to their outer caller.
                if (clearCacheAfterUpdate == true)
                {
                    this._resolutionCache = null;
                }
            }

            this.Data = data;
        }

        /// <summary>
        /// For example, "Items[0].Name" splits into "Items", "0]" and "Name". "Items" is matched in
        /// Data, "0]" becomes FindByName("0", true) on that item, and "Name" becomes
        /// FindByName("Name", false).
        /// </summary>
        internal PropertyEditorPropertyDescription FindByPath(string path, bool pathIsIndexer)
        {
            if (path == null)
                return null;

            var path_list = new List<string>(path.Split(new char[]{'.', '['}));

            object currentDataObject = null;
            string typeAfterCast = null;

            
            // Segments are consumed from the front, and each one moves currentDataObject one step
            // deeper.
            while (path_list.Count > 0)
            {
                var segment = path_list[0];
                path_list.RemoveAt(0);

                bool segmentIsIndexer = false;
                if (segment.Contains("]"))
                {
                    segment = segment.Replace("]", "");
                    segmentIsIndexer = true;

                    var parts = segment.Split(new char[] { ',' });

                    segment = parts[0].Trim();

                    // The cast type is reset for each indexed segment, so a cast holds only for
                    // the segment that names it.
                    typeAfterCast = null;
                    if (segment.Contains("as"))
                    {
                        var index = segment.IndexOf("as");
                        var indexTypeString = segment.Substring(0, index).Trim();
                        typeAfterCast = segment.Substring(index + "as".Length).Trim();
                    }
                    
                    // A cast to a type other than this root's DescriptionType replaces the current
                    // object with a retyped clone and skips the lookup for this segment; the next
                    // segment is then resolved through that clone.
                    if (typeAfterCast != null && typeAfterCast != this.DescriptionType)
                    {
                        var newSubProperties = this.Clone();
                        newSubProperties.DescriptionType = typeAfterCast;

                        currentDataObject = newSubProperties;
                        continue;
                    }
                }

                // The recursive call passes true here, so a segment handed to a nested source is
                // treated as an indexer.
                if (pathIsIndexer)
                    segmentIsIndexer = true;


                if (currentDataObject != null && currentDataObject is PropertyEditorPropertyDescription)
                {
                    var newItem = ((PropertyEditorPropertyDescription)currentDataObject).FindByName(segment, segmentIsIndexer);

                    if (newItem == null)
                        return null;

                    currentDataObject = newItem;
                }
                else if (currentDataObject != null)
                {
                    // A data-source step, which only follows a cast, resolves a single segment by
                    // calling FindByPath on the clone.
                    var newProp = ((PropertyEditorDataSource)currentDataObject).FindByPath(segment, segmentIsIndexer);
                    if (newProp == null)
                        return null;

                    currentDataObject = newProp;
                }
                else
                {
                    // The first segment is matched against the top-level items by exact
                    // PropertyPath, and the first match wins.
                    if (this.Data == null)
                        return null;

                    for (int i = 0; i < this.Data.Count; i++)
                    {
                        if (this.Data[i].PropertyPath.Equals(segment))
                        {
                            currentDataObject = this.Data[i];
                            break;
                        }
                    }
                    if (currentDataObject == null)
                        return null;
                }
            }

            // A path that ends on a cast segment leaves a data source here, so the method returns
            // null.
            return currentDataObject as PropertyEditorPropertyDescription;
        }

        /// <summary>
        /// The clone shares the Context and DescriptionType and builds its own Data through the
        /// setters, but it does not take the resolution cache.
        /// </summary>
        private PropertyEditorDataSource Clone()
        {
            return new PropertyEditorDataSource()
            {
                Context = this.Context,
                DescriptionType = this.DescriptionType,
            };
        }
        #endregion //methods
    }
}
