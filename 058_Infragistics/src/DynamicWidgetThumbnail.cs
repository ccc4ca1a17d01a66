/*
 * Draws a preview of a single widget as the only item of the base class's flow layout, spanning 60
 * by 60 blocks, with padding and titles switched off. SetModel builds the cache key as the
 * dashboard thumbnail does, but hands the suffixed key to base.SetModel. It then tops up the
 * cached series in the context's memory state manager with 50-value arrays and renders once the
 * view has a positive size.
 */
namespace Infragistics
{
	using Infragistics.ReportPlus.DashboardModel;

	public class DynamicWidgetThumbnail : DynamicThumbnailBase
	{
		Widget _widget;
        IDashboardDocument _dashboard;
        CPList _data;
        public DynamicWidgetThumbnail(string contextId) : base(contextId)
        {
			
		}

        public override bool SupportsWidgetPadding
		{
			get
			{
				return false;
			}
		}

		public override bool SupportsWidgetTitles
		{
			get
			{
				return false;
			}
		}

        public override void SetModel(string dbID, Widget widget, IDashboardDocument dashboard)
        {
            _widget = widget;
            _dashboard = dashboard;
			if (dbID == null)
			{
				dbID = "temp";
			}
			if (_widget != null && _widget.Id != null)
			{
				dbID = string.Concat(dbID, "_", _widget.Id);
			}
			base.SetModel(dbID, widget, dashboard);
            if (dbID != null && CPMemoryStateManager.Manager(ContextId).ContainsKey(dbID))
            {
                _data = CPMemoryStateManager.Manager(ContextId).GetListValue(dbID);
            }
            else
            {
                _data = new CPList();
            }
            // Every missing entry gets 50 values. There is no pie-chart check here.
            if (_data.Count< Defintion.NumberOfItems)
            {
				
                var diff = (Defintion.NumberOfItems - _data.Count);
                for (int i =0; i<diff;i++)
				{
                    _data.Add(GenerateData(50));
				}
                // Written back only when entries were added.
                CPMemoryStateManager.Manager(ContextId).SetValue(dbID, _data);
            }

            if (CurrentHeight >0 && CurrentWidth >0 )
			{
                Render(false);
			}
            
            
        }

        public override int NumberOfItemsInFlowLayout()
		{
			return 1;
		}
        public override int HorizontalBlocksForItemInFlowLayout(int index)
		{
			return 60;
		}
        public override int VerticalBlocksForItemInFlowLayout(int index)
		{
			return 60;
		}

		protected override VisualizationSettings ResolveSettings(int index)
		{
			if (this._widget == null)
			{
				return null;
			}
			return _widget.VisualizationSettings;
		}

		protected override string ResolveTitle(int index)
		{
            if (_widget.IsTitleVisible)
            {
                return _widget.Title;
            }
            return null;
		}

		protected override double[] ResolveData(int index)
		{
            // Returns null until SetModel has created the list.
            if (_data==null)
            {
                return null;
            }
			return (double[])_data[index];
		}
		
	}
}
