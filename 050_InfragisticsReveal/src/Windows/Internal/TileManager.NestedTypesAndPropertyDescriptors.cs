using System;
using System.Collections;
using System.Collections.Generic;
using System.Text;
using Infragistics.Reveal.Collections;
using Infragistics.Reveal.Interfaces;
using Infragistics.Reveal.Windows.Tiles;
using Infragistics.Reveal.Controls.Layouts.Primitives;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal.Windows.Internal.Serialization;
using Infragistics.Reveal.Infrastructure;
using Infragistics.Reveal.Windows;

namespace Infragistics.Reveal.Windows.Internal
{
	#region TileManager Class

	/// <summary>
	/// Class responsible for managing the generation and maintenance of <see cref="UIElement"/> based tiles for an <see cref="TilesAndCardsControl"/>
	/// </summary>
	public partial class TileManager : ILayoutContainer
	{
		#region ScrollManagerSparseArray Class

		/// <summary>
		/// The SparseArray class that is used by the <see cref="TileManager"/> to organize the generated <see cref="ItemInfoBase"/> instances
		/// </summary>
		internal partial class ScrollManagerSparseArray : SparseArray
		{
		    #region Internal Methods

			#region GetItemAtScrollIndex

			/// <summary>
			/// Returns the <see cref="ItemInfoBase"/> that is located at the specified index in the scroll manager
			/// </summary>
			/// <param name="index">A <see cref="Int32"/> value specifying the index of the <see cref="ItemInfoBase"/>.</param>
			/// <returns>The <see cref="ItemInfoBase"/> that is located at the specified index in the array</returns>
			/// <exception cref="System.ArgumentOutOfRangeException"/>
			internal ItemInfoBase GetItemAtScrollIndex(int index)
			{
				// Typed wrapper over the base lookup; the base result is cast to ItemInfoBase.
				return (ItemInfoBase)this.GetItemAtScrollIndex(index, null);
			}

			#endregion //GetItemAtScrollIndex

			#region GetScrollIndexOfItem

			/// <summary>
			/// Returns the scroll manager index of the specified <see cref="ItemInfoBase"/>
			/// </summary>
			/// <param name="item">The <see cref="ItemInfoBase"/> whose index to return</param>
			/// <returns>The scroll manager index of the specified <see cref="ItemInfoBase"/> or -1 if the item is not a child of the scroll manager</returns>
			internal int GetScrollIndexOfItem(ItemInfoBase item)
			{
				// Returns -1 when the item is not in the array, as documented above.
				return this.GetScrollIndexOf(item);
			}

			#endregion //GetScrollIndexOfItem

			#region InvalidateScrollCounts

            /// <summary>
            /// Invalidate the number of scrollable pixels for each item in the internals.
            /// </summary>
            internal void InvalidateScrollCounts()
            {
                // Marks the cached scroll counts as stale so they are worked out again on next
                // use.
                DirtyScrollCountInfo();
            }

			#endregion //InvalidateScrollCounts

			#region InvalidateItem

			/// <summary>
			/// Notifies the scroll manager that an <see cref="ItemInfoBase"/> instance needs to be invalidated
			/// </summary>
			/// <param name="arrayItem">The <see cref="ItemInfoBase"/> that needs to be invalidated</param>
			internal void InvalidateItem(ItemInfoBase arrayItem)
			{
				// Used when one item's scroll extent changes, so only that item is reported to the
				// array.
				this.NotifyItemScrollCountChanged(arrayItem);
			}
			#endregion //InvalidateItem
			#endregion //Internal Methods

		}
		#endregion //ScrollManagerSparseArray Class

		#region ContainerToItemMapWrapper Class

		/// <summary>
		/// Maps generated containers to their items. When a container is its own item, a shared
		/// marker is stored in its place, so the value never refers back to the key.
		/// </summary>
		private class ContainerToItemMapWrapper
		{
			private static object ItemIsContainerMarker = new object();
			private WeakDictionary<DependencyObject, object> _map = new WeakDictionary<DependencyObject, object>(true, false);

			#region Internal Methods

			#region Add

			internal void Add(DependencyObject container, object item)
			{
				// Adding an item that is the container itself stores the marker instead of the
				// container.
				this._map.Add(container, object.ReferenceEquals(container, item) ? ItemIsContainerMarker : item);
			}
			#endregion Add

			#region Clear

			internal void Clear()
			{
				this._map.Clear();
			}
			#endregion Clear

			#region ContainsKey

			internal bool ContainsKey(DependencyObject container)
			{
				return this._map.ContainsKey(container);
			}
			#endregion ContainsKey

			#region Indexer

			internal object this[DependencyObject container] 
			{ 
				get
				{
					object result = this._map[container];

					// The marker is turned back into the container, so callers never see it.
					if (result == ItemIsContainerMarker)
						return container;

					return result;
				}
				set
				{
					// Assignments apply the same rule as Add, so the marker is used on every write
					// path.
					this._map[container] = object.ReferenceEquals(container, value) ? ItemIsContainerMarker : value;
				} 
			}
			#endregion Indexer

			#region Remove

			internal bool Remove(DependencyObject container)
			{
				return this._map.Remove(container);
			}
			#endregion Remove

			#region TryGetValue

			internal bool TryGetValue(DependencyObject container, out object item)
			{
				if (!this._map.TryGetValue(container, out item))
					return false;

				// As in the indexer, the marker is translated back to the container before it is
				// handed out.
				if (item == ItemIsContainerMarker)
					item = container;

				return true;
			}
			#endregion TryGetValue

			#endregion Internal Methods
		}	
		#endregion ContainerToItemMapWrapper Class

		#region TileArea enum

		/// <summary>
		/// An enumeration specifying the possible content area of the tiles view.
		/// </summary>
		internal enum TileArea
        {
			/// <summary>
			/// The area containing the maximized <see cref="Tile"/> instances.
			/// </summary>
            MaximizedTiles,

			/// <summary>
			/// The area containing the minimized <see cref="Tile"/> instances.
			/// </summary>
            MinimizedTiles
        }

		#endregion //TileArea enum
    }
	#endregion //TileManager Class

	#region DataColumnPropertyDescriptor Class

	/// <summary>
	/// Summary description for ColumnPropertyDescriptor.
	/// </summary>
	public class DataColumnPropertyDescriptor : System.ComponentModel.PropertyDescriptor
	{
		#region Members

		private System.Data.DataColumn _column;

		#endregion //Members

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="DataColumnPropertyDescriptor"/> class.
		/// </summary>
		/// <param name="column">The column.</param>
		public DataColumnPropertyDescriptor( System.Data.DataColumn column ) : base( column.ColumnName, null )
		{
			if ( column == null )
				throw new System.ArgumentNullException( "column" );

			this._column = column;
		}
		#endregion //Constructor

		#region Base Class Overrides

		#region Column

		/// <summary>
		/// Gets the underlying data column.
		/// </summary>
		/// <value>The column.</value>
		public System.Data.DataColumn Column
		{
			get{ return this._column; }
		}
		#endregion //Column

		#region ComponentType

		/// <summary>
		/// Gets the type of the component this property is bound to.
		/// </summary>
		/// <value>The type of the component.</value>
		public override Type ComponentType
		{
			get{ return typeof( System.Data.DataRow ); }
		}
		#endregion //ComponentType

		#region CanResetValue

		/// <summary>
		/// Returns whether resetting an object changes its value.
		/// </summary>
		/// <param name="component">The component to test for reset capability.</param>
		/// <returns><br></br><see langword="true"/>&nbsp;if resetting the component changes its value; otherwise, <see langword="false"/>.</returns>
		public override bool CanResetValue( object component )
		{
			return false;
		}
		#endregion //CanResetValue

		#region DisplayName

		/// <summary>
		/// Gets the name that can be displayed in a window, such as a Properties window.
		/// </summary>
		/// <value></value>
		/// <returns>The name to display for the property.</returns>
		public override string DisplayName
		{
			get
			{
				string caption = _column.Caption;

				// An empty caption counts as missing, so the column name is shown instead.
				if ( caption != null && caption.Length > 0 )
					return caption;

				return this._column.ColumnName;
			}
		}
		#endregion //DisplayName

		#region GetValue

		/// <summary>
		/// Gets the current value of the property on a component.
		/// </summary>
		/// <param name="component">The component with the property for which to retrieve the value.</param>
		/// <returns>The value of a property for a given component.</returns>
		public override object GetValue( object component )
		{
			System.Data.DataRow row = GetRow( component );
            // A null stored in the column comes back as DBNull.Value, not null.
            return row[this._column];
		}

		/// <summary>
		/// Accepts either a DataRow or a DataRowView, in which case the view's underlying row is
		/// used. Anything else, including null, throws ArgumentException.
		/// </summary>
		private static System.Data.DataRow GetRow( object component )
		{
			System.Data.DataRow row = component as System.Data.DataRow;

			if ( row == null )
			{
				System.Data.DataRowView rowView = component as System.Data.DataRowView;

				if ( rowView != null )
					row = rowView.Row;
			}

			if ( row == null )
				throw new ArgumentException(SR.GetString("LE_ArgumentException_1") );

			return row;
		}
		#endregion //GetValue

		#region PropertyType

		/// <summary>
		/// Gets the type of the property.
		/// </summary>
		/// <value></value>
		/// <returns>A <see cref="System.Type"/> that represents the type of the property value.</returns>
		public override Type PropertyType
		{
			get{ return this._column.DataType; }
		}
		#endregion //PropertyType

		#region ResetValue

		/// <summary>
		/// Resets the value for this property of the specified component.
		/// </summary>
		/// <param name="component">The component with the property value to reset</param>
		public override void ResetValue( object component )
		{
			
		}
		#endregion //ResetValue

		#region ShouldSerializeValue

		/// <summary>
		/// Determines a value indicating whether the value of the specified component's property
		/// should be persisted.
		/// </summary>
		/// <param name="component">The component with the property to be examined for persistence.</param>
		/// <returns>
		/// <c>true</c> if the property should be persisted; otherwise, <c>false</c>.
		/// </returns>
		public override bool ShouldSerializeValue(object component)
		{
			return false;
		}
		#endregion //ShouldSerializeValue

		#region IsBrowsable

		/// <summary>
		/// Gets a value indicating whether this member should be visible in a PropertyGrid.
		/// </summary>
		/// <returns><br></br>true if the member is a browsable member; otherwise, false. The default is true.</returns>
		public override bool IsBrowsable
		{
			get
			{
				// Columns mapped as hidden are never browsable, whatever the base attributes say.
				return this._column.ColumnMapping != System.Data.MappingType.Hidden && base.IsBrowsable;
			}
		}
		#endregion //IsBrowsable

		#region IsReadOnly

		/// <summary>
		/// Gets a value that indicates whether this property is read-only.
		/// </summary>
		/// <value></value>
		/// <returns>
		/// <br></br><see langword="true"/>&nbsp;if the property is read-only; otherwise, <see langword="false"/>.
		/// </returns>
		public override bool IsReadOnly
		{
			get{ return this._column.ReadOnly; }
		}
		#endregion //IsReadOnly

		#region SetValue
		/// <summary>
		/// Sets the value of the component to a different value.
		/// </summary>
		/// <param name="component">The component with the property value that is to be set.</param>
		/// <param name="value">The new value.</param>
		public override void SetValue(object component, object value)
		{
			System.Data.DataRow row = GetRow( component );

			// Writes go through the DataRow indexer, so the column's type, read-only and
			// constraint checks apply there.
			row[this._column] = value;
		}
		#endregion //SetValue
		#endregion //Base Class Overrides
	}
	#endregion //DataColumnPropertyDescriptor Class

	#region ValuePropertyDescriptor Class

	/// <summary>
	/// A PropertyDescriptor for a raw data item.
	/// </summary>
	/// <seealso cref="System.ComponentModel.PropertyDescriptor"/>
	public class ValuePropertyDescriptor : System.ComponentModel.PropertyDescriptor
	{
		#region Members

		private Type _type;

		#endregion //Members

		#region Constructor

		/// <summary>
		/// Initializes a new instance of the <see cref="ValuePropertyDescriptor"/> class.
		/// </summary>
		/// <param name="type">The type of item that this PropertyDescriptor is for.</param>
		/// <param name="name">The name.</param>
		public ValuePropertyDescriptor(Type type, string name)
			: base( name, null )
		{
			this._type = type;
		}
		#endregion //Constructor

		#region Overrides

		#region ComponentType

		/// <summary>
		/// Gets the type of the component this property is bound to.
		/// </summary>
		/// <value>The type of the component.</value>
		public override Type ComponentType
		{
			get { return this._type; }
		}
		#endregion //ComponentType

		#region CanResetValue

		/// <summary>
		/// Returns whether resetting an object changes its value.
		/// </summary>
		/// <param name="component">The component to test for reset capability.</param>
		/// <returns>
		/// true if resetting the component changes its value; otherwise, false.
		/// </returns>
		public override bool CanResetValue(object component)
		{
			return false;
		}
		#endregion //CanResetValue

		#region GetValue

		/// <summary>
		/// Gets the current value of the property on a component.
		/// </summary>
		/// <param name="component">The component with the property for which to retrieve the value.</param>
		/// <returns>The value of a property for a given component.</returns>
		public override object GetValue(object component)
		{
			// The data item itself is the property value, which suits lists of plain values such
			// as strings or numbers.
			return component;
		}
		#endregion //GetValue

		#region PropertyType

		/// <summary>
		/// Gets the type of the property.
		/// </summary>
		/// <value>
		/// A <see cref="Type"/> that represents the type of the property value.
		/// </value>
		public override Type PropertyType
		{
			get { return this._type; }
		}
		#endregion //PropertyType

		#region ResetValue

		/// <summary>
		/// Resets the value for this property of the specified component.
		/// </summary>
		/// <param name="component">The component with the property value to reset</param>
		public override void ResetValue(object component)
		{

		}
		#endregion //ResetValue

		#region ShouldSerializeValue

		/// <summary>
		/// Determines a value indicating whether the value of the specified component's property
		/// should be persisted.
		/// </summary>
		/// <param name="component">The component with the property to be examined for persistence.</param>
		/// <returns>
		/// true if the property should be persisted; otherwise, false.
		/// </returns>
		public override bool ShouldSerializeValue(object component)
		{
			// Unlike the other descriptors here, the raw value is always reported as worth
			// persisting.
			return true;
		}
		#endregion //ShouldSerializeValue

		#region IsReadOnly

		/// <summary>
		/// Gets a value that indicates whether this property is read-only.
		/// </summary>
		/// <value>
		/// true if the property is read-only; otherwise, false.
		/// </value>
		public override bool IsReadOnly
		{
			get { return true; }
		}
		#endregion //IsReadOnly

		#region IsReadOnlyList
		/// <summary>
		/// Gets a value that indicates whether this property is read-only due to the underlying collection being a read-only list.
		/// </summary>
		/// <param name="sourceList">The list.</param>
		public bool IsReadOnlyList(IEnumerable sourceList)
		{
			// A source that is not an IList cannot be edited through this descriptor and so counts
			// as read-only.
			var sourceListAsCollection = sourceList as IList;

			return sourceListAsCollection == null || sourceListAsCollection.IsReadOnly;
		}
		#endregion // IsReadOnlyList

		#region SetValue
		/// <summary>
		/// Sets the value of the component to a different value.
		/// </summary>
		/// <param name="dataitem">The component with the property value that is to be set.</param>
		/// <param name="value">The new value.</param>
		public override void SetValue(object dataitem, object value)
		{
			// nothing to do - property is read-only
		}
		#endregion //SetValue
		#endregion //Overrides
	}
	#endregion //ValuePropertyDescriptor Class

	#region XmlNodePropertyDescriptor Class

	/// <summary>
	/// A PropertyDescriptor for an XML node.
	/// </summary>
	public class XmlNodePropertyDescriptor : PropertyDescriptor
	{
		#region Members

		private Type _type;
		private System.Xml.Schema.IXmlSchemaInfo _schema;
		private bool _isReadOnly;
		private bool _isAttribute;
		private bool _useInnerText;
		private string _displayName;

		#endregion //Members	
    
		#region Constructor

		internal XmlNodePropertyDescriptor(string name)
			: this(name, name, false)
		{
		}

		/// <summary>
		/// With treatAsList the value is the list of all matching child elements. Otherwise it is
		/// the inner text of the component node. Either way the property is read-only and its
		/// display name is the local name.
		/// </summary>
		internal XmlNodePropertyDescriptor(string name, string localName, bool treatAsList)
			: base(name, null)
		{
			// Name-based descriptors carry no schema and leave _isAttribute false, so reads look
			// at child elements before attributes.
			_isReadOnly = true;

			if (treatAsList)
			{
				_useInnerText = false;
				_type = typeof(IList);
			}
			else
			{
				_useInnerText = true;
				_type = typeof(string);
			}

			_displayName = localName;
		}

		/// <summary>
		/// Initializes a new instance of the <see cref="XmlNodePropertyDescriptor"/> class.
		/// </summary>
		/// <param name="node">The node.</param>
		public XmlNodePropertyDescriptor(System.Xml.XmlNode node)
			: base(node.Name, null)
		{
			// The constructor records where the source node lives, attribute or element, so reads
			// and writes search that place first.
			_isAttribute = node is System.Xml.XmlAttribute;
			_isReadOnly = node.IsReadOnly;
            _schema = node.SchemaInfo;
			_displayName = node.LocalName;

			if (node.HasChildNodes)
			{
				// An element whose only child is text stays a scalar property. One child element,
				// or more than one child of any kind, makes the property an enumerable of child
				// nodes.
				if (node.ChildNodes.Count > 1 || node.ChildNodes.Count == 1 && node.FirstChild is System.Xml.XmlElement)
				{
					_type = typeof(IEnumerable);
					return;
				}
			}
			
			if (_schema != null)
			{
				// Schema typing is tried in order: the member type first, then the schema type.
				// Untyped nodes end up as string.
				if (_schema.MemberType != null && _schema.MemberType.Datatype != null)
					_type = _schema.MemberType.Datatype.ValueType;

				if (_type == null && _schema.SchemaType != null && _schema.SchemaType.Datatype != null)
					_type = _schema.SchemaType.Datatype.ValueType;
			}

			if (_type == null)
				_type = typeof(string);
		}

		#endregion //Constructor	
    
		#region Properties

		#region SchemaInfo
		/// <summary>
		/// Gets the <see cref="System.Xml.Schema.IXmlSchemaInfo"/> for the associated Xml data or null if the data is not based on a schema.
		/// </summary>
		public System.Xml.Schema.IXmlSchemaInfo SchemaInfo
		{
			get { return _schema; }
		}
		#endregion //SchemaInfo

		#endregion //Properties

		#region PropertyDescriptor overrides

		#region ComponentType

		/// <summary>
		/// Gets the type of the component this property is bound to.
		/// </summary>
		/// <value>The type of the component.</value>
		public override Type ComponentType { get { return typeof(System.Xml.XmlNode); } }

		#endregion //ComponentType

		#region CanResetValue

		/// <summary>
		/// Returns whether resetting an object changes its value.
		/// </summary>
		/// <param name="component">The component to test for reset capability.</param>
		/// <returns>
		/// true if resetting the component changes its value; otherwise, false.
		/// </returns>
		public override bool CanResetValue(object component)
		{
			return false;
		}
		#endregion //CanResetValue

		#region DisplayName

		/// <summary>
		/// Gets the name that can be displayed in a window, such as a Properties window.
		/// </summary>
		/// <value></value>
		/// <returns>The name to display for the property.</returns>
		public override string DisplayName { get { return _displayName; } }

		#endregion //DisplayName	

		#region GetValue

		/// <summary>
		/// Gets the current value of the property on a component.
		/// </summary>
		/// <param name="component">The component with the property for which to retrieve the value.</param>
		/// <returns>
		/// The value of a property for a given component.
		/// </returns>
		public override object GetValue(object component)
		{
			var node = component as System.Xml.XmlNode;

			if (node == null)
				throw new ArgumentException(SR.GetString("LE_ArgumentException_2"));

			// Results that are already objects, such as a list of nodes or a child node
			// collection, are returned as they are. Only string or null results go on to type
			// conversion.
			object result = GetValueInternal(node, true);

			var resultString = result as string;

			if ( result != null && resultString == null )
				return result;

			// A string-typed descriptor returns the text unchanged, including null when nothing
			// was found.
			if ( this._type == typeof( string ) )
				return resultString;

			if ( string.IsNullOrEmpty( resultString ) )
				return null;

			// The XmlConvert parsers expect XML schema lexical forms. For example, "1" and "true"
			// both yield true for bool, and dates keep their kind and offset through
			// RoundtripKind.
			if ( this._type == typeof( bool ) )
				return System.Xml.XmlConvert.ToBoolean( resultString );

			if ( this._type == typeof( byte ) )
				return System.Xml.XmlConvert.ToByte( resultString );

			if ( this._type == typeof( char ) )
				return System.Xml.XmlConvert.ToChar( resultString );

			if ( this._type == typeof( DateTime ) )
				return System.Xml.XmlConvert.ToDateTime( resultString, System.Xml.XmlDateTimeSerializationMode.RoundtripKind );

			if ( this._type == typeof( decimal ) )
				return System.Xml.XmlConvert.ToDecimal( resultString );
			
			if ( this._type == typeof( double ) )
				return System.Xml.XmlConvert.ToDouble( resultString );

			if ( this._type == typeof( Guid ) )
				return System.Xml.XmlConvert.ToGuid( resultString );

			if ( this._type == typeof( short ) )
				return System.Xml.XmlConvert.ToInt16( resultString );

			if ( this._type == typeof( int ) )
				return System.Xml.XmlConvert.ToInt32( resultString );
			
			if ( this._type == typeof( long ) )
				return System.Xml.XmlConvert.ToInt64( resultString );

			if ( this._type == typeof( sbyte ) )
				return System.Xml.XmlConvert.ToSByte( resultString );

			if (this._type == typeof(float))
				return System.Xml.XmlConvert.ToSingle(resultString);
			
			if ( this._type == typeof( TimeSpan ) )
				return System.Xml.XmlConvert.ToTimeSpan( resultString );

			if ( this._type == typeof( ushort ) )
				return System.Xml.XmlConvert.ToUInt16( resultString );
			
			if (this._type == typeof(uint))
				return System.Xml.XmlConvert.ToUInt32(resultString);
			
			if (this._type == typeof(ulong))
				return System.Xml.XmlConvert.ToUInt64(resultString);

			// The exact type checks must come before this fallback. IConvertible parsing with no
			// format provider would not read the XML formats handled above.
			Type iConvertibleType = typeof(System.IConvertible);

			if ( iConvertibleType.IsAssignableFrom(this._type))
			{
				System.IConvertible iCon = resultString;

				return iCon.ToType(this._type, null);				
			}

			return resultString;
		}

		#endregion //GetValue

		#region PropertyType

		/// <summary>
		/// Gets the type of the property.
		/// </summary>
		/// <value>
		/// A <see cref="Type"/> that represents the type of the property value.
		/// </value>
		public override Type PropertyType
		{
			get { return _type; }
		}

		#endregion //PropertyType

		#region ResetValue

		/// <summary>
		/// Resets the value for this property of the specified component.
		/// </summary>
		/// <param name="component">The component with the property value to reset</param>
		public override void ResetValue(object component)
		{
		}
		#endregion //ResetValue	
    
		#region ShouldSerializeValue

		/// <summary>
		/// Determines a value indicating whether the value of the specified component's property
		/// should be persisted.
		/// </summary>
		/// <param name="component">The component with the property to be examined for persistence.</param>
		/// <returns>
		/// true if the property should be persisted; otherwise, false.
		/// </returns>
		public override bool ShouldSerializeValue(object component)
		{
			return false;
		}
		#endregion //ShouldSerializeValue

		#region IsReadOnly

		/// <summary>
		/// Gets a value that indicates whether this property is read-only.
		/// </summary>
		/// <value>
		/// true if the property is read-only; otherwise, false.
		/// </value>
		public override bool IsReadOnly { get { return _isReadOnly; } }

		#endregion //IsReadOnly

		#region SetValue

		/// <summary>
		/// Sets the value of the component to a different value.
		/// </summary>
		/// <param name="component">The component with the property value that is to be set.</param>
		/// <param name="value">The new value.</param>
		public override void SetValue(object component, object value)
		{
			var node = component as System.Xml.XmlNode;

			if (node == null)
				throw new ArgumentException(SR.GetString("LE_ArgumentException_2"));

			// Descriptors that read the whole inner text of the component cannot write it back,
			// even when IsReadOnly reports otherwise.
			if (_useInnerText)
				throw new System.Data.ReadOnlyException();

			string text = value as string;

			// Values are written in XML's canonical text form so that GetValue can parse them back
			// with XmlConvert. For example, true becomes "true" and a double keeps invariant
			// formatting. Types not listed fall back to ToString, and a null value stays null.
			if (value != null && text == null)
			{
				if (value is bool)
					text = System.Xml.XmlConvert.ToString((bool)value);
				else if (value is byte)
					text = System.Xml.XmlConvert.ToString((byte)value);
				else if (value is char)
					text = System.Xml.XmlConvert.ToString((char)value);
				else if (value is DateTime)
					text = System.Xml.XmlConvert.ToString((DateTime)value, System.Xml.XmlDateTimeSerializationMode.RoundtripKind);
				else if (value is decimal)
					text = System.Xml.XmlConvert.ToString((decimal)value);
				else if (value is double)
					text = System.Xml.XmlConvert.ToString((double)value);
				else if (value is Guid)
					text = System.Xml.XmlConvert.ToString((Guid)value);
				else if (value is short)
					text = System.Xml.XmlConvert.ToString((short)value);
				else if (value is int)
					text = System.Xml.XmlConvert.ToString((int)value);
				else if (value is long)
					text = System.Xml.XmlConvert.ToString((long)value);
				else if (value is sbyte)
					text = System.Xml.XmlConvert.ToString((sbyte)value);
				else if (value is float)
					text = System.Xml.XmlConvert.ToString((float)value);
				else if (value is TimeSpan)
					text = System.Xml.XmlConvert.ToString((TimeSpan)value);
				else if (value is ushort)
					text = System.Xml.XmlConvert.ToString((ushort)value);
				else if (value is uint)
					text = System.Xml.XmlConvert.ToString((uint)value);
				else if (value is ulong)
					text = System.Xml.XmlConvert.ToString((ulong)value);
				else
					text = value.ToString();
			}

			SetValueInternal(node, text, true);
		}

		#endregion //SetValue

		#endregion //PropertyDescriptor overrides

		#region Methods

		#region GetValueInternal
		private object GetValueInternal(System.Xml.XmlNode node, bool useDefaultSource)
		{
			// Only descriptors built from a name alone without list treatment set this flag. They
			// read the whole text of the component node itself, not of a named child or attribute.
			if (_useInnerText)
				return node.InnerText;

			// The first pass looks where the source node was found: attributes for a descriptor
			// made from an attribute, child elements otherwise. A miss retries once on the other
			// side with useDefaultSource false. That second pass returns null on a miss, so the
			// recursion never goes deeper than one level.
			bool useRealNode = useDefaultSource ? _isAttribute : !_isAttribute;

			if (useRealNode)
			{
				var childNode = node.Attributes.GetNamedItem(this.Name);

				if (childNode == null)
				{
					if (useDefaultSource)
						return GetValueInternal(node, false);

					return null;
				}

				return childNode.InnerText;
			}
			else
			{
				// For a list-typed descriptor every child with a matching name is collected. The
				// list is returned even when empty, so list lookups never fall back to attributes.
				List<System.Xml.XmlNode> list = _type == typeof(IList) ? new List<System.Xml.XmlNode>() : null;

				for (var child = node.FirstChild; child != null; child = child.NextSibling)
				{
					if (child.Name == this.Name)
					{
						if (list != null)
							list.Add(child);
						else
						{
							// When the node was built with several children or an element child,
							// the value is the child collection of the first matching child, not
							// its text.
							if (_type == typeof(IEnumerable))
								return child.ChildNodes;

							// Only the first matching child is read; later siblings with the same
							// name are ignored.
							return child.InnerText;
						}
					}
				}

				if (list != null)
					return list;

				if (useDefaultSource)
					return GetValueInternal(node, false);

				return null;
			}
		}
		#endregion //GetValueInternal
		    
		#region SetValueInternal

		private void SetValueInternal(System.Xml.XmlNode node, string text, bool useDefaultSource)
		{
			// The same source order as GetValueInternal applies, so a write lands on the node a
			// read would have found.
			bool useRealNode = useDefaultSource ? _isAttribute : !_isAttribute;
			System.Xml.XmlNode nodeToSet = null;

			string originalText = null;

			if (useRealNode)
				nodeToSet = node.Attributes.GetNamedItem(this.Name);
			else
			{
				for (var child = node.FirstChild; child != null; child = child.NextSibling)
				{
					if (child.Name == this.Name)
					{
						nodeToSet = child;
						break;
					}
				}
			}

			// When neither an attribute nor a child matches after both passes, the write is
			// silently dropped.
			if (nodeToSet == null)
			{
				if (useDefaultSource)
					SetValueInternal(node, text, false);

				return;
			}

			if (nodeToSet != null)
			{
				try
				{
					// The old text is captured first so the catch block can put it back if
					// assigning or validating throws.
					originalText = nodeToSet.InnerText;
					nodeToSet.InnerText = text;

					// Validation runs only when the owning document has schemas loaded; otherwise
					// any text is accepted.
					if (nodeToSet.OwnerDocument != null && nodeToSet.OwnerDocument.Schemas.Count > 0)
						nodeToSet.OwnerDocument.Validate(new System.Xml.Schema.ValidationEventHandler(OnValidateChild), nodeToSet);
				}
				catch
				{
					// restore the original value
					nodeToSet.InnerText = originalText;
					throw;
				}
			}
		}

		/// <summary>
		/// Validation problems are turned into exceptions so that SetValueInternal restores the
		/// original text and rethrows.
		/// </summary>
		private void OnValidateChild(object sender, System.Xml.Schema.ValidationEventArgs e)
		{
			throw e.Exception;
		}

		#endregion //SetValueInternal
    
		#endregion //Methods
	}
	#endregion //XmlNodePropertyDescriptor Class
}
