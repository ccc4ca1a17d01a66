/*
 * Declares an internal class that holds no state and has only an empty public constructor.
 */
namespace Infragistics.Controls.Charts
{
	internal class SeriesComponentsFromView
	{
		#region Methods

        #region Public

        public SeriesComponentsFromView(){
        }


        #endregion // Public




		#endregion // Methods
	}
}
