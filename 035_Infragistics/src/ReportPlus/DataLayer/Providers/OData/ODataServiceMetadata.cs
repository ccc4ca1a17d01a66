/*
 * Stores parsed OData metadata in per-kind lists and answers lookups by qualified name. Each
 * lookup first turns the string into an ODataQualifiedName, splitting at the last dot and
 * replacing an alias namespace with its registered one. It then returns the first element in
 * insertion order that matches. The version number decides how navigation properties are followed:
 * through association roles below 4.0, and through the property's own type from 4.0 on. Aliases
 * are resolved at lookup time, so they must be added before the lookups that use them.
 */
using System;
using System.Collections.Generic;
using Infragistics;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	/**
	 * ODataServiceMetadata is the class in which all metadata is stored and the methods to perform
	 * the queries into the metadata model
	 */
	public class ODataServiceMetadata
	{
		private CPDictionary _aliasMapping;

		public List<Object> EntityContainers { get; private set; }

		private List<Object> _entityTypes;

		private List<Object> _complexTypes;

		private List<Object> _associations;

		private List<Object> _functions;

		public ODataEntityContainer DefaultEntityContainer { get; set; }

		public double ODataVersion { get; private set; }

		public ODataServiceMetadata(double version)
		{
			this._aliasMapping = new CPDictionary();
			this._entityTypes = new List<Object>();
			this._complexTypes = new List<Object>();
			this._associations = new List<Object>();
			this._functions = new List<Object>();
			this.EntityContainers = new List<Object>();
			this.ODataVersion = version;
		}

		public void AddAlias(string alias, string theNamespace)
		{
			this._aliasMapping[alias] = theNamespace;
		}

		public string GetNamespaceForAlias(string alias)
		{
			return (string)this._aliasMapping.Get(alias);
		}

		/// <summary>
		/// Entity types are searched before complex types, so an entity type wins when both share a
		/// name.
		/// </summary>
		public ODataBaseType GetType(string qualifiedName)
		{
			ODataBaseType type = this.GetEntityType(qualifiedName);
			if (type == null)
			{
				type = this.GetComplexType(qualifiedName);
			}

			return type;
		}

		public void AddEntityType(ODataEntityType entityType)
		{
			this._entityTypes.Add(entityType);
		}

		public List<Object> GetAllEntityTypes()
		{
			return this._entityTypes;
		}

		public ODataEntityType GetEntityType(string qualifiedName)
		{
			return (ODataEntityType) this.SearchQualifiedElementInList(qualifiedName, this._entityTypes);
		}

		public void AddComplexType(ODataComplexType complexType)
		{
			this._complexTypes.Add(complexType);
		}

		public List<Object> GetAllComplexTypes()
		{
			return this._complexTypes;
		}

		public ODataComplexType GetComplexType(string qualifiedName)
		{
			return (ODataComplexType)this.SearchQualifiedElementInList(qualifiedName, this._complexTypes);
		}

		public void AddAssociation(ODataAssociation association)
		{
			this._associations.Add(association);
		}

		public ODataAssociation GetAssociation(string qualifiedName)
		{
			return (ODataAssociation) this.SearchQualifiedElementInList(qualifiedName, this._associations);
		}

		public void AddFunction(ODataFunction function)
		{
			this._functions.Add(function);
		}

		public ODataFunction GetFunction(string qualifiedName)
		{
			return (ODataFunction) this.SearchQualifiedElementInList(qualifiedName, this._functions);
		}

		public void AddEntityContainer(ODataEntityContainer entityContainer)
		{
			this.EntityContainers.Add(entityContainer);
		}

		// Private Methods

		private ODataQualifiedElement SearchQualifiedElementInList(string qualifiedName, List<Object> list)
		{
			ODataQualifiedName qName = this.BuildQualifiedNameFromString(qualifiedName);

			for (int i = 0; i < list.Count; i++)
			{
				ODataQualifiedElement element = (ODataQualifiedElement)list[i];
				if (qName.MatchesQualifiedElement(element))
				{
					return element;
				}
			}
			return null;			
		}

		public bool IsVersion3
		{
			get
			{
				// Below 3.0 neither flag is true, yet navigation lookup still takes the
				// association branch because it tests only IsVersion4.
				return this.ODataVersion >= 3.0 && this.ODataVersion < 4.0;
			}
		}

		public bool IsVersion4
		{
			get
			{
				return this.ODataVersion >= 4.0;
			}
		}

		// Navigation property methods

		public ODataEntityType GetNavigationPropertyToEntityType(ODataBaseNavigationProperty navigationProperty)
		{
			// Each branch casts the property, so it must be the V4 class when ODataVersion is 4.0
			// or more and the V3 class otherwise.
			string typeString = null;
			if (this.IsVersion4)
			{
				ODataNavigationPropertyV4 navPropV4 = (ODataNavigationPropertyV4) navigationProperty;
				if (navPropV4.Type.StartsWith("Collection("))
				{
					// Drops the 11-character "Collection(" prefix and the closing parenthesis:
					// "Collection(NS.Order)" has length 20, so Substring(11, 8) gives "NS.Order".
					typeString = navPropV4.Type.Substring(11, navPropV4.Type.Length - 12);
				}
				else
				{
					typeString = navPropV4.Type;
				}
			}
			else
			{
				ODataNavigationPropertyV3 navPropV3 = (ODataNavigationPropertyV3) navigationProperty;
				ODataAssociation association = this.GetAssociation(navPropV3.Relationship);
				// The target is the end whose role equals ToRole; End1 is tested first, so it wins
				// if both ends share the role.
				if (association.End1.Role == navPropV3.ToRole)
				{
					typeString = association.End1.Type;
				}
				else if (association.End2.Role == navPropV3.ToRole)
				{
					typeString = association.End2.Type;
				}
			}

			return this.GetEntityType(typeString);
		}

		// Qualified name

		public ODataQualifiedName BuildQualifiedNameFromString(string qualifiedName)
		{
			string theNamespace = null;
			string name = null;

			// Example: "Self.Order" gives name "Order" and namespace "Self", which becomes the
			// registered namespace if "Self" is an alias. "A.B.Order" rebuilds namespace "A.B",
			// and "Order" keeps a null namespace.
			string[] aux = qualifiedName.Split('.');
			if (aux.Length <= 1)
			{
				theNamespace = null;
				name = qualifiedName;
			}
			else
			{
				name = aux[aux.Length - 1];
				theNamespace = aux[0];
				for (int i = 1; i < aux.Length - 1; i++)
				{
					theNamespace = theNamespace + "." + aux[i];
				}
			}

			if (theNamespace != null)
			{
				// The whole namespace is looked up as one alias; a namespace with no entry is kept
				// as written.
				String resolvedNamespace = this.GetNamespaceForAlias(theNamespace);
				if (resolvedNamespace != null)
				{
					theNamespace = resolvedNamespace;
				}
			}

			return new ODataQualifiedName(name, theNamespace);
		}
	}

	public class ODataQualifiedName
	{
		public string Name { get; private set; }

		public string Namespace { get; private set; }

		public ODataQualifiedName(string name, string theNamespace)
		{
			this.Name = name;
			this.Namespace = theNamespace;
		}

		/// <summary>
		/// A null namespace matches any element with the same name, so an unqualified lookup
		/// returns whichever such element was added first. The element's Namespace is compared as
		/// stored, with no alias resolution on that side, and string equality is ordinal and
		/// case-sensitive.
		/// </summary>
		public bool MatchesQualifiedElement(ODataQualifiedElement qElement)
		{
			if (this.Namespace != null)
			{
				return this.Namespace == qElement.Namespace && this.Name == qElement.Name;
			}
			else
			{
				return this.Name == qElement.Name;
			}
		}
	}
}
