using Infragistics.ReportPlus.DataLayer;
namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	using System;
	using Infragistics.ReportPlus.DashboardModel;
	using Infragistics.ReportPlus;
	/// <summary>
	/// Collects sample rows from a pushed JSON payload so the types of open-type properties that
	/// the metadata does not declare can be inferred. Each row is one dictionary at
	/// _targetRowDepth. Only scalar values directly inside such a row become columns.
	/// </summary>
	public class ODataJSONOpenTypeAnalyzer: JsonPushEventHandler, IRawData
	{
		#region Properties

			private String _currentKey		= null;
			private CPList _currentPath		= new CPList();
			private CPDictionary _currentRow	= null;

			/// <summary>
			/// Starts at -1 so the outermost JSON container is depth 0. In a payload shaped like
			/// {"value":[{...},{...}]}, the outer object is 0, the "value" array is 1 and each row
			/// object is 2.
			/// </summary>
			private  int _currentDepth	= -1;
			private CPList _dataColumns 	= new CPList();
			private CPList _dataRows 		= new CPList();
			
			/// <summary>
			/// Row and property depth are both 2, so only scalars directly in a row object are
			/// captured. Scalars inside nested objects sit at depth 3 and are ignored.
			/// </summary>
			private int _targetRowDepth		= 2;
			private int _targetPropertyDepth	= 2;
			
			private ODataBaseType _type;
			private ODataServiceMetadata _metadata;
			

			
		#endregion
		/**
		 * <summary>
		 * Creates a new instance of the <code>ODataJSONOpenTypeAnalyzer</code> class.
		 * </summary>
		 */
		public ODataJSONOpenTypeAnalyzer(ODataBaseType type, ODataServiceMetadata metadata ) 
		{

			this._type = type;
			this._metadata = metadata;
		}

		// ***** Methods for JsonPushEventHandler interface
		
		/**
		 * <summary>
		 * Called when the parsing of the JSON string starts.
		 * </summary>
		 */
		public void DidStartDocument() 
		{
			
		}

		/**
		 * <summary>
		 * Called when the parsing of the JSON string ends.
		 * </summary>
		 */
		public void DidEndDocument() 
		{
			
		}

		/**
		 * <summary>
		 * Called when beginning a JSON array.
		 * </summary>
		 */
		public void DidStartArray() 
		{	
			// Depth must rise before the key is consumed so that the array and its key are tracked
			// together. DidEndArray reverses both steps in the opposite order.
			IncDepth();

			if(_currentKey != null){
				PushPathComponent(_currentKey);
				_currentKey = null;
			}
		}

		/**
		 * <summary>
		 * Called when a JSON array has ended.
		 * </summary>
		 */
		public void DidEndArray() 
		{
			DecDepth();

			 _currentKey = PopPathComponent();

		}
		
		/**
		 * <summary>
		 * Called when beginning a JSON dictionary.
		 * </summary>
		 */
		public void DidStartDictionary() 
		{
			IncDepth();
			
			// The depth has already been raised here, so this test compares the depth of the
			// dictionary being opened.
			StartRow();
			
			if(_currentKey != null){
				PushPathComponent(_currentKey);
				_currentKey = null;
			}
			
		}
		
		/**
		 * <summary>
		 * Called when a JSON dictionary has ended.
		 * </summary>
		 */
		public void DidEndDictionary() 
		{
		
			// EndRow runs before DecDepth so it sees the same depth StartRow saw for this
			// dictionary; swapping the two calls would never close a row.
			EndRow();
			
			DecDepth();
			
			// Restores the enclosing key, if any, so a sibling value that follows is attributed to
			// the right key.
			_currentKey = PopPathComponent();
		}
		
		/**
		 * <summary>
		 * Called when a bool value needs to be added.
		 * </summary>
		 * <param name="value">Boolean value.</param>
		 */
		public void DidAddBoolean(bool value) 
		{
			DidAddValue(value);
		}
		
		/**
		 * <summary>
		 * Called when a float number value needs to be added.
		 * </summary>
		 * <param name="value">Float number value.</param>
		 */
		public void DidAddFloat(double value) 
		{
			DidAddValue(value);
		}

		/**
		 * <summary>
		 * Called when an integer value needs to be added.
		 * </summary>
		 * <param name="value">Integer value.</param>
		 */
		public void DidAddInteger(long value) 
		{
			DidAddValue(value);
		}
		
		/**
		 * <summary>
		 * Called when a null value needs to be added.
		 * </summary>
		 */
		public void DidAddNull() 
		{
			
		}
		
		/**
		 * <summary>
		 * Called when a string value needs to be added.
		 * </summary>
		 * <param name="value">String value.</param>
		 */
		public void DidAddString(String value) 
		{
			DidAddValue(value);
		}

		/**
		 * <summary>
		 * Called when a key token needs to be mapped to a following JSON token.
		 * </summary>
		 * <param name="key">Key token.</param>
		 */
		public void DidMapKey(String key) 
		{		
			this._currentKey = key;
		}

		#region Private methods

			private void IncDepth(){

				this._currentDepth++;
			
			}

			private void DecDepth(){

				this._currentDepth--;

			}

			private void StartRow(){

				if(_currentDepth == _targetRowDepth){
					_currentRow = new CPDictionary();
				}
			}

			private void EndRow(){

				if(_currentDepth == _targetRowDepth){
					if(_currentRow != null){
						_dataRows.Add(_currentRow);
						_currentRow = null;
					}
				}
			}

			private void DidAddValue(Object value){
				
				if(_currentDepth == _targetPropertyDepth){


					// Works on a copy so that appending the key does not alter the live path
					// stack.
					CPList propertyPath = ArrayUtility.CopyCPList(_currentPath);

					// The leading "value" component is the payload's wrapper array, not part of
					// the property name.
					if(propertyPath.Count>0 && ((string)propertyPath[0])=="value"){
						propertyPath.RemoveAt(0);
					}

					propertyPath.Add(_currentKey);

					
					// Properties the type already declares are skipped, so inference only adds new
					// properties and never overrides declared types.
					if(_type.ExistPropertyPath( propertyPath, _metadata)) {

						// Take into account only the new added properties with a given type.
						// We don't update types that are already been defined in the metadata.
						return;
					}
					

					// A nested path is joined with dots, for example "Address.City".
					// InferSchemaIntoType later discards such names.
					String attrPath = ArrayUtility.Join(propertyPath, ".");

					_currentRow[attrPath] = value;
					// Each column is kept once, in first-seen order, even when many rows share it.
					if(!_dataColumns.Contains(attrPath)){
						_dataColumns.Add(attrPath);
					}



				}
			}

			private void PushPathComponent(String key){
				_currentPath.Add(key);
			}

			/// <summary>
			/// Returns null when the path is empty, which leaves no current key.
			/// </summary>
			private String PopPathComponent(){
				
				String ret = null; 
				
				int count = _currentPath.Count;
				
				if(count > 0){
					ret = (String) _currentPath[count-1];
					_currentPath.RemoveAt(count-1);
				}
				
				return ret;
			}

		#endregion

		
		#region	IRawData interface implementation
		
			public int GetColumnCount()
			{
				return this._dataColumns.Count;
			}
					
			public int GetRowCount()
			{
				
				return this._dataRows.Count;
			}
		
		
			public String GetColumnName ( int col )
			{
				return ( String )this._dataColumns[col];
			}
		     
			/// <summary>
			/// A cell is empty when that row never received the column, either because the key was
			/// absent or because its value was null.
			/// </summary>
			public bool IsEmptyCell ( int row , int col )
			{
				
				CPDictionary dataRow = (CPDictionary)this._dataRows[row];
				String colName = this.GetColumnName(col);

				return !dataRow.ContainsKey(colName);
				
				
			}

			public Object GetDataAt ( int row , int col )
			{
				
				CPDictionary dataRow = (CPDictionary)this._dataRows[row];
				
				String colName = this.GetColumnName(col);
				
				if(dataRow.ContainsKey(colName)){
					return dataRow[colName];
				}
				
				return null;

				
			}

		#endregion
		
			/**
		 * <summary>
		 * Infers the types of the collected columns from their values and adds them as properties of the open type.
		 * </summary>
		 */
		public void InferSchemaIntoType()
		{

			// Every collected row is used as a sample for type inference.
			TableSchemaColumn[] columnSchemas = (new RawDataAnalyzer()).InferTypes(this, GetRowCount(), null);
			
			foreach(TableSchemaColumn columnSchema in columnSchemas)
			{
				
				// Ignore dotted names because in OData, "." is used to indicate a complex type.

				if(!NativeStringUtility.Contains(columnSchema.Name,"."))
				{


					
					String edmType = ODataMetadataParser.MapDashboardDataTypeToEdmType(columnSchema.Type);
					
					// Since complex types have dotted names, we ignore all the names with dots.
					
					this._type.AddProperty(new ODataProperty(columnSchema.Name, edmType ));
					
				}

			}

			// Set even when no property was added, which marks the type as already analysed.
			this._type.OpenTypePropertiesAlreadyInfered = true;
		}
	}
}
