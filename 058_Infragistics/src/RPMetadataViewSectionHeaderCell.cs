/*
 * Section header showing a required-field marker with an optional search bar below it. The inner
 * header cell is created lazily by SectionCell on first access, which the constructor triggers by
 * setting the background color and the required flag.
 */
using System;
namespace Infragistics
{
	public class RPMetadataViewSectionHeaderCell : RPMetadataSearchCell
	{
		RPGridViewRequiredSectionHeaderCell _sectionCell;
		private String _identifier;

	    public RPMetadataViewSectionHeaderCell(string contextId, string identifier, ObjectBlock searchChangedBlock) 
			: base(contextId, searchChangedBlock) 
	    {
			this._identifier = identifier;

			this.SetBackgroundColor(this.CurrentTheme.MainBackgroundColor);
			this.SetIsRequired(true);
	    }

		public override void SetBackgroundColor(CPColor color)
		{
			base.SetBackgroundColor(color);
			// The color is applied to both this cell and the inner header so that they match.
			this.SectionCell.SetBackgroundColor(color); 
		}

		/// <summary>
		/// Creates the inner header cell and adds it as a subview on first access, then returns the
		/// same instance; subclasses may override this.
		/// </summary>
		protected virtual RPGridViewRequiredSectionHeaderCell SectionCell 
		{ 
			get
			{
				if (this._sectionCell == null)
				{
					_sectionCell = new RPGridViewRequiredSectionHeaderCell(this.ContextId, this._identifier);
					this.AddSubview(_sectionCell);
				}
				return this._sectionCell;
			}
		}

		public virtual void SetIsRequired(bool isRequired)
		{
			this.SectionCell.IsRequired = isRequired;
		}

		public void SetSectionText(String text)
		{
			this.SectionCell.TextLabel.SetText(text);
		}

		/// <summary>
		/// With search enabled, the header takes the top half and the search bar the bottom half;
		/// otherwise the header fills the cell.
		/// </summary>
		public override void SizeChanged(double w, double h)
		{
			base.SizeChanged(w, h);
			if (this.EnableSearch)
			{
				this.MeasureView(this.SectionCell, 0, 0, w, h / 2);
				this.MeasureView(this._searchBar, 0, h / 2, w, h / 2);
			}
			else
			{
				this.MeasureView(this.SectionCell, 0, 0, w, h);
			}
		}
	}
}
