/*
 * Map marker that also carries an address string, and ToJSON adds it under "address" after the
 * base marker fields.
 */
namespace Infragistics
{
	public class MapGeoLocation : MapMarker
	{
		public string Address;

		public IRequest Request;
		public bool IsRequestPending;

		public MapGeoLocation(string location)
		{
			this.Address = location;
		}

		public override CPJSONObject ToJSON()
		{
			var cpjsonobject = base.ToJSON();
			cpjsonobject.SetValueForKey("address", this.Address);
			return cpjsonobject;
		}
	}
}
