/*
 * Describes one request parameter read from a JSON entry. When it is a query parameter, it adds
 * its formatted value to the query parameters for a request URL.
 */
using System;
using System.Collections.Generic;
using Infragistics;
using Infragistics.CPRuntime;
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DataLayer.Providers.RestApi {
	public class RestApiRequestParameter {
		public DashboardDataType Type { get; set; }
		public string DateTimeFormat { get; set; }
		public bool Required { get; set; }
		public string DateRangeFormat { get; set; }
		public bool IsQueryParameter { get; set; }
		public string ParameterName { get; set; }
		public string ValuesSeparator { get; set; }
		public string Prefix { get; set; }
		public string Suffix { get; set; }

		public string DefaultValue { get; set; }

		public RestApiRequestParameter() { }

		public RestApiRequestParameter(Dictionary<string, object> entry) {
			Type = DashboardEnumDeserialization.ReadDataType(entry.LoadString("type"));
			DateTimeFormat = entry.LoadString("dateTimeFormat");
			Required = entry.LoadBool("required");
			DateRangeFormat = entry.LoadString("dateRangeFormat");
			IsQueryParameter = entry.LoadBool("isQueryParameter");
			ParameterName = entry.LoadString("parameterName");
			ValuesSeparator = entry.LoadString("valuesSeparator");
			Prefix = entry.LoadString("prefix");
			Suffix = entry.LoadString("suffix");
			DefaultValue = entry.LoadString("defaultValue");
		}

		public virtual void BuildUrl(CPDictionary urlParameterValues, CPDictionary queryParameters) {
			object value = urlParameterValues.Get(ParameterName);

			// A missing value falls back to DefaultValue, and if that is also null the parameter
			// is skipped. Parameters that are not query parameters add nothing here.
			if (value == null) {
				value = DefaultValue;
			}

			if (value == null) {
				return;
			}

			if (IsQueryParameter) {
				var queryParamValue = value;
				// List values go through ArrayUtility.Join with ValuesSeparator only when a
				// separator is set. Prefix and Suffix then wrap the value, so a value 5 with
				// Prefix "[" and Suffix "]" becomes "[5]".
				if (value is CPList && ValuesSeparator != null) {
					queryParamValue = ArrayUtility.Join((CPList)value, ValuesSeparator);
				}

				if (Prefix != null) {
					queryParamValue = Prefix + queryParamValue;
				}
				if (Suffix != null) {
					queryParamValue = queryParamValue + Suffix;
				}

				queryParameters[ParameterName] = queryParamValue;
			}
		}

		/// <summary>
		/// The base hook returns true without using the context or the error handler.
		/// </summary>
		public virtual bool Process(BuildUrlContext buildUrlContext, DataLayerErrorBlock errorHandler) {
			return true;
		}
	}
}
