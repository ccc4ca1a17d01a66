/*
 * Loads an OData service's metadata document and turns its XML into an ODataServiceMetadata model
 * of entity and complex types, associations, functions and entity containers. A request first
 * resolves authentication, then goes through a shared in-memory cache keyed by service URL, whose
 * loader issues the HTTP request; the response headers of that request supply the protocol
 * version. Parse settles the version from those headers and the EDMX DataServices attributes, and
 * rejects anything outside 3.0 to 4.0. It then walks each Schema element, registering types before
 * linking base types and functions before the entity containers that refer to them. Static helpers
 * translate between Edm type names and dashboard data types in both directions.
 */
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Engine;

using Infragistics;
using System;
using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	/// <summary>
	/// Has no instance fields, only constants and a static cache, so every method works only from
	/// its arguments and one instance can serve several requests.
	/// </summary>
	public class ODataMetadataParser
	{

		// ODataVersion
		private const double ODATA_V4 = 4.0;
		private const double ODATA_V3 = 3.0;
		/// <summary>
		/// Zero means neither the headers nor the metadata reported a version; Parse treats any
		/// value greater than it as known.
		/// </summary>
		private const double ODATA_UNKNOWN_VERSION = 0.0;

		// Namespaces

		private const string NS_V3_EDMX = "http://schemas.microsoft.com/ado/2007/06/edmx";
		private const string NS_V3_METADATA = "http://schemas.microsoft.com/ado/2007/08/dataservices/metadata";

		/// <summary>
		/// Static, so all parser instances share one metadata cache; entries are keyed by service
		/// URL in the overload below.
		/// </summary>
		private static IObjectCacheStorage _cache = new InMemoryCacheStorage("OData Metadata");
		

		/// <summary>
		/// Resolves authentication info for the data source, then runs the cached lookup with it
		/// under a fresh TaskHandle that is registered on the caller's task through
		/// AddInternalTask.
		/// </summary>
		public void GetMetadata(IDataLayerContext context, IDataLayerRequestContext requestContext, BaseDataSource ds, RequestCacheSettings cacheSettings, string serviceUrl, TaskHandle task, ObjectBlock successHandler, DataLayerErrorBlock errorHandler) {
            task.AddInternalTask(ODataAuthenticationHandler.RunWithAuthenticationInfo(context, requestContext, ds, (AuthenticationInfo authenticationInfo) => {
                var handle = new TaskHandle();
                GetMetadata(context, requestContext, cacheSettings, serviceUrl, ds, authenticationInfo, handle, successHandler, errorHandler);
                return handle;
            }, errorHandler));
        }

		public void GetMetadata(IDataLayerContext context, IDataLayerRequestContext requestContext, RequestCacheSettings cacheSettings, string serviceUrl, BaseDataSource ds, AuthenticationInfo credentials, TaskHandle task, ObjectBlock successHandler, DataLayerErrorBlock errorHandler )
		{
			// The key holds only the URL, so the same service URL shares cached metadata across
			// data sources and credentials.
			string cachekey = "odata_service_metadata_" + serviceUrl;

			// The first lambda is the loader: it fetches from the server and reports through
			// block, passing true with the parsed metadata or false with the error. The second
			// lambda hands the resulting metadata to successHandler on the task executor.
			CacheUtility.Instance.GetCachedObject(_cache, context.TaskExecutor, cacheSettings, cachekey, (block) => {
                task.AddInternalTask(this.GetMetadataFromServer(context, requestContext, serviceUrl, ds, credentials, (object metadata) => {
                    block.Invoke(true, metadata);
                }, (ReportPlusError e) => {
                    block.Invoke(false, e);
                }));
            }, (cachedMetadata) =>
			{
                context.TaskExecutor.ExecuteAsync(() => successHandler(cachedMetadata), errorHandler);
            }, errorHandler);
			
		}
		
		/// <summary>
		/// Requests serviceUrl plus "/$metadata" as XML and returns a handle whose cancel action
		/// stops the underlying request.
		/// </summary>
		public TaskHandle GetMetadataFromServer(IDataLayerContext context, IDataLayerRequestContext requestContext, string serviceUrl, BaseDataSource ds, AuthenticationInfo credentials, DataLayerObjectSuccessBlock successHandler, DataLayerErrorBlock errorHandler) {
            // Written by the header callback and read later by the response callback, so the
            // version from the headers reaches Parse.
            double? odataVersion = null;
            IRequest request = null;

            // request is assigned only after BuildAndExecute returns, so a cancel before that
            // point finds null and does nothing.
            TaskHandle handle = new TaskHandle(() => {
                if (request != null) {
                    request.Cancel();
                }
            });

            // Because the response type is XML, the success callback's response is cast to
            // NativeXmlProxy before parsing.
            HttpRequestBuilder requestBuilder = ODataJSONClient.CreateHttpRequestBuilder(
                requestContext,
                serviceUrl,
                "/$metadata",
                SessionResponseType.XML,
                credentials,
                null,
                null,
                (statusCode, headers) => {
                    // Null here means no version header was found, and Parse then falls back to
                    // the document's own version attributes.
                    odataVersion = GetODataVersion(headers);
                    // Don't stop the request, we're interested in the response body.
                    return false;
                },
                ds.PreemptiveAuthentication(),
                (r, response) => {
                    // Parsing runs on the task executor; when Parse returns null it has already
                    // reported the version error, so successHandler is skipped.
                    context.TaskExecutor.ExecuteAsync(() => {
                        ODataServiceMetadata metadata = Parse(odataVersion, (NativeXmlProxy)response, errorHandler);
                        if (metadata != null) {
                            successHandler(metadata);
                        }
                    }, errorHandler);
                },
                (r, error) => {
                    // A 404 on the metadata path is reported as a bad service URL; every other
                    // failure goes through the shared web-provider error mapping with the data
                    // source id.
                    if (error.ErrorCode == 404) {
                        var errorMessage = NativeDataLayerLocalizeUtil.Localize("OData.BadServiceUrl");
                        errorHandler(new ReportPlusError(errorMessage));
                    }
                    else {
                        errorHandler(WebBasedProvidersUtility.CreateReportPlusError(error, ds.Id));
                    }
                }
            );
            request = requestBuilder.BuildAndExecute();
            return handle;
        }

        /// <summary>
        /// Prefers DataServiceVersion, falls back to OData-Version, and returns null when neither
        /// header is present.
        /// </summary>
        private double? GetODataVersion(CPDictionary response) {

            // OData V4.0 reports the service version in 'OData-Version' header
            // OData V3.0 reports the service version in 'DataServiceVersion' header
            String odataVersion = RQHTTPUtils.GetHeaderValue(response, "DataServiceVersion");
            if (odataVersion == null)
            {
                odataVersion = RQHTTPUtils.GetHeaderValue(response, "OData-Version");
            }

            if (odataVersion == null)
            {
                return null;
            }

            // Only a single trailing semicolon is dropped, e.g. "3.0;" becomes "3.0", which parses
            // to 3.0.
            if (NativeStringUtility.EndsWith(odataVersion, ";"))
            {
                odataVersion = NativeStringUtility.Substring(odataVersion, 0, odataVersion.Length - 1);
            }

            // WrapDouble turns the parsed number into the nullable form that Parse later unwraps.
            return NativeDataLayerUtility.WrapDouble(NativeStringUtility.ParseNumber(odataVersion));
        }

		/// <summary>
		/// Returns null after calling errorHandler when the version resolves outside 3.0 to 4.0;
		/// otherwise returns the filled metadata.
		/// </summary>
		public ODataServiceMetadata Parse(double? odataVersion, NativeXmlProxy xml, DataLayerErrorBlock errorHandler)
		{
			

			
			// These come from the EDMX DataServices attributes and stay zero when those attributes
			// are absent or when the header already reports 4.0 or higher.
			double metadataVersion = ODATA_UNKNOWN_VERSION;
			double metadataVersionMax = ODATA_UNKNOWN_VERSION;
			double odataVersionNumber;
			
			// A null header version is treated as unknown (zero), which also sends it through the
			// EDMX branch below.
			if(NativeDataLayerUtility.IsNullDouble(odataVersion)){
				odataVersionNumber = ODATA_UNKNOWN_VERSION;
			}else{
				odataVersionNumber = NativeDataLayerUtility.UnwrapDouble(odataVersion);
			}
			
			
			
			
			string metadataNamespace = null;
			
			// If the OData version is lower than 4.0, it might be too to read
			// the DataServiceVersion attribute to know the version.
			
			
			if(odataVersionNumber < ODATA_V4)
			{
				// Get metadata version from the EDMX xml.
				
				string edmxPrefix = xml.ResolvePrefixForNamespace(NS_V3_EDMX);
				
				// The edmx prefix is resolved from the document itself; when it is null or empty,
				// AddXmlnsPrefixToName leaves the element name bare.
				NativeXmlElementProxy dataServices = xml.FindFirstElementByName(AddXmlnsPrefixToName(edmxPrefix,"DataServices"));
				
				
				// metadataNamespace holds a prefix, not a URI. It stays null when the header
				// version is 4.0 or higher, and is reused later to read IsDefaultEntityContainer.
				metadataNamespace = dataServices.ResolvePrefixForNamespace(NS_V3_METADATA);
				
				// Read with the metadata prefix, e.g. "m:DataServiceVersion" when the prefix is
				// "m".
				string dataServicesVersion = dataServices.GetElementAttribute(AddXmlnsPrefixToName(metadataNamespace, "DataServiceVersion"));

				if(dataServicesVersion != null)
				{
					metadataVersion = NativeStringUtility.ParseNumber(dataServicesVersion);
				}

				
				// MaxDataServiceVersion is optional attribute introduced in version 2.0 to mark the maximum OData version that service supports. This attribute can only be used when the DataServiceVersion is 2.0 or higher. Version#s must be specified as decimal numbers.
				// http://www.odata.org/developers/protocols/json-format
				// http://www.odata.org/developers/protocols/metadata-package
				
				string dataServicesMaxVersion = dataServices.GetElementAttribute(AddXmlnsPrefixToName(metadataNamespace, "MaxDataServiceVersion"));

				if(dataServicesMaxVersion != null)
				{
					metadataVersionMax = NativeStringUtility.ParseNumber(dataServicesMaxVersion);
				}

				
			}
			
			
			
			// A MaxDataServiceVersion wins, capped at 4.0. Otherwise the header version is kept,
			// or the DataServiceVersion attribute is used when the header gave none. E.g. no
			// header, DataServiceVersion 1.0 and MaxDataServiceVersion 3.0 give 3.0. Header 3.0
			// with DataServiceVersion 1.0 and no max stays 3.0.
			if(metadataVersionMax > ODATA_UNKNOWN_VERSION){
				// If there is a max version, use it.
				
				if(metadataVersionMax > ODATA_V4){
					// limit the version to 4.0
					odataVersionNumber = ODATA_V4;
					
				}else{
					// Use the reported max version
					odataVersionNumber = metadataVersionMax;
				}
				
				
			}else if(odataVersionNumber == ODATA_UNKNOWN_VERSION && metadataVersion > ODATA_UNKNOWN_VERSION){
				// If the http headers don't give information about
				// the metadata version. Use teh version reported in metadata.
				odataVersionNumber = metadataVersion;
			}

			// Only 3.0 through 4.0 inclusive pass. E.g. no header and DataServiceVersion 2.0 with
			// no max resolves to 2.0 and is rejected here, as is a version that is still unknown
			// at zero.
			if(odataVersionNumber < ODATA_V3 || odataVersionNumber > ODATA_V4){
				
				string errorMessage = NativeDataLayerLocalizeUtil.Localize("OData_VersionNotSupported",  NativeStringUtility.ConvertNumberToString(odataVersionNumber) );
				
				errorHandler(new ReportPlusError( errorMessage ) );
				
				return null;		
			}
			

			ODataServiceMetadata metadata = new ODataServiceMetadata(odataVersionNumber);


			// Namespaces are either "http://schemas.microsoft.com/ado/2006/04/edm" for version 3
			// or "http://docs.oasis-open.org/odata/ns/edm" for version 4.
			// Let's search the 'Schema' element in any of those namespaces, but not the prefixed one, since
			// these names are not defined.
			
			CPList schemaElements = xml.FindElementsByName("Schema");

			// Every schema adds to the same metadata object, so lookups made while parsing a later
			// schema can see types and functions from earlier ones.
			for(int i = 0; i < schemaElements.Count; i++)
			{
				NativeXmlElementProxy schemaProxy = (NativeXmlElementProxy)schemaElements[i];
				
				// The namespace is passed to every parsed item so each keeps the schema it came
				// from; an Alias, when present, is recorded as a second name for that namespace.
				string schemaNamespace = schemaProxy.GetElementAttribute("Namespace");
				string schemaAlias = schemaProxy.GetElementAttribute("Alias");
				
				if(schemaAlias != null)
				{
					// Save information of alias.
					metadata.AddAlias(schemaAlias, schemaNamespace);
				}
				
				// Get Entity Types
				
				CPList entityTypes = schemaProxy.FindElementsByName("EntityType");
				
				for(int typeIndex = 0; typeIndex < entityTypes.Count; typeIndex++){
					
					metadata.AddEntityType(this.ParseEntityType(schemaNamespace, (NativeXmlElementProxy)entityTypes[typeIndex]));
					
				}

				// Get Complex Types
				
				CPList complexTypes = schemaProxy.FindElementsByName("ComplexType");
				
				for(int typeIndex = 0; typeIndex < complexTypes.Count; typeIndex++){
					
					metadata.AddComplexType(this.ParseComplexType(schemaNamespace, (NativeXmlElementProxy)complexTypes[typeIndex]));
					
				}

				// Runs after each schema's types are added and rescans every type registered so
				// far, so a base type declared later, even in a later schema, is linked once that
				// schema is processed.
				ProcessBaseTypes(metadata);
				
				// Register associations

				CPList associations = schemaProxy.FindElementsByName("Association");
				
				for(int associationIndex = 0; associationIndex < associations.Count; associationIndex++){
					
					// ParseAssociation returns null when an Association lacks exactly two End
					// elements, and that null is passed on to AddAssociation.
					metadata.AddAssociation(this.ParseAssociation(schemaNamespace, (NativeXmlElementProxy)associations[associationIndex]));
					
				}

				// Register functions

				CPList functions = schemaProxy.FindElementsByName("Function");

				// Functions are registered before the entity container is parsed, because V4
				// function imports look them up by name in ParseFunctionImport.
				for(int functionIndex = 0; functionIndex < functions.Count; functionIndex++){
					
					metadata.AddFunction(this.ParseFunction(schemaNamespace, (NativeXmlElementProxy)functions[functionIndex]));
					
				}

				// Process entity container 
				NativeXmlElementProxy entityContainerProxy = schemaProxy.FindFirstChildByName("EntityContainer");
				
				// Only the first EntityContainer child of each schema is read.
				if(entityContainerProxy != null)
				{
					ODataEntityContainer entityContainer = ParseEntityContainer(schemaNamespace, entityContainerProxy, metadata, metadataNamespace);
					metadata.AddEntityContainer(entityContainer);
					
					// Containers without the attribute count as default, so when several are
					// default, the last one processed becomes DefaultEntityContainer.
					if(entityContainer.IsDefautEntityContainer){
						metadata.DefaultEntityContainer = entityContainer;
					}
				}
				
				
				
			}
			

			
			return metadata;
		}
		
		/// <summary>
		/// Builds an entity type from its Name, its BaseType (kept as a name until ProcessBaseTypes
		/// links it), its OpenType flag, key property names, properties and navigation properties.
		/// </summary>
		private ODataEntityType ParseEntityType(string schemaNamespace, NativeXmlElementProxy elementProxy)
		{
			
			string entityTypeName = elementProxy.GetElementAttribute("Name");
			
			ODataEntityType entityType = new ODataEntityType(schemaNamespace, entityTypeName);
			
			entityType.BaseTypeName = elementProxy.GetElementAttribute("BaseType");
			
			
			
			// OpenType defaults to false when the attribute is absent.
			bool isOpenType = false;
			
			string isOpenTypeStr = elementProxy.GetElementAttribute("OpenType");
			
			if(isOpenTypeStr != null)
			{
				isOpenType = NativeDataLayerUtility.ToBoolean(isOpenTypeStr);
			}
			
			entityType.IsOpenType = isOpenType;
			

						
			NativeXmlElementProxy keySection = elementProxy.FindFirstChildByName("Key");
			
			
			
			// Without a Key element, no keys are added to the type.
			if(keySection != null){
				
				
				CPList keyProperties = keySection.FindElementsByName("PropertyRef");
				
				for(int i = 0; i < keyProperties.Count; i++){
					
					NativeXmlElementProxy keyProperty = (NativeXmlElementProxy)keyProperties[i];
					entityType.AddKey(keyProperty.GetElementAttribute("Name"));
				}
				
			}
			
			// Process properties
			CPList propertyElements = elementProxy.FindElementsByName("Property");
			
			for(int i = 0; i < propertyElements.Count; i++)
			{
				entityType.AddProperty(this.ParseProperty((NativeXmlElementProxy)propertyElements[i]));
			}
			
		
			// Process navigation properties.
			
			CPList navigationPropertyElements = elementProxy.FindElementsByName("NavigationProperty");
			
			for(int i = 0; i < navigationPropertyElements.Count; i++)
			{
				entityType.AddNavigationProperty(this.ParseNavigationProperty((NativeXmlElementProxy)navigationPropertyElements[i]));
			}
			
			return entityType;
		}
		
		/// <summary>
		/// Works like ParseEntityType but reads no keys or navigation properties.
		/// </summary>
		private ODataComplexType ParseComplexType(string schemaNamespace, NativeXmlElementProxy elementProxy)
		{
			
			string complexTypeName = elementProxy.GetElementAttribute("Name");
			
			ODataComplexType complexType = new ODataComplexType(schemaNamespace, complexTypeName);
			
			complexType.BaseTypeName = elementProxy.GetElementAttribute("BaseType");
			
			bool isOpenType = false;
			
			string isOpenTypeStr = elementProxy.GetElementAttribute("OpenType");
			
			if(isOpenTypeStr != null)
			{
				isOpenType = NativeDataLayerUtility.ToBoolean(isOpenTypeStr);
			}
			
			complexType.IsOpenType = isOpenType;
			
			
			// Process properties
			CPList propertyElements = elementProxy.FindElementsByName("Property");
			
			for(int i = 0; i < propertyElements.Count; i++)
			{
				complexType.AddProperty(this.ParseProperty((NativeXmlElementProxy)propertyElements[i]));
			}
			
			return complexType;
		}
		
		/// <summary>
		/// Type is kept as the raw attribute text, e.g. "Edm.String" or a qualified type name.
		/// </summary>
		private ODataProperty ParseProperty(NativeXmlElementProxy propertyProxy)
		{
			
			string name = propertyProxy.GetElementAttribute("Name");
			
			string type = propertyProxy.GetElementAttribute("Type");
			
			return new ODataProperty( name, type );
		}

		private ODataBaseNavigationProperty ParseNavigationProperty(NativeXmlElementProxy propertyProxy)
		{
			string name = propertyProxy.GetElementAttribute("Name");
			
			
			// In V4, the syntax is
			// <NavigationProperty Name="Orders" Type="Collection(NorthwindModel.Order)" Partner="Customer"/>

			string typeV4 = propertyProxy.GetElementAttribute("Type");
			
			// A Type attribute alone decides the V4 form; otherwise the V3 Relationship, ToRole
			// and FromRole form is built, with any missing attribute left null.
			if(typeV4 != null)
			{
				string partner = propertyProxy.GetElementAttribute("Partner");
				
				return new ODataNavigationPropertyV4(name, typeV4, partner);
			}

			// In V3, the syntax is
			// <NavigationProperty Name="Products" Relationship="Sales.Customer_Products" ToRole="Products" FromRole="Customers" />

			string relationship = propertyProxy.GetElementAttribute("Relationship");
			string toRole = propertyProxy.GetElementAttribute("ToRole");
			string fromRole = propertyProxy.GetElementAttribute("FromRole");
			
			return new ODataNavigationPropertyV3(name, relationship, toRole, fromRole);
		}

		// In case that a baseType is referencing to a type defined after the one that references to it.
		private void ProcessBaseTypes(ODataServiceMetadata metadata)
		{	
			List<object> entityTypes = metadata.GetAllEntityTypes();
			
			for(int i = 0; i<entityTypes.Count; i++)
			{
				ODataEntityType entityType = (ODataEntityType)entityTypes[i];
				
				if(entityType.BaseTypeName != null)
				{
					// Reassigned on every pass, so a later pass can fill in a link once its base
					// type is registered.
					entityType.BaseType = metadata.GetEntityType(entityType.BaseTypeName);
				}
				
			}
			
			
			List<object> complexTypes = metadata.GetAllComplexTypes();
			
			for(int i = 0; i<complexTypes.Count; i++)
			{
				ODataComplexType complexType = (ODataComplexType)complexTypes[i];
				
				if(complexType.BaseTypeName != null)
				{
					complexType.BaseType = metadata.GetComplexType(complexType.BaseTypeName);
				}
				
			}
			
		}
		
		private ODataAssociation ParseAssociation(string schemaNamespace, NativeXmlElementProxy elementProxy)
		{
			CPList associationEnds;
			
			string name = elementProxy.GetElementAttribute("Name");
			
			

			associationEnds = elementProxy.FindElementsByName("End");
			
			// Any count of End elements other than two yields null.
			if(associationEnds != null && associationEnds.Count==2){
				
				NativeXmlElementProxy associationEnd1 = (NativeXmlElementProxy)associationEnds[0];
				NativeXmlElementProxy associationEnd2 = (NativeXmlElementProxy)associationEnds[1];
				
				ODataAssociationEnd end1 = ParseAssociationEnd(associationEnd1);
				ODataAssociationEnd end2 = ParseAssociationEnd(associationEnd2);
				
				return new ODataAssociation(schemaNamespace, name, end1, end2);

			}
			
			return null;
			
		}
		
		private ODataAssociationEnd ParseAssociationEnd(NativeXmlElementProxy elementProxy)
		{
			
			string type = elementProxy.GetElementAttribute("Type");
			string role = elementProxy.GetElementAttribute("Role");
			string multiplicity = elementProxy.GetElementAttribute("Multiplicity");
			
			return new ODataAssociationEnd(type, role, this.ODataMultiplicityFromString( multiplicity ) );
			
		}
		
		/// <summary>
		/// Any other value, including "*" or a missing attribute (null), maps to many.
		/// </summary>
		private ODataMultiplicity ODataMultiplicityFromString(string value)
		{
			if(value == "0..1"){
				return ODataMultiplicity.ODataMultiplicityZeroOne;
			}
			
			if(value == "1"){
				return ODataMultiplicity.ODataMultiplicityOne;
			}
			
			return ODataMultiplicity.ODataMultiplicityMany;
		}
		
		
		/// <summary>
		/// The return type comes from the ReturnType attribute or, failing that, from the Type
		/// attribute of a ReturnType child element.
		/// </summary>
		private ODataFunction ParseFunction(string schemaNamespace, NativeXmlElementProxy elementProxy)
		{
			
			string name = elementProxy.GetElementAttribute("Name");
			string returnType = elementProxy.GetElementAttribute("ReturnType");
			
			// Some servers implementing OData use <ReturnType>
			
			if(returnType == null)
			{
				returnType = elementProxy.FindFirstChildByName("ReturnType").GetElementAttribute("Type");
				
			}
			
			ODataFunction function = new ODataFunction(schemaNamespace, name, returnType);

			CPList functionParameters = elementProxy.FindElementsByName("Parameter");
			
			for(int i = 0; i < functionParameters.Count; i++)
			{
				function.AddParameter(this.ParseParameter((NativeXmlElementProxy)functionParameters[i]));
			}			
			
			return function;
			
		}
		
		/// <summary>
		/// mPrefix is the metadata namespace prefix found in Parse; with a null prefix the
		/// attribute is read unprefixed.
		/// </summary>
		private ODataEntityContainer ParseEntityContainer(string schemaNamespace, NativeXmlElementProxy elementProxy, ODataServiceMetadata metadata, string mPrefix)
		{
			
			string name = elementProxy.GetElementAttribute("Name");
			
			string isDefaultStr = elementProxy.GetElementAttribute(AddXmlnsPrefixToName(mPrefix, "IsDefaultEntityContainer"));
			
			// Defaults to true when the attribute is absent.
			bool isDefault = true;
			
			if(isDefaultStr != null){
				
				isDefault = NativeDataLayerUtility.ToBoolean(isDefaultStr);
				
			}
			
			ODataEntityContainer entityContainer = new ODataEntityContainer(schemaNamespace, name, isDefault, metadata);
			
			// Parse Entity Sets
			
			CPList entitySets = elementProxy.FindElementsByName("EntitySet");
			
			for(int i = 0; i < entitySets.Count; i++)
			{
				entityContainer.AddEntitySet(ParseEntitySet(schemaNamespace, (NativeXmlElementProxy)entitySets[i]));
			}
			
			// Parse Function Imports
			
			CPList functionImports = elementProxy.FindElementsByName("FunctionImport");
			
			for(int i = 0; i < functionImports.Count; i++)
			{
				entityContainer.AddFunctionImport(ParseFunctionImport(schemaNamespace, (NativeXmlElementProxy)functionImports[i], metadata));
			}
			
			
			
			
			return entityContainer;
		}
		
		/// <summary>
		/// Keeps the EntityType attribute as a name string; it is not resolved to a type here.
		/// </summary>
		private ODataEntitySet ParseEntitySet(string schemaNamespace, NativeXmlElementProxy elementProxy)
		{
			
			string name = elementProxy.GetElementAttribute("Name");
			string entityType = elementProxy.GetElementAttribute("EntityType");
			
			
			return new ODataEntitySet(schemaNamespace, name, entityType);
			
		}
		
		/// <summary>
		/// V4 imports name a Function declared in a schema and are linked to it through
		/// metadata.GetFunction; V3 imports carry their own return type and parameters.
		/// </summary>
		private ODataFunctionImport ParseFunctionImport(string schemaNamespace, NativeXmlElementProxy elementProxy, ODataServiceMetadata metadata)
		{
			
			ODataFunctionImport functionImportV4;
			
			
			string name = elementProxy.GetElementAttribute("Name");
			
			if(metadata.IsVersion4 == true){
				
				string functionStr = elementProxy.GetElementAttribute("Function");
				
				ODataFunction function = metadata.GetFunction(functionStr);
				
				functionImportV4 = new ODataFunctionImportV4(schemaNamespace, name, functionStr, function);
				
				return functionImportV4;
			}
			
			// May remain null when neither the attribute nor a ReturnType child exists.
			string returnType = elementProxy.GetElementAttribute("ReturnType");
			
			// Some servers implementing OData use <ReturnType>
			
			if(returnType == null)
			{
				NativeXmlElementProxy returnTypeElement = elementProxy.FindFirstChildByName("ReturnType");
				
				if(returnTypeElement != null)
				{
					returnType = returnTypeElement.GetElementAttribute("Type");

				}
			}
			
			ODataFunctionImportV3 functionImportV3 = new ODataFunctionImportV3(schemaNamespace, name, returnType);
			
			
			
			CPList functionParameters = elementProxy.FindElementsByName("Parameter");
			
			for(int i = 0; i < functionParameters.Count; i++)
			{
				functionImportV3.AddParameter(this.ParseParameter((NativeXmlElementProxy)functionParameters[i]));
			}
			
			
			return functionImportV3;
		}
		
		/// <summary>
		/// Reads Name, Type, Mode and Nullable from a Parameter element, for both functions and V3
		/// function imports.
		/// </summary>
		private ODataParameter ParseParameter(NativeXmlElementProxy elementProxy)
		{
			
			string name = elementProxy.GetElementAttribute("Name");
			string type = elementProxy.GetElementAttribute("Type");
			string modeStr = elementProxy.GetElementAttribute("Mode");
			
			// Mode defaults to In, and values other than In, InOut and Out also stay In.
			ODataParameterMode mode = ODataParameterMode.ODataParameterModeIn;
			
			if(modeStr != null){
				
				if(modeStr == "In"){
					
					mode = ODataParameterMode.ODataParameterModeIn;
					
					
				}else if(modeStr == "InOut"){
					
					mode = ODataParameterMode.ODataParameterModeInOut;
					
				}else if(modeStr == "Out"){
					
					mode = ODataParameterMode.ODataParameterModeOut;
					
				}
			}
			
			// Nullable defaults to true when the attribute is absent.
			bool nullable = true;
			string nullableStr = elementProxy.GetElementAttribute("Nullable");
			
			if(nullableStr != null){
				nullable = NativeDataLayerUtility.ToBoolean(nullableStr);
			}
			
			return new ODataParameter(name, type, mode, nullable);
		}


		/// <summary>
		/// E.g. prefix "m" gives "m:IsDefaultEntityContainer"; a null or empty prefix returns the
		/// name unchanged.
		/// </summary>
		private string AddXmlnsPrefixToName(string prefix, string name){
			
			if(prefix != null && prefix.Length > 0){
				name = prefix + ":" + name;
			}
			
			return name;
			
		}


		/// <summary>
		/// Integer and floating Edm types both map to numeric, while Edm.Time and Edm.Duration map
		/// to text. Any unlisted name, including Edm.Boolean and complex or entity type names,
		/// falls back to text.
		/// </summary>
		public static DashboardDataType MapEdmTypeToDashboardDataType(string type)
		{
			if(type == "Edm.String"){
				return DashboardDataType.DashboardDataTypeTextAscii;
			}else if(type == "Edm.Decimal" || type == "Edm.Double" || type == "Edm.Single" || type == "Edm.Float"){
				return DashboardDataType.DashboardDataTypeNumeric;
			}
			else if(type == "Edm.Int16" || type == "Edm.Int32" || type == "Edm.Int64" || type == "Edm.Byte" || type == "Edm.SByte"){
				return DashboardDataType.DashboardDataTypeNumeric;
			}else if(type == "Edm.Date"){
				return DashboardDataType.DashboardDataTypeDate;
			}else if(type == "Edm.DateTime"){
				return DashboardDataType.DashboardDataTypeDateTime;
			}else if(type == "Edm.DateTimeOffset"){
				return DashboardDataType.DashboardDataTypeDateTime;
			}else if(type == "Edm.Time" || type == "Edm.Duration"){
				return DashboardDataType.DashboardDataTypeTextAscii;
			}else if(type == "Edm.TimeOfDay"){
				return DashboardDataType.DashboardDataTypeTime;
			}
			
			
			// We might need to check complex and entity types
			
			
			return DashboardDataType.DashboardDataTypeTextAscii;
		}


		/// <summary>
		/// Unlike the dashboard mapping, integer types map to Integer and Edm.Boolean maps to
		/// Boolean; unlisted names fall back to String.
		/// </summary>
		public static PropertyDescriptorType MapEdmTypeToPropertyDescriptorType(string type)
		{
			if(type == "Edm.String"){
				return PropertyDescriptorType.String;
			}else if(type == "Edm.Decimal" || type == "Edm.Double" || type == "Edm.Single" || type == "Edm.Float"){
				return PropertyDescriptorType.Numeric;
			}
			else if(type == "Edm.Int16" || type == "Edm.Int32" || type == "Edm.Int64" || type == "Edm.Byte" || type == "Edm.SByte"){
				return PropertyDescriptorType.Integer;
			}else if(type == "Edm.Date"){
				return PropertyDescriptorType.Date;
			}else if(type == "Edm.DateTime"){
				return PropertyDescriptorType.DateTime;
			}else if(type == "Edm.DateTimeOffset"){
				return PropertyDescriptorType.DateTime;
			}else if(type == "Edm.Time" || type == "Edm.Duration"){
				return PropertyDescriptorType.String;
			}else if(type == "Edm.TimeOfDay"){
				return PropertyDescriptorType.Time;
			}else if(type == "Edm.Boolean"){
				return PropertyDescriptorType.Boolean;
			}
			
			
			// We might need to check complex and entity types
			
			
			return PropertyDescriptorType.String;
		}

		/// <summary>
		/// Used by the open-type analyzer when adding inferred properties. Numeric always becomes
		/// Edm.Double, so an Edm.Int32 column read as numeric comes back as Edm.Double, and
		/// DateTime becomes Edm.DateTimeOffset. Any other dashboard type returns null.
		/// </summary>
		public static string MapDashboardDataTypeToEdmType(DashboardDataType type) {
            switch(type){
					case DashboardDataType.DashboardDataTypeTextAscii:
						return "Edm.String";
					case DashboardDataType.DashboardDataTypeNumeric:
						return "Edm.Double";
					case DashboardDataType.DashboardDataTypeDate:
						return "Edm.Date";
					case DashboardDataType.DashboardDataTypeDateTime:
						return "Edm.DateTimeOffset";
					case DashboardDataType.DashboardDataTypeTime:
						return "Edm.TimeOfDay";

					
				}
			
			
			return null;
			
		}


	}
}
