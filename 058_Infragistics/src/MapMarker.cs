/*
 * Map marker holding a position, a value and radius with their display texts, a color index, a
 * series name, a row index and a longitude offset. The parameterless constructor gives the marker
 * a generated unique id. ToJSON writes these fields into a CPJSONObject, and subclasses add their
 * own keys to its result. Latitude and Longitude read the position, and ShiftedLongitude applies
 * the offset with one wrap.
 */
namespace Infragistics
{
	public class MapMarker
	{
		public const double MinLatitude = -85.05112878;

		public const double MaxLatitude = 85.05112878;

		public const double MinLongitude = -180.0;

		public const double MaxLongitude = 180.0;

		public string UniqueId { get; set; }
		public string Title;
		public string Subtitle;
		public LatLng Position;
		public double MarkerValue;
		public string ValueFormatted;
		public string ValueLabel;
		public double Radius { get; set; }
		public string RadiusFormatted;
		public string RadiusLabel;
		public int ColorIndex { get; set; }
		public string SeriesName;
		public int RowIndex;
		public bool ValueAndRadiusAreSame;
		public double LongitudeOffset;

		public MapMarker(System.Collections.Generic.Dictionary<string, object> markerOptions)
		{
		}

		public MapMarker()
		{
			this.UniqueId = NativeStringUtility.GenerateUID();
		}

		public virtual CPJSONObject ToJSON()
		{
			// JSON has no NaN number, so a NaN value or radius is written as the string "NaN".
			var value = (object) this.MarkerValue;
			if (double.IsNaN(this.MarkerValue))
			{
				value = "NaN";
			}

			var radiusValue = (object) Radius;
			if (double.IsNaN(Radius))
			{
				radiusValue = "NaN";
			}

			var cpjsonobject = new CPJSONObject();
			cpjsonobject.SetValueForKey("uniqueId", UniqueId);
			cpjsonobject.SetValueForKey("title", Title);
			cpjsonobject.SetValueForKey("subtitle", Subtitle);
			// With no position, the "position" key is left out entirely rather than written as
			// null.
			if (Position != null)
			{
				cpjsonobject.SetJSONForKey("position", Position.ToJSON());
			}

			cpjsonobject.SetValueForKey("value", value);
			cpjsonobject.SetValueForKey("radius", radiusValue);
			cpjsonobject.SetValueForKey("seriesName", SeriesName);
			cpjsonobject.SetValueForKey("valueFormatted", ValueFormatted);
			cpjsonobject.SetValueForKey("valueLabel", ValueLabel);
			cpjsonobject.SetValueForKey("radiusFormatted", RadiusFormatted);
			cpjsonobject.SetValueForKey("radiusLabel", RadiusLabel);
			cpjsonobject.SetValueForKey("valueAndRadiusAreSame", ValueAndRadiusAreSame);
			cpjsonobject.SetValueForKey("colorIndex", ColorIndex);
			cpjsonobject.SetValueForKey("longitudeOffset", LongitudeOffset);
			cpjsonobject.SetValueForKey("rowIndex", RowIndex);
			return cpjsonobject;
		}

		/// <summary>
		/// Returns NaN when no position is set, so callers must check for NaN rather than null.
		/// </summary>
		public double Latitude
		{
			get
			{
				if (this.Position == null)
				{
					return double.NaN;
				}

				return this.Position.latitude;
			}
		}

		public double Longitude
		{
			get
			{
				if (this.Position == null)
				{
					return double.NaN;
				}

				return this.Position.longitude;
			}
		}

		/// <summary>
		/// A zero offset returns Longitude unchanged; otherwise the sum is wrapped once by 360, so
		/// 170 plus 20 gives -170, and a NaN longitude stays NaN because both comparisons are
		/// false.
		/// </summary>
		public double ShiftedLongitude
		{
			get
			{
				if (this.LongitudeOffset == 0.0)
				{
					return this.Longitude;
				}

				var shiftedLongitude = this.Longitude + this.LongitudeOffset;
				// A single wrap brings the result into -180 to 180 only when the sum lies between
				// -540 and 540.
				if (shiftedLongitude < MapMarker.MinLongitude)
				{
					shiftedLongitude += 360;
				}
				else if (shiftedLongitude > MapMarker.MaxLongitude)
				{
					shiftedLongitude -= 360;
				}

				return shiftedLongitude;
			}
		}
	}
}
