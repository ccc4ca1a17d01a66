/*
 * Builds and holds an ordered list of JSONProperty entries, each pairing a column name and data
 * type with a CPList path of JSONPathElement steps. The convenience Add methods build a one- or
 * two-step path from their arguments and pass it to AddPathProperty or AddDateTimePathProperty.
 * Those create the property, append it and return it so callers can set further fields. Lookups
 * scan the list in order and match on Name.
 */
using System.Collections.Generic;

using Infragistics;
using Infragistics.ReportPlus.DashboardModel;


namespace Infragistics.ReportPlus.DataLayer.Providers.JSON
{
	public class JSONPropertiesMapping
	{
		/// <summary>
		/// Declared as List&lt;object&gt;, but every Add method here appends only JSONProperty,
		/// which the typed foreach loops in the lookups depend on; anything else put in through
		/// GetAllProperties would make them throw an InvalidCastException.
		/// </summary>
		List<object> properties;

		public JSONPropertiesMapping()
		{
			properties = new List<object>();
		}

		/// <summary>
		/// Appends the instance as given, with no duplicate-name check, so a later lookup by name
		/// finds the earliest entry.
		/// </summary>
		public void AddProperty(JSONProperty property)
		{
			properties.Add(property);
		}

		public JSONProperty AddProperty(string propertyName, DashboardDataType type)
		{
			CPList path = new CPList();
			path.Add(new JSONPathElement(propertyName));

			return AddPathProperty(path, propertyName, false, type);
		}

		/// <summary>
		/// Needs its own name because AddProperty(string, string, DashboardDataType) already uses
		/// that parameter shape for an attribute name.
		/// </summary>
		public JSONProperty AddPropertyLabeled(string propertyName, string label, DashboardDataType type)
		{
			CPList path = new CPList();
			path.Add(new JSONPathElement(propertyName));

			return AddPathProperty(path, propertyName, label, false, type);
		}

		public JSONProperty AddDateTimeProperty(string propertyName, string label, string dateFormat)
		{
			CPList path = new CPList();
			path.Add(new JSONPathElement(propertyName));

			return AddDateTimePathProperty(path, propertyName, label, false, dateFormat);
		}

		/// <summary>
		/// The path follows attributeName while Name is propertyName, so a JSON key can be exposed
		/// under another column name, e.g. key "first_name" shown as "FirstName".
		/// </summary>
		public JSONProperty AddProperty(string propertyName, string attributeName, DashboardDataType type)
		{
			CPList path = new CPList();
			path.Add(new JSONPathElement(attributeName));

			return AddPathProperty(path, propertyName, false, type);
		}

		/// <summary>
		/// Two-step path: an element built from arrayName, fieldName and fieldValue, followed by
		/// attributeName as the second step.
		/// </summary>
		public JSONProperty AddArrayPropertyByField(string propertyName, string arrayName, string fieldName, string fieldValue, string attributeName, DashboardDataType type)
		{
			CPList path = new CPList();
			path.Add(new JSONPathElement(arrayName, fieldName, fieldValue));
			path.Add(new JSONPathElement(attributeName));

			return AddPathProperty(path, propertyName, false, type);
		}

		public JSONProperty AddArrayPropertyByField(string propertyName, string arrayName, string fieldName, string fieldValue, DashboardDataType type)
		{
			CPList path = new CPList();
			path.Add(new JSONPathElement(arrayName, fieldName, fieldValue));
			path.Add(new JSONPathElement(propertyName));

			return AddPathProperty(path, propertyName, false, type);
		}

		public JSONProperty AddArrayPropertyByIndex(string propertyName, string arrayName, int index, string attributeName, DashboardDataType type)
		{
			CPList path = new CPList();
			path.Add(new JSONPathElement(arrayName, index, attributeName));

			return AddPathProperty(path, propertyName, false, type);
		}

		public JSONProperty AddArrayPropertyByIndex(string propertyName, string arrayName, int index, DashboardDataType type)
		{
			CPList path = new CPList();
			path.Add(new JSONPathElement(arrayName, index, propertyName));

			return AddPathProperty(path, propertyName, false, type);
		}

		/// <summary>
		/// Linear scan that returns the first property whose Name equals name, or null when nothing
		/// matches or the list is empty.
		/// </summary>
		public JSONProperty GetPropertyWithName(string name)
		{
			foreach (JSONProperty p in properties)
				if (p.Name == name)
					return p;

			return null;
		}

		public bool ContainsProperty(string name)
		{
			foreach (JSONProperty p in properties)
				if (name == p.Name)
					return true;

			return false;
		}

		/// <summary>
		/// Returns the internal list itself, not a copy, so a caller's changes alter this mapping.
		/// </summary>
		public List<object> GetAllProperties()
		{
			return properties;
		}

		/// <summary>
		/// The unlabeled Add methods above all end here; the property is appended last, keeping
		/// insertion order, and IsSelectable comes from the caller (false from every convenience
		/// method).
		/// </summary>
		public JSONProperty AddPathProperty(CPList path, string name, bool selectable, DashboardDataType type)
		{
			JSONProperty p = new JSONProperty();
			p.Path = path;
			p.Type = type;
			p.Name = name;
			p.IsSelectable = selectable;

			properties.Add(p);

			return p;
		}

		public JSONProperty AddPathProperty(CPList path, string name, string label, bool selectable, DashboardDataType type)
		{
			JSONProperty p = new JSONProperty();
			p.Path = path;
			p.Type = type;
			p.Name = name;
			p.Label = label;
			p.IsSelectable = selectable;

			properties.Add(p);

			return p;
		}

		public JSONProperty AddDateTimePathProperty(CPList path, string name, string label, bool selectable, string dateFormat)
		{
			JSONProperty p = new JSONProperty();
			p.Path = path;
			p.Type = DashboardDataType.DateTime;
			p.Name = name;
			p.Label = label;
			p.DateTimeFormat = dateFormat;
			p.IsSelectable = selectable;

			properties.Add(p);

			return p;
		}
	}
}
