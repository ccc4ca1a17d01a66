#region Using directives
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core;

#endregion Using directives



namespace Infragistics.Reveal.Documents.OfficeOpenXml.Core
{
    /// <summary>
    /// Represents the CT_BlipFillPropertiesBase element.
    /// </summary>
    internal class CT_BlipFillPropertiesBase
    {
        /// <summary>
        /// Gets or sets the dpi attribute value.
        /// </summary>
		public uint? Dpi
        {
			// Null means the attribute is absent, which is different from zero.
			get;
			set;
        }

		/// <summary>
		/// Gets or sets the rotWithShape attribute value.
		/// </summary>
		public bool? RotWithShape
		{
			get;
			set;
		}


		/// <summary>
		/// Gets or sets the CT_RelativeRect child element value.
		/// </summary>
		public CT_RelativeRect SrcRect
		{
			get;
			set;
		}
    }

	internal class CT_BlipFillProperties : CT_BlipFillPropertiesBase, IEG_FillProperties
	{
		#region IEG_FillProperties Members

		/// <summary>
		/// Double dispatch: the visitor chooses its handler from this concrete type.
		/// </summary>
		T2 IEG_FillProperties.Accept<T1, T2>(IEG_FillPropertiesVisitor<T1, T2> visitor, T1 argument)
		{
			return visitor.VisitCT_BlipFillProperties(this, argument);
		}

		#endregion //IEG_FillProperties Members

		#region Public Properties

		/// <summary>
		/// Gets or sets the CT_Blip child element value.
		/// </summary>
		public CT_Blip Blip
		{
			get;
			set;
		}

		/// <summary>
		/// Gets or sets the IEG_FillModeProperties child element value.
		/// </summary>
		public IEG_FillModeProperties FillMode
		{
			get;
			set;
		} 

		#endregion //Public Properties
	}
}
