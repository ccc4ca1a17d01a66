/*
 * Turns requested fields into a tree of ODataEntityQuery nodes and a JSONPropertiesMapping that
 * places each field in the JSON response. ProcessQuery must run first. It picks property paths
 * from the selected fields, a custom query, or all Edm-typed properties, and walks each
 * dot-separated path through complex and navigation properties. Version-specific subclasses read
 * the tree through GetQueryTree to produce select and expand values. They also rewrite
 * function-import URLs, serializing parameters with SerializeFunctionParamValue.
 */
using System;
using System.Collections.Generic;
using System.Text;
using Infragistics;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Providers.JSON;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
    public abstract class ODataQueryBuilder
    {
        private ODataServiceMetadata _metadata;
        private ODataValueSerializer _valueSerializer;

        private ODataEntityQuery _rootEntityQuery;
        private JSONPropertiesMapping _propertiesMapping;

        public CPDictionary QueryParameters { get; private set; }

        public ODataQueryBuilder(ODataServiceMetadata metadata, ODataValueSerializer valueSerializer)
        {
            _metadata = metadata;
            _valueSerializer = valueSerializer;

            _rootEntityQuery = null;
            _propertiesMapping = null;
            QueryParameters = new CPDictionary();
        }

        /// <summary>
        /// Returns null until ProcessQuery has run; each later call replaces the tree.
        /// </summary>
        protected ODataEntityQuery GetQueryTree()
        {
            return _rootEntityQuery;
        }

        /// <summary>
        /// Null until ProcessQuery has run. GetJSONClient assigns it to the client only when there
        /// is no open-type analyzer.
        /// </summary>
        public JSONPropertiesMapping GetPropertiesMapping()
        {
            return _propertiesMapping;
        }

        public void ProcessQuery(ODataBaseType entityType, List<Field> selectedFields, EntitiesQuery entitiesQuery)
        {
            List<String> selectedProperties = ResolveSelectedProperties(entityType, selectedFields, entitiesQuery);
            ProcessProperties(entityType, selectedProperties);
        }

        public abstract string GetSelectValue();
        public abstract string GetExpandValue();

        public abstract string ProcessFunctionImport(string entityUrl, ODataFunctionImport functionImport, NativeTypedDictionary parameters, DataLayerErrorBlock errorHandler);

        /// <summary>
        /// Selected fields take precedence, then the custom query, then every Edm-typed property;
        /// an empty selectedFields list falls through. For a custom field with Path [Customer,
        /// Address] and Name City, the loop yields "Customer.Address.City".
        /// </summary>
        private List<String> ResolveSelectedProperties(ODataBaseType entityType, List<Field> selectedFields, EntitiesQuery customQuery)
        {
            List<String> selectedProperties = null;

            if (selectedFields != null && selectedFields.Count > 0)
            {
                selectedProperties = WebBasedProvidersUtility.GetFieldNames(selectedFields);
            }
            else if (customQuery != null)
            {
                selectedProperties = new List<string>();

                for (int i = 0; i < customQuery.SelectedFields.Count; i++)
                {
                    EntitiesQueryField entitiesQueryField = customQuery.SelectedFields[i];

                    StringBuilder propertyNameBuilder = new StringBuilder();
                    foreach (string path in entitiesQueryField.Path)
                    {
                        propertyNameBuilder.Append(path);
                        propertyNameBuilder.Append(".");
                    }

                    propertyNameBuilder.Append(entitiesQueryField.Name);

                    selectedProperties.Add(NativeDataLayerUtility.GetStringFromBuilder(propertyNameBuilder));
                }
            }
            else // No fields are selected, so read all the properties
            {
                selectedProperties = new List<String>();

                for(int i = 0; i < entityType.Properties.Count; i++)
                {
                    ODataProperty property = (ODataProperty)entityType.Properties[i];

                    if(property.IsEdmType())
                    {
                        selectedProperties.Add(property.Name);
                    }
                }
            }

            return selectedProperties;
        }

        /// <summary>
        /// Each call starts a fresh mapping and root node. The root is unnamed, and its flag
        /// records whether the queried type is complex.
        /// </summary>
        private void ProcessProperties(ODataBaseType entityType, List<String> selectedProperties)
        {
            _propertiesMapping = new JSONPropertiesMapping();

            _rootEntityQuery = new ODataEntityQuery("", entityType is ODataComplexType);

            foreach(string property in selectedProperties)
            {
                var propertyPath = new List<String>();
                foreach (string propertyElement in NativeStringUtility.Split(property, "."))
                {
                    propertyPath.Add(propertyElement);
                }
                
                ProcessProperty(_rootEntityQuery, entityType, propertyPath, null);
            }
        }

        /// <summary>
        /// Consumes propertyPath[0] and removes it before recursing into complex or navigation
        /// types, so the list shrinks with each level. A name matching neither kind of property
        /// adds nothing. For example, "Customer.Name" with Customer as a navigation property
        /// creates a non-complex child node "Customer" holding Name, mapped as field
        /// "Customer.Name".
        /// </summary>
        private void ProcessProperty(ODataEntityQuery entity, ODataBaseType entityType, List<String> propertyPath, String namePrefix)
        {
            String propertyName = propertyPath[0];
            ODataProperty property = entityType.PropertyByName(propertyName);

            if(property != null)
            {
                // An Edm property ends the walk at this level, and the field is added with the
                // prefix built so far.
                if (property.IsEdmType())
                {
                    entity.AddProperty(property.Name);

                    AddPropertyMapping(property, namePrefix);
                }
                else
                {
                    ODataComplexType complexType = _metadata.GetComplexType(property.Type);

                    if(complexType != null)
                    {
                        // An existing child node is reused, so sibling fields under the same
                        // complex property share one node.
                        ODataEntityQuery childEntityQuery = entity.GetChildEntityByName(propertyName);

                        if(childEntityQuery == null)
                        {
                            childEntityQuery = new ODataEntityQuery(propertyName, true);
                            entity.AddChildEntity(childEntityQuery);
                        }

                        propertyPath.RemoveAt(0);
                        namePrefix = ConcatPrefix(namePrefix, ".", property.Name);
                        ProcessProperty(childEntityQuery, complexType, propertyPath, namePrefix);
                    }
                }
            }
            else if(entityType is ODataEntityType)
            {
                ODataBaseNavigationProperty navProperty = ((ODataEntityType)entityType).NavigationPropertyByName(propertyName);

                if(navProperty != null)
                {
                    // As with complex properties, sibling paths through one navigation property
                    // share one child node, which is marked non-complex.
                    ODataEntityQuery childEntityQuery = entity.GetChildEntityByName(propertyName);

                    if(childEntityQuery == null)
                    {
                        childEntityQuery = new ODataEntityQuery(propertyName, false);
                        entity.AddChildEntity(childEntityQuery);
                    }

                    // The recursion continues on the navigation property's target entity type,
                    // resolved from the metadata.
                    ODataEntityType childEntityType = _metadata.GetNavigationPropertyToEntityType(navProperty);

                    propertyPath.RemoveAt(0);
                    namePrefix = ConcatPrefix(namePrefix, ".", navProperty.Name);
                    ProcessProperty(childEntityQuery, childEntityType, propertyPath, namePrefix);
                }
            }
        }

        /// <summary>
        /// A null prefix returns str alone; ("Customer", ".", "Address") gives "Customer.Address".
        /// </summary>
        protected string ConcatPrefix(string prefix, string separator, string str)
        {
            if (prefix != null)
            {
                return prefix + separator + str;
            }
            return str;
        }

        /// <summary>
        /// The JSON path is the prefix elements followed by the property name, and the field name
        /// is the dotted form. For prefix "Customer.Address" and property City, this gives path
        /// [Customer, Address, City] and field "Customer.Address.City".
        /// </summary>
        private void AddPropertyMapping(ODataProperty property, String namePrefix)
        {
            CPList jsonPath = new CPList();
            string fieldName = null;

            if (namePrefix != null)
            {
                foreach(String prefixElement in NativeStringUtility.Split(namePrefix, "."))
                {
                    jsonPath.Add(new JSONPathElement(prefixElement));
                }

                fieldName = namePrefix + "." + property.Name;
            }
            else
            {
                fieldName = property.Name;
            }

            jsonPath.Add(new JSONPathElement(property.Name));
            DashboardDataType rootPropType = ODataMetadataParser.MapEdmTypeToDashboardDataType(property.Type);

            JSONProperty propMapping = _propertiesMapping.AddPathProperty(jsonPath, fieldName, true, rootPropType);
            propMapping.ProviderDataType = property.Type;

            // A date / time / dateTimeOffset format configuration is specified according to this syntax:
            // http://unicode.org/reports/tr35/tr35-6.html#Date_Format_Patterns
            // To be compatible with both OData version 3.0 and 4.0, we have to use the oldest format: version 3.0
            // V3.0 reference: http://msdn.microsoft.com/en-us/library/hh169207.aspx
            // V4.0 reference: http://docs.oasis-open.org/odata/odata-json-format/v4.0/os/odata-json-format-v4.0-os.html

            if (propMapping.ProviderDataType == "Edm.DateTime")
            {
                // This Edm.DateTime check comes before the general DateTime type check, so such
                // properties get the format without the offset part.
                propMapping.DateTimeFormat = "yyyy-MM-dd'T'HH:mm:ss";
            }
            else if (propMapping.Type == DashboardDataType.DateTime)
            {
                propMapping.DateTimeFormat = "yyyy-MM-dd'T'HH:mm:ssZZZZZ";
            }
            else if (propMapping.Type == DashboardDataType.Date)
            {
                propMapping.DateTimeFormat = "yyyy-MM-dd";
            }
            else if(propMapping.Type == DashboardDataType.Time)
            {
                propMapping.DateTimeFormat = "HH:mm:ss.SSS";
            }
        }

        /// <summary>
        /// Maps the parameter's Edm type to a dashboard type, then serializes the item parameter
        /// stored under the same name. Serializer errors go to errorHandler.
        /// </summary>
        protected string SerializeFunctionParamValue(ODataParameter param, NativeTypedDictionary dsiParameters, DataLayerErrorBlock errorHandler)
        {
            DashboardDataType dataType = ODataMetadataParser.MapEdmTypeToDashboardDataType(param.Type);

            return _valueSerializer.SerializeValue(dsiParameters.GetObjectValue(param.Name), dataType, errorHandler);
        }
    }
}
