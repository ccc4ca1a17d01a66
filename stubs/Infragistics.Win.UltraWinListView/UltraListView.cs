// Stand-in for Infragistics.Win.UltraWinListView (UltraListView, UltraListViewItem): a ListView that shows
// each item's value with its image, and keeps each item's key.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinListView
{
    public enum UltraListViewStyle { Details, List, Icons, Tiles, Thumbnails }

    public class UltraListViewItem
    {
        public string Key { get; set; }
        public object Value { get; set; }
        public object Tag { get; set; }
        public Appearance Appearance { get; set; } = new Appearance();
    }

    public class ViewSettings
    {
        public ImageList ImageList { get; set; }
        public bool MultiColumn { get; set; }
        public int ColumnWidth { get; set; }
    }

    public class ItemSettings
    {
        public DefaultableBoolean AllowEdit { get; set; }
        public bool HotTracking { get; set; }
    }

    public class UltraListViewItemsCollection : IEnumerable<UltraListViewItem>
    {
        private readonly List<UltraListViewItem> list = new List<UltraListViewItem>();
        private readonly UltraListView owner;

        internal UltraListViewItemsCollection(UltraListView owner)
        {
            this.owner = owner;
        }

        public int Count => list.Count;
        public UltraListViewItem this[int index] => list[index];

        public UltraListViewItem Add(UltraListViewItem item)
        {
            list.Add(item);
            owner.ShowItem(item);
            return item;
        }

        public void Clear()
        {
            list.Clear();
            ((ListView)owner).Items.Clear();
            owner.SmallImageList?.Images.Clear();
        }

        public IEnumerator<UltraListViewItem> GetEnumerator() => list.GetEnumerator();
        IEnumerator IEnumerable.GetEnumerator() => list.GetEnumerator();
    }

    public class UltraListView : ListView, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }

        private UltraListViewStyle view;

        public UltraListView()
        {
            Items = new UltraListViewItemsCollection(this);
            base.View = System.Windows.Forms.View.Details;
            Columns.Add("", 200);
            HeaderStyle = ColumnHeaderStyle.None;
        }

        public new UltraListViewItemsCollection Items { get; }
        public Infragistics.Win.UltraWinScrollBar.ScrollBarLook ScrollBarLook { get; } = new Infragistics.Win.UltraWinScrollBar.ScrollBarLook();
        public ItemSettings ItemSettings { get; } = new ItemSettings();
        public ViewSettings ViewSettingsList { get; } = new ViewSettings();
        public ViewSettings ViewSettingsIcons { get; } = new ViewSettings();

        public new UltraListViewStyle View
        {
            get => view;
            set
            {
                view = value;
                base.View = value == UltraListViewStyle.Icons || value == UltraListViewStyle.Thumbnails ? System.Windows.Forms.View.LargeIcon : value == UltraListViewStyle.Tiles ? System.Windows.Forms.View.Tile : System.Windows.Forms.View.Details;
            }
        }

        internal void ShowItem(UltraListViewItem item)
        {
            if (ViewSettingsList.ColumnWidth > 0) Columns[0].Width = ViewSettingsList.ColumnWidth;
            var shown = new ListViewItem(Convert.ToString(item.Value)) { Name = item.Key, Tag = item };
            if (item.Appearance.Image is Image image)
            {
                if (SmallImageList == null) SmallImageList = new ImageList();
                SmallImageList.Images.Add(image);
                shown.ImageIndex = SmallImageList.Images.Count - 1;
            }
            base.Items.Add(shown);
        }
    }
}
