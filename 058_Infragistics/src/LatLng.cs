/*
 * A plain latitude and longitude pair; ToJSON writes the "latitude" and "longitude" keys that the
 * map's geolocation cache reads back.
 */
namespace Infragistics
{
	public class LatLng
	{
		public double latitude;
		public double longitude;
		public LatLng()
		{
		}
		
		public LatLng(double lat, double lng)
		{
			this.latitude = lat;
			this.longitude = lng;
		}
		
		public static void CreateLatLng(int versionCode, double lat, double lng)
		{
		}
		
		public CPJSONObject ToJSON()
		{
			CPJSONObject item = new CPJSONObject();
			item.SetValueForKey("latitude", this.latitude);
			item.SetValueForKey("longitude", this.longitude);
			return item;
		}
	}
	
}
