/*
 * Draws a preview of a whole dashboard. Each widget of the model becomes one item of the base
 * class's flow layout, sized by the widget's own column and row spans or, under auto layout, by
 * spans computed from its index and the widget count. Made-up numeric series are generated per
 * item and cached in the context's memory state manager under a key built from the id. Later calls
 * with the same key reuse those series. SetModel fills the list that ResolveData reads by index.
 */
namespace Infragistics
{
	using Infragistics.ReportPlus.DashboardModel;

	public class DynamicDashboardThumbnail : DynamicThumbnailBase
	{
		IDashboardDocument _model;
        /// <summary>
        /// One entry per item in widget order, each a double[] that ResolveData casts back out;
        /// taken from the memory state manager when the key exists.
        /// </summary>
        CPList _data;
        public DynamicDashboardThumbnail(string contextId): base(contextId)
        {
            Infragistics.UIUtility.SetAccessibilityName(this, "dynamicDashboardThumbnail");
        }
		public void SetModel(string dbID, IDashboardDocument model)
		{
			SetModel(dbID, null, model);
		}

        public override void SetModel(string dbID,Widget widget , IDashboardDocument model)
        {
			base.SetModel(dbID,widget,model);
			// A null id falls back to one fixed key, so every id-less call in the same context
			// shares one cache entry.
			if (dbID == null)
			{
				dbID = "temp";
			}
			if (widget != null && widget.Id != null)
			{
				// Example: id "db1" with widget Id "w7" gives the key "db1_w7".
				dbID = string.Concat(dbID, "_", widget.Id);
			}
			this._model = model;
			// Runs before Defintion.NumberOfItems is read below.
			ReloadDef();
            if (dbID != null && CPMemoryStateManager.Manager(ContextId).ContainsKey(dbID))
            {
                _data = CPMemoryStateManager.Manager(ContextId).GetListValue(dbID);
            }
            else
            {
                _data = new CPList();
            }
            // The cache is only topped up, never trimmed. Example: 3 cached entries and 5 items
            // give diff 2, filling indexes 3 and 4.
            if (_data.Count < Defintion.NumberOfItems)
			{

				var diff = (Defintion.NumberOfItems - _data.Count);
				for (int i = 0; i < diff; i++)
				{
					// Looks up the widget at the next free index, _data.Count, which grows by one
					// each pass, so each series lines up with its widget.
					var w = GetWidgetAtIndex(this._data.Count);
                                    int xValueCount = 50;
                                    if (w != null)
                                    {
                                        string visualizationType = w.VisualizationSettings == null ? null : w.VisualizationSettings.VisualizationType;
                                        // Pie charts get 100 values; other or missing widgets keep
                                        // the default 50.
                                        if (visualizationType != null && visualizationType.Equals("CHART") && ((ChartVisualizationSettings)w.VisualizationSettings).ChartType == DashboardChartType.Pie)
                                        {
                                            xValueCount = 100;
                                        }
						}

                                    _data.Add(GenerateData(xValueCount));
				}
                // Written back only when entries were added.
                CPMemoryStateManager.Manager(ContextId).SetValue(dbID, _data);
			}
            // Rendering waits until the view has a positive size.
            if (CurrentHeight > 0 && CurrentWidth > 0)
            {
                Render(false);
            }
        }

        public override int NumberOfItemsInFlowLayout()
		{
			if (_model == null)
			{
				return 0;
			}
			return this._model.Widgets.Count;
		}
        public override int HorizontalBlocksForItemInFlowLayout(int index)
		{
			if (_model == null)
			{
                return 0;
			}
			
            if (_model.UseAutoLayout)
            {
                // Under auto layout the widget's own ColumnSpan is ignored.
                return GetAutoLayoutColSpan(index, this._model.Widgets.Count);

            }
			return this._model.Widgets[index].ColumnSpan;
		}
        public override int VerticalBlocksForItemInFlowLayout(int index)
		{
                if (_model == null )
                {
                    return 0;
                }
            
			if (_model.UseAutoLayout)
			{
				return GetAutoLayoutRowSpan(index, this._model.Widgets.Count);
			}
			return this._model.Widgets[index].RowSpan;
		}
	
		protected override double[] ResolveData(int index)
		{
			return (double[])this._data[index];
		}

		protected Widget GetWidgetAtIndex(int index)
		{
            if (this._model != null)
            {
                var b = this._model.Widgets[index];
                // Returns null when there is no model or the entry is not a Widget; callers then
                // use 50 values, no settings and no title.
                if (b is Widget)
                {
                    return (Widget)b;
                }
            }

			return null;
		}



        protected override VisualizationSettings ResolveSettings(int index)
        {
            Widget w = GetWidgetAtIndex(index);

            if (w != null)
				{
                return w.VisualizationSettings;
            }
            return null;
        }


        protected override string ResolveTitle(int index)
        {
            Widget w = GetWidgetAtIndex(index);
            if (w != null)
                {
                // A hidden title yields null instead of the title text.
                if (w.IsTitleVisible)
                {
                    return w.Title;
                }
            }
            return null;
        }

        public override double GetCalculatedWidth()
		{
			return NativeUIUtility.Utility().Densify(100);
		}
	}
    
}
