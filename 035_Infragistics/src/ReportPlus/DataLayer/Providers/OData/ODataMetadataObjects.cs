/*
 * Holds the in-memory model of OData service metadata: properties, navigation properties,
 * associations, entity and complex types, entity sets, functions, function imports and entity
 * containers. Types keep their members in lists. Lookups by name fall back through the BaseType
 * chain, so inherited members resolve from a derived type. ExistPropertyPath walks a path of names
 * across this model, moving into complex types and through navigation properties with help from
 * ODataServiceMetadata. Function imports come in V3 and V4 variants that both answer
 * ResolveReturnType and ResolveParameters.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	/**
	 * Property
	 */
	public class ODataProperty
	{
		public string Name { get; private set; }

		public string Type { get; private set; }

		public ODataProperty(string name, string type)
		{
			this.Name = name;
			this.Type = type;
		}

		public bool IsEdmType()
		{
			// True for primitive names in the Edm namespace, such as "Edm.String"; names such as
			// "NS.Address" are left for complex-type lookup.
			return this.Type.StartsWith("Edm.");
		}
	}

	/**
	 * NavigationProperty V3
	 */
	public class ODataNavigationPropertyV3 : ODataBaseNavigationProperty
	{
		/// <summary>
		/// Qualified name of the ODataAssociation linking the two ends; ODataServiceMetadata
		/// resolves it and picks the end whose Role equals ToRole to find the target type.
		/// </summary>
		public string Relationship { get; private set; }

		public string ToRole { get; private set; }

		public string FromRole { get; private set; }

		public ODataNavigationPropertyV3(string name, string relationship, string toRole, string fromRole) : base(name)
		{
			this.Relationship = relationship;
			this.ToRole = toRole;
			this.FromRole = fromRole;
		}
	}

	/**
	 * NavigationProperty V4
	 */
	public class ODataNavigationPropertyV4 : ODataBaseNavigationProperty
	{
		/// <summary>
		/// Either a single qualified type name or one wrapped as "Collection(...)";
		/// ODataServiceMetadata strips the wrapper before looking the type up.
		/// </summary>
		public string Type { get; private set; }

		public string Partner { get; private set; }

		public ODataNavigationPropertyV4(string name, string type, string partner) : base(name)
		{
			this.Type = type;
			this.Partner = partner;
		}
	}

	/**
	 * Association
	 */
	public class ODataAssociation : ODataQualifiedElement
	{
		/// <summary>
		/// Navigation lookup compares a V3 property's ToRole with End1's role first, then with
		/// End2's.
		/// </summary>
		public ODataAssociationEnd End1 { get; private set; }

		public ODataAssociationEnd End2 { get; private set; }

		public ODataAssociation(string theNamespace, string name, ODataAssociationEnd end1, ODataAssociationEnd end2) : base(theNamespace, name)
		{
			this.End1 = end1;
			this.End2 = end2;
		}
	}

	/**
	 * AssociationEnd
	 */
	public class ODataAssociationEnd
	{
		public string Type { get; private set; }

		public string Role { get; private set; }

		public ODataMultiplicity Multiplicity { get; private set; }

		public ODataAssociationEnd(string type, string role, ODataMultiplicity multiplicity)
		{
			this.Type = type;
			this.Role = role;
			this.Multiplicity = multiplicity;
		}
	}

	/**
	 * BaseType
	 */
	public class ODataBaseType : ODataQualifiedElement
	{
		/// <summary>
		/// Holds only this type's own flag; the IsOpenType getter also checks the base chain.
		/// </summary>
		private bool _isOpenType;

		/// <summary>
		/// Lookups and IsOpenType walk BaseType, not this name, so inherited members are found only
		/// once BaseType is set.
		/// </summary>
		public string BaseTypeName { get; set; }

		public ODataBaseType BaseType { get; set; }

		/// <summary>
		/// The by-name lookups cast every entry to ODataProperty here, and to
		/// ODataBaseNavigationProperty in NavigationProperties.
		/// </summary>
		public List<Object> Properties { get; private set; }

		public List<Object> NavigationProperties { get; private set; }

		public bool OpenTypePropertiesAlreadyInfered { get; set; }

		public ODataBaseType(string theNamespace, string name) : base(theNamespace, name)
		{
			this._isOpenType = false;
			this.OpenTypePropertiesAlreadyInfered = false;
			this.Properties = new List<object>();
			this.NavigationProperties = new List<object>();
		}

		public void AddProperty(ODataProperty property)
		{
			this.Properties.Add(property);
		}

		/// <summary>
		/// Searches this type's own properties first, so a name redeclared on a derived type hides
		/// the base one. Only when nothing matches does it recurse into BaseType, and it returns
		/// null past the root.
		/// </summary>
		public ODataProperty PropertyByName(string name)
		{
			for (int i = 0; i < this.Properties.Count; i++)
			{
				ODataProperty prop = (ODataProperty)this.Properties[i];
				if (prop.Name == name)
				{
					return prop;
				}
			}
			if (this.BaseType != null)
			{
				return this.BaseType.PropertyByName(name);
			}
			return null;
		}

		public void AddNavigationProperty(ODataBaseNavigationProperty property)
		{
			this.NavigationProperties.Add(property);
		}

		public ODataBaseNavigationProperty NavigationPropertyByName(string name)
		{
			for (int i = 0; i < this.NavigationProperties.Count; i++)
			{
				ODataBaseNavigationProperty prop = (ODataBaseNavigationProperty) this.NavigationProperties[i];
				if (prop.Name == name)
				{
					return prop;
				}
			}
			if (this.BaseType != null)
			{
				return this.BaseType.NavigationPropertyByName(name);
			}
			return null;
		}

		/// <summary>
		/// Open if this type or any ancestor is marked open; setting false on a derived type does
		/// not clear an open ancestor.
		/// </summary>
		public bool IsOpenType
		{
			get
			{
				if (!_isOpenType && this.BaseType != null)
				{
					return this.BaseType.IsOpenType;
				}
				return _isOpenType;
			}
			set
			{
				this._isOpenType = value;
			}	
		}

		public bool ExistPropertyPath(CPList path, ODataServiceMetadata metadata)
		{
			return this.ExistPropertyPath(path, 0, metadata);
		}

		/// <summary>
		/// Each segment is tried first as a property, then as a navigation property. An Edm
		/// property succeeds only as the last segment. A complex-typed property or a navigation
		/// property continues at the next segment inside the complex type or the target entity
		/// type. A path that ends on one of those returns false, because the recursion finds no
		/// segment left. An empty path also returns false. Example: ["Customer","Address","City"]
		/// follows Customer, then Address, and is true if City is an Edm property there.
		/// </summary>
		protected bool ExistPropertyPath(CPList path, int index, ODataServiceMetadata metadata)
		{
			if (path.Count > index)
			{
				String propertyName = (String)path[index];
				ODataProperty prop = this.PropertyByName(propertyName);
				if (prop != null)
				{
					if (prop.IsEdmType() && path.Count == (index + 1))
					{
						return true;
					}
					// An Edm property with segments still left continues only if a complex type
					// carries that same qualified name.
					ODataComplexType complexType = metadata.GetComplexType(prop.Type);
					if (complexType != null)
					{
						return complexType.ExistPropertyPath(path, index + 1, metadata);
					}
				}
				else
				{
					ODataBaseNavigationProperty navProp = this.NavigationPropertyByName(propertyName);
					if (navProp != null)
					{
						ODataEntityType returnedEntityType = metadata.GetNavigationPropertyToEntityType(navProp);
						if (returnedEntityType != null)
						{
							return returnedEntityType.ExistPropertyPath(path, index + 1, metadata);
						}
					}
				}
			}

			return false;
		}
	}

	/**
	 * EntityType
	 */
	public class ODataEntityType : ODataBaseType
	{
		public List<string> KeyPropertyNames { get; private set; }

		public ODataEntityType(string theNamespace, string name) : base(theNamespace, name)
		{
			this.KeyPropertyNames = new List<string>();
		}	

		public void AddKey(string propertyName)
		{
			this.KeyPropertyNames.Add(propertyName);
		}
	}

	public class ODataEntitySet : ODataQualifiedElement
	{
		/// <summary>
		/// Kept as a qualified-name string, to be resolved through
		/// ODataServiceMetadata.GetEntityType.
		/// </summary>
		public string EntityType { get; private set; }

		public ODataEntitySet(string theNamespace, string name, string entityType) : base(theNamespace, name)
		{
			this.EntityType = entityType;
		}	
	}

	/**
	 * Function
	 */
	public class ODataFunction : ODataQualifiedElement
	{
		public List<Object> Parameters { get; private set; }

		public string ReturnType { get; private set; }

		public ODataFunction(string theNamespace, string name, string returnType) : base(theNamespace, name)
		{
			this.Parameters = new List<Object>();
			this.ReturnType = returnType;
		}

		public void AddParameter(ODataParameter parameter)
		{
			this.Parameters.Add(parameter);
		}
	}

	/**
	 * FunctionImport V4
	 */
	public class ODataFunctionImportV4 : ODataFunctionImport
	{
		public string FunctionQName { get; private set; }

		/// <summary>
		/// The return type and parameters are read from this linked function, so it has to be
		/// non-null when either Resolve method runs.
		/// </summary>
		public ODataFunction Function { get; private set; }

		public ODataFunctionImportV4(string theNamespace, string name, string functionQName, ODataFunction function) : base(theNamespace, name)
		{
			this.FunctionQName = functionQName;
			this.Function = function;
		}

		public override string ResolveReturnType()
		{
			return this.Function.ReturnType;
		}

		public override List<Object> ResolveParameters()
		{
			return this.Function.Parameters;
		}
	}

	/**
	 * FunctionImport V3
	 */
	public class ODataFunctionImportV3 : ODataFunctionImport
	{
		public string ReturnType { get; set; }

		/// <summary>
		/// V3 imports keep their own parameters. ResolveParameters returns this list itself, so
		/// callers share it.
		/// </summary>
		private List<object> _parameters;

		public ODataFunctionImportV3(string theNamespace, string name, string returnType) : base(theNamespace, name)
		{
			this.ReturnType = returnType;
			this._parameters = new List<object>();
		}

		public void AddParameter(ODataParameter parameter)
		{
			this._parameters.Add(parameter);
		}

		public override string ResolveReturnType()
		{
			return this.ReturnType;
		}

		public override List<Object> ResolveParameters()
		{
			return this._parameters;
		}
	}

	/**
	 * FunctionParameter
	 */
	public class ODataParameter : ODataProperty
	{
		public ODataParameterMode Mode { get; private set; }

		public bool IsNullable { get; private set; }

		public ODataParameter(string name, string type, ODataParameterMode mode, bool isNullable) : base(name, type)
		{
			this.Mode = mode;
			this.IsNullable = isNullable;
		}

		public bool IsInputParameter()
		{
			// Out-only parameters are excluded; both In and InOut count as inputs.
			return this.Mode == ODataParameterMode.ODataParameterModeIn || 
			this.Mode == ODataParameterMode.ODataParameterModeInOut;
		}
	}

	/**
	 * EntityContainer
	 */
	public class ODataEntityContainer : ODataQualifiedElement
	{
		public bool IsDefautEntityContainer { get; private set; }

		private List<Object> _entitySets;

		private List<Object> _functionImports;

		/// <summary>
		/// Used to resolve qualified-name strings, including aliases, in GetFunctionImport.
		/// </summary>
		[Weak]
		private ODataServiceMetadata _metadata;

		public ODataEntityContainer(string theNamespace, string name, bool isDefaultEntityContainer, ODataServiceMetadata metadata
		) : base(theNamespace, name)
		{
			this.IsDefautEntityContainer = isDefaultEntityContainer;
			this._entitySets = new List<object>();
			this._functionImports = new List<object>();
			this._metadata = metadata;
		}

		public void AddEntitySet(ODataEntitySet entitySet)
		{
			this._entitySets.Add(entitySet);
		}

		public void AddFunctionImport(ODataFunctionImport functionImport)
		{
			this._functionImports.Add(functionImport);
		}

		/// <summary>
		/// Returns the first import in insertion order that matches. A name with no dot matches on
		/// Name alone, whatever the import's namespace.
		/// </summary>
		public ODataFunctionImport GetFunctionImport(string qualifiedName)
		{
			ODataQualifiedName qName = this._metadata.BuildQualifiedNameFromString(qualifiedName);

			for (int i = 0; i < this._functionImports.Count; i++)
			{
				ODataFunctionImport func = (ODataFunctionImport) this._functionImports[i];
				if (qName.MatchesQualifiedElement(func))
				{
					return func;
				}
			}

			return null;
		}

		public List<Object> GetAllEntitySets()
		{
			return this._entitySets;
		}

		public List<Object> GetAllFunctionImports()
		{
			return this._functionImports;
		}
	}
}
