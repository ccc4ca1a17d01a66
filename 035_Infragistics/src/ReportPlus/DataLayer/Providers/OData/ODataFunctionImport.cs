/*
 * Base for function imports whose subclasses resolve the return type as a string and supply the
 * parameters. A return type written as Collection(...) marks a collection result, and its element
 * type can be pulled out of it.
 */
using System;
using System.Collections.Generic;

namespace Infragistics.ReportPlus.DataLayer.Providers.OData
{
	abstract public class ODataFunctionImport : ODataQualifiedElement
	{
		abstract public string ResolveReturnType ();

		abstract public List<object> ResolveParameters ();

		public ODataFunctionImport (string theNamespace, string name )
			: base (theNamespace, name)
		{
		}

		public bool ReturnsCollection
		{
			get
			{
				string returnType = this.ResolveReturnType ();
				return null != returnType && Infragistics.NativeStringUtility.StartsWith (returnType, "Collection(");
			}
		}

		public string ResolveSingleValuedReturnType ()
		{
			string returnType = this.ResolveReturnType ();
			if ( null != returnType && Infragistics.NativeStringUtility.StartsWith (returnType, "Collection("))
			{
				// Skips the 11-character prefix and drops the last character:
				// Collection(Edm.String), length 22, gives Substring(11, 10) = Edm.String.
				returnType = Infragistics.NativeStringUtility.Substring (returnType, 11, returnType.Length - 12);
			}

			return returnType;
		}
	}
}
