using System;

namespace Infragistics.Win.DataVisualization.DataSource
{
	/// <summary>
	/// provides an attribute for annotating properties of data source objects with intent information
	/// </summary>
	[AttributeUsage(AttributeTargets.Property|AttributeTargets.Field, AllowMultiple = true)]
	public class DataIntentAttribute :  Attribute, IDataIntentAttribute
	{
		/// <summary>
		/// constructor
		/// </summary>
		public DataIntentAttribute(string intent)
		{
			// AllowMultiple is true, so one property or field can carry several intents.
			this.Intent = intent;
		}

		/// <summary>
		/// returns the intent
		/// </summary>
		public string Intent { get; private set; }
	}
}
