/*
 * Graph-links node data with a color string that starts as "White" and raises change
 * notifications.
 */
using Northwoods.GoXam.Layout;
using Northwoods.GoXam.Model;

namespace CydaLin.PresentationLayer
{
	public class SimpleData : GraphLinksModelNodeData<string>
	{

		#region Color property
		public string Color
		{
			get { return _Color; }
			set
			{
				// Assigning an equal value raises no notification.
				if (_Color != value)
				{
					string oldval = _Color;
					_Color = value;
					RaisePropertyChanged("Color", oldval, value);
				}
			}
		}
		private string _Color = "White";
		#endregion
	}
}
