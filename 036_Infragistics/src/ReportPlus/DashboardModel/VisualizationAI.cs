using System.Collections.Generic;
using Infragistics.ReportPlus.DataLayer;

namespace Infragistics.ReportPlus.DashboardModel
{
	/// <summary>
	/// class representing Visualization AI information.
	/// </summary>
	public class VisualizationAI : IDashboardModelObject, IJSONSerializable
	{
		/// <summary>
		/// Description to be used in screen readers, etc.
		/// </summary>
		public string Description { get; set; }

		#region Constructors & cloning

		/// <summary>
		/// construct an empty instance
		/// </summary>
		public VisualizationAI()
		{
		}

		/// <summary>
		/// clone other constructor
		/// </summary>
		/// <param name="other"></param>
		public VisualizationAI(VisualizationAI other)
		{
			// Plain copy of the string; this class has no other state.
			Description = other.Description;
		}

		/// <summary>
		/// json object constructor
		/// </summary>
		/// <param name="json"></param>
		public VisualizationAI(IReadOnlyDictionary<string, object> json)
		{
			// Description stays null when the key is absent, which makes Widget.ToJson skip the
			// "AI" section on the next save.
			if (JsonUtility.ContainsKey(json, "Description"))
			{
				Description = JsonUtility.LoadString(json, "Description");
			}
		}

		/// <summary>
		/// hardcopy this instance
		/// </summary>
		/// <returns></returns>
		public object Clone()
		{
			return new VisualizationAI(this);
		}

		/// <summary>
		/// converts this object to json.
		/// </summary>
		/// <returns>the json for this object</returns>
		public Dictionary<string, object> ToJson()
		{
			Dictionary<string, object> dictionary = new Dictionary<string, object>();
			JsonUtility.SaveObject(dictionary, "_type", JsonUtility.GetClassTypeName(this));
			// A null Description is left out, so the saved object can hold only "_type".
			if (Description != null)
			{
				JsonUtility.SaveObject(dictionary, "Description", Description);
			}

			return dictionary;
		}

		#endregion
	}
}
