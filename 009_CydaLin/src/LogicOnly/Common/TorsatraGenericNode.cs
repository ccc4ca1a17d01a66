/*
 * Holds one node of a GoXam graph model keyed by int, carrying work-order, part,
 * inventory-transaction, quantity and cost fields plus a Children collection for tree display.
 * Most members are plain auto-properties whose DisplayName attributes supply the labels a
 * property-descriptor-based view shows, and only BackgroundColor and ForegroundColor raise
 * PropertyChanged. Setting BackgroundColor to a different brush notifies listeners and then
 * recomputes ForegroundColor as black or white from its brightness, so callers set the background
 * and read the foreground. The three cost totals and the humanized due date are computed on every
 * read from other properties.
 */
using CydaLin.LogicOnly.Enums;
using Humanizer;
using Northwoods.GoXam.Model;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Windows.Media;

namespace CydaLin.LogicOnly.Common
{
    /// <summary>
    /// Key, Text, ToKeys and FromKeys come from GraphModelNodeData&lt;int&gt;;
    /// INotifyPropertyChanged is met by the event below, raised through OnPropertyChanged.
    /// </summary>
    public class TorsatraGenericNode : GraphModelNodeData<int>, INotifyPropertyChanged
    {
        /// <summary>
        /// Starts with empty link-key lists and an empty Children collection so callers can add to
        /// them without null checks; every other property keeps its default (null for strings and
        /// nullables, 0 for Level, NodeWidth and DaysInInventory).
        /// </summary>
        public TorsatraGenericNode()
        {
            ToKeys = new List<int>();
            FromKeys = new List<int>();
            Children = new ObservableCollection<TorsatraGenericNode>();
        }
        /// <summary>
        /// Raised only for BackgroundColor and ForegroundColor, so changing any other property
        /// after binding does not refresh a view by itself.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;

        [DisplayName("Node Type")]
        public NodeType NodeType
        {
            get; set;
        }

        [DisplayName("Level")]
        public int Level
        {
            get; set;
        }

        [DisplayName("WO/Eng Master")]
        public string WORKORDER_TYPE
        { get; set; }

        [DisplayName("Base Id")]
        public string WORKORDER_BASE_ID
        { get; set; }

        [DisplayName("Lot Id")]
        public string WORKORDER_LOT_ID
        { get; set; }

        [DisplayName("Split Id")]
        public string WORKORDER_SPLIT_ID
        { get; set; }

        [DisplayName("Sub Id")]
        public string WORKORDER_SUB_ID
        { get; set; }

        [DisplayName("SubOrd WO Sub Id")]
        public string SUBORD_WO_SUB_ID
        { get; set; }

        [DisplayName("Status")]
        public string STATUS
        { get; set; }

        [DisplayName("Op Seq #")]
        public int? OPERATION_SEQ_NO
        { get; set; }

        [DisplayName("Req Pc#")]
        public int? PIECE_NO
        { get; set; }

        [DisplayName("Part Id")]
        public string PART_ID
        { get; set; }

        [DisplayName("Part Desc")]
        public string PART_DESC
        { get; set; }

        [DisplayName("Stk UM")]
        public string STOCK_UM
        { get; set; }

        [DisplayName("Prod Code")]
        public string PRODUCT_CODE
        { get; set; }

        [DisplayName("Cmdty")]
        public string COMMODITY_CODE
        { get; set; }

        [DisplayName("Cons")]
        public string CONSUMABLE
        { get; set; }

        [DisplayName("Fab")]
        public string FABRICATED
        { get; set; }

        [DisplayName("Pub")]
        public string PURCHASED
        { get; set; }

        [DisplayName("Def Eng Master")]
        public string ENGINEERING_MSTR
        { get; set; }

        [DisplayName("Trx Id")]
        public int? TRANSACTION_ID
        { get; set; }

        [DisplayName("Trx Date")]
        public DateTime? TRANSACTION_DATE
        { get; set; }

        [DisplayName("Due Date")]
        public DateTime? DUE_DATE
        { get; set; }

        [DisplayName("Due Date (words)")]
        public string DUE_DATE_HUMANIZED
        {
            // Returns an empty string when no due date is set, otherwise Humanizer's wording of
            // DUE_DATE relative to the current time; it is recomputed on each read and no event
            // fires when DUE_DATE changes.
            get => DUE_DATE.HasValue ? DUE_DATE.Humanize() : "";
        }

        [DisplayName("Trx Type Desc")]
        public string TRX_TYPE_STRING
        { get; set; }

        [DisplayName("Trx Type")]
        public string TRX_TYPE
        { get; set; }

        [DisplayName("Trx In")]
        public int? IN_TRANS_ID
        { get; set; }

        [DisplayName("Trx Out")]
        public int? OUT_TRANS_ID
        { get; set; }

        [DisplayName("Trx Desc")]
        public string INV_TRX_DESC
        { get; set; }

        [DisplayName("Whse")]
        public string WAREHOUSE_ID
        { get; set; }

        [DisplayName("Trx UserId")]
        public string TransactionUserId
        { get; set; }

        [DisplayName("CO")]
        public string CUST_ORDER_ID
        { get; set; }


        [DisplayName("CO Ln#")]
        public int? CUST_ORDER_LINE_NO
        { get; set; }


        [DisplayName("Resource Id")]
        public string RESOURCE_ID
        { get; set; }

        [DisplayName("PO")]
        public string PURC_ORDER_ID
        { get; set; }

        [DisplayName("PO Ln#")]
        public int? PURC_ORDER_LINE_NO
        { get; set; }

        [DisplayName("Trx Qty")]
        public decimal? QTY
        { get; set; }

        [DisplayName("Co-Product")]
        public string IsCoProduct
        { get; set; }

        [DisplayName("Comments")]
        public string Comments
        { get; set; }

        [DisplayName("Req Usage UoM")]
        public string USAGE_UM
        { get; set; }

        [DisplayName("Act Mat Cost")]
        public decimal? ACT_MATERIAL_COST
        { get; set; }

        [DisplayName("Act Labor Cost")]
        public decimal? ACT_LABOR_COST
        { get; set; }

        [DisplayName("Act Bur Cost")]
        public decimal? ACT_BURDEN_COST
        { get; set; }

        [DisplayName("Act Ser Cost")]
        public decimal? ACT_SERVICE_COST
        { get; set; }

        [DisplayName("Act Total Cost")]
        public decimal? ACT_TOTAL_COST
        {
            // Uses lifted decimal? addition, so the total is null if any part is null: material
            // 10, labor 5, burden null, service 2 gives null, not 17.
            get => ACT_MATERIAL_COST + ACT_LABOR_COST + ACT_BURDEN_COST + ACT_SERVICE_COST;
        }

        [DisplayName("Unit Mat Cost")]
        public decimal? UNIT_MATERIAL_COST
        { get; set; }

        [DisplayName("Unit Labor Cost")]
        public decimal? UNIT_LABOR_COST
        { get; set; }

        [DisplayName("Unit Bur Cost")]
        public decimal? UNIT_BURDEN_COST
        { get; set; }

        [DisplayName("Unit Ser Cost")]
        public decimal? UNIT_SERVICE_COST
        { get; set; }

        [DisplayName("Unit Total Cost")]
        public decimal? UNIT_TOTAL_COST
        {
            // Same null rule as ACT_TOTAL_COST, applied to the four per-unit parts.
            get => UNIT_MATERIAL_COST + UNIT_LABOR_COST + UNIT_BURDEN_COST + UNIT_SERVICE_COST;
        }

        [DisplayName("Bur Percent")]
        public decimal? BURDEN_PERCENT
        { get; set; }

        [DisplayName("Bur per Unit")]
        public decimal? BURDEN_PER_UNIT
        { get; set; }

        [DisplayName("Est Mat Cost")]
        public decimal? EST_MATERIAL_COST
        { get; set; }

        [DisplayName("Est Labor Cost")]
        public decimal? EST_LABOR_COST
        { get; set; }

        [DisplayName("Est Bur Cost")]
        public decimal? EST_BURDEN_COST
        { get; set; }

        [DisplayName("Est Ser Cost")]
        public decimal? EST_SERVICE_COST
        { get; set; }

        [DisplayName("Est Total Cost")]
        public decimal? EST_TOTAL_COST
        {
            // Same null rule again, so all four estimates must be set to get a total.
            get => EST_MATERIAL_COST + EST_LABOR_COST + EST_BURDEN_COST + EST_SERVICE_COST;
        }

        [DisplayName("WO Desired Qty")]
        public decimal? DESIRED_QTY
        { get; set; }

        [DisplayName("WO Received Qty ")]
        public decimal? RECEIVED_QTY
        { get; set; }

        [DisplayName("Run Hours")]
        public decimal? RUN_HRS
        { get; set; }

        [DisplayName("OP. Calc End Qty")]
        public decimal? CALC_END_QTY
        { get; set; }

        [DisplayName("Qty Per")]
        public decimal? QTY_PER
        { get; set; }

        [DisplayName("Issued Qty")]
        public decimal? ISSUED_QTY
        { get; set; }

        [DisplayName("Qty Due")]
        public decimal? QTY_DUE
        { get; set; }

        [DisplayName("Req. Calc Qty")]
        public decimal? CALC_QTY
        { get; set; }

        [DisplayName("Qty Per Type")]
        public string QTY_PER_TYPE
        { get; set; }

        /// <summary>
        /// Represents the list of child nodes for the current node.
        /// Each child node is an instance of <see cref="TorsatraGenericNode"/>.
        /// </summary>
        public ObservableCollection<TorsatraGenericNode> Children { get; set; }

        /// <summary>
        /// Unlike the quantity fields this is a non-nullable double, so an unset value reads as 0
        /// rather than null.
        /// </summary>
        [DisplayName("Days in Inventory")]
        public double DaysInInventory
        { get; set; }

        [DisplayName("Qty On Hnd")]
        public decimal? QTY_ON_HAND
        { get; set; }

        [DisplayName("Qty Available Iss")]
        public decimal? QTY_AVAILABLE_ISS
        { get; set; }

        [DisplayName("Qty Available MRP")]
        public decimal? QTY_AVAILABLE_MRP
        { get; set; }

        [DisplayName("Qty On Order")]
        public decimal? QTY_ON_ORDER
        { get; set; }

        [DisplayName("Qty In Demand")]
        public decimal? QTY_IN_DEMAND
        { get; set; }

        [DisplayName("Qty Committed")]
        public decimal? QTY_COMMITTED
        { get; set; }

        [DisplayName("Total Transaction Cost")]
        public decimal? TOT_TRANS_COST
        { get; set; }

        [DisplayName("Costed Qty (Inv Trans)")]
        public decimal? COSTED_QTY
        { get; set; }

        [DisplayName("Total Distributed Qty")]
        public decimal? TOT_DISTRIBUTED_QTY
        { get; set; }

        [DisplayName("Total Distributed Cost ")]
        public decimal? TOT_DISTRIBUTED_COST
        { get; set; }

        /// <summary>
        /// Holds whatever brush was last assigned, including null.
        /// </summary>
        private Brush _backgroundColor;
        public Brush BackgroundColor
        {
            get => _backgroundColor;
            set
            {
                // Brush has no value equality, so this compares references: a new brush object of
                // the same color still counts as a change and re-fires both notifications, while
                // reassigning the same instance does nothing.
                if (_backgroundColor != value)
                {
                    _backgroundColor = value;
                    OnPropertyChanged(nameof(BackgroundColor));
                    // Runs after the background notification, so listeners see BackgroundColor
                    // change first and ForegroundColor second.
                    UpdateForegroundColor(); // Update Foreground dynamically
                }
            }
        }

        // Text color
        private Brush _foregroundColor;
        /// <summary>
        /// Only UpdateForegroundColor assigns this, so it stays null until a SolidColorBrush
        /// background is set.
        /// </summary>
        public Brush ForegroundColor
        {
            get => _foregroundColor;
            private set
            {
                // Raises the event on every assignment, even when the same brush is assigned
                // again.
                _foregroundColor = value;
                OnPropertyChanged(nameof(ForegroundColor));
            }
        }

        public int NodeWidth { get; set; }

        public object ExtraField { get; set; }


        public override string ToString()
        {
            // A null Text just leaves the tail of the string empty.
            return "Node Key: " + Key + " Type: " + NodeType + " --> " + Text;
        }

        // misc helpers
        protected void OnPropertyChanged(string propertyName)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
        /// <summary>
        /// Determines the contrast-friendly text color (black or white) based on background brightness.
        /// </summary>
        private void UpdateForegroundColor()
        {
            // Only solid brushes are handled; a null, gradient or image background leaves
            // ForegroundColor at its previous value.
            if (_backgroundColor is SolidColorBrush solidBrush)
            {
                var color = solidBrush.Color;
                // Weights red, green and blue by 0.299, 0.587 and 0.114 and scales to 0..1,
                // ignoring alpha. DarkCyan (0,139,139): (81.59 + 15.85) / 255 ≈ 0.38, giving white
                // text; PeachPuff (255,218,185): 225.3 / 255 ≈ 0.88, giving black.
                double luminance = (0.299 * color.R + 0.587 * color.G + 0.114 * color.B) / 255;
                // The test is strictly greater, so a luminance of exactly 0.5 gets white text.
                ForegroundColor = luminance > 0.5 ? Brushes.Black : Brushes.White;
            }
        }
    }
}
