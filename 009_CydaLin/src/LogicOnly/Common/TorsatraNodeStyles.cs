/*
 * Keeps one brush per node or transaction category, each starting with a default solid color, and
 * can write them to a JSON file or read colors from one. SaveToFile serializes the public
 * properties with BrushJsonConverter registered; LoadFromFile reads the file as a flat map of
 * property name to color string and assigns a new SolidColorBrush to each Brush property whose
 * name is a key. The DisplayName and Category attributes give each brush a label and a group
 * (Cards, Transactions, Misc, Documents) for a property-descriptor-based editor.
 */
using System.ComponentModel;
using System.Text.Json.Serialization;
using System.Windows.Media;

namespace CydaLin.LogicOnly.Common
{
    public class TorsatraNodeStyles
    {
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Overwrites filePath with indented JSON of this instance's public properties; I/O errors
        /// from File.WriteAllText reach the caller.
        /// </summary>
        public void SaveToFile(string filePath)
        {
            var options = new System.Text.Json.JsonSerializerOptions
            {
                WriteIndented = true // Ensures the output file is readable
            };
            // Registered so Brush-typed properties are written by the custom converter rather than
            // by default member-by-member serialization.
            options.Converters.Add(new BrushJsonConverter());

            string json = System.Text.Json.JsonSerializer.Serialize(this, options);
            System.IO.File.WriteAllText(filePath, json);
        }
        /// <summary>
        /// A missing file returns with no change, keeping defaults or earlier loaded colors; keys
        /// with no matching Brush property are ignored, and Brush properties without a key keep
        /// their current value.
        /// </summary>
        public void LoadFromFile(string filePath)
        {
            if (!System.IO.File.Exists(filePath))
            {
                return;
            }

            var options = new System.Text.Json.JsonSerializerOptions();
            options.Converters.Add(new BrushJsonConverter());

            var json = System.IO.File.ReadAllText(filePath);
            // The document must be one JSON object whose values are all strings, or Deserialize
            // throws; keys then match property names case-sensitively.
            var colorDict = System.Text.Json.JsonSerializer.Deserialize<System.Collections.Generic.Dictionary<string, string>>(json, options);

            // A JSON null literal yields no dictionary and is treated like a missing file.
            if (colorDict == null)
            {
                return;
            }

            // Reflection: Set properties dynamically based on dictionary keys
            foreach (var property in this.GetType().GetProperties(System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.Public))
            {
                // The type test is equality, not assignability, so only properties declared
                // exactly as Brush qualify.
                if (property.PropertyType == typeof(System.Windows.Media.Brush) &&
                    colorDict.ContainsKey(property.Name))
                {
                    // ColorConverter takes names such as "DarkCyan" or hex such as "#FF008B8B"; an
                    // unrecognized string throws, leaving properties set earlier in the loop
                    // already replaced. Each load makes a fresh brush, so references held
                    // elsewhere to the old one do not change.
                    var brush = new System.Windows.Media.SolidColorBrush((Color)System.Windows.Media.ColorConverter.ConvertFromString(colorDict[property.Name]));
                    property.SetValue(this, brush);
                }
            }
        }

        /// <summary>
        /// Each instance gets its own default brushes; several categories share a color (Crimson
        /// for Work Order Header and Issue to WO, DarkCyan for Root and Receipt-Return from PO), so
        /// color alone does not tell them apart.
        /// </summary>
        [DisplayName("Root")]
        [Category("Cards")]
        public Brush BrushRoot
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkCyan);

        [DisplayName("Work Order Header")]
        [Category("Cards")]
        public Brush BrushWorkOrderHeader
        {
            get; set;
        } = new SolidColorBrush(Colors.Crimson);

        [DisplayName("Eng Master Header")]
        [Category("Cards")]
        public Brush BrushEngMasterHeader
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkOrchid);

        [DisplayName("Sub-Assembly")]
        [Category("Cards")]
        public Brush BrushSubAssembly
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkBlue);

        [DisplayName("Operation")]
        [Category("Cards")]
        public Brush BrushOperation
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkGreen);

        [DisplayName("Requirement")]
        [Category("Cards")]
        public Brush BrushRequirement
        {
            get; set;
        } = new SolidColorBrush(Colors.Blue);

        [DisplayName("Issue to WO")]
        [Category("Transactions")]
        public Brush BrushIssueToWorkOrder
        {
            get; set;
        } = new SolidColorBrush(Colors.Crimson);

        [DisplayName("Issue Return from WO")]
        [Category("Transactions")]
        public Brush BrushIssueReturnFromWorkOrder
        {
            get; set;
        } = new SolidColorBrush(Colors.Black);

        [DisplayName("Split")]
        [Category("Cards")]
        public Brush BrushSplit
        {
            get; set;
        } = new SolidColorBrush(Colors.Red);

        [DisplayName("Part")]
        [Category("Cards")]
        public Brush BrushPart
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkMagenta);

        [DisplayName("IN Inventory Transaction")]
        [Category("Transactions")]
        public Brush BrushInTransaction
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkOliveGreen);

        [DisplayName("OUT Inventory Transaction")]
        [Category("Transactions")]
        public Brush BrushOutTransaction
        {
            get; set;
        } = new SolidColorBrush(Colors.Maroon);

        [DisplayName("Ship to Cust Order")]
        [Category("Transactions")]
        public Brush BrushShipToCustomerOrder
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkRed);

        [DisplayName("Ship-Return from Cust Order")]
        [Category("Transactions")]
        public Brush BrushShipReturnFromCustomerOrder
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkGreen);

        [DisplayName("Receipt from WO")]
        [Category("Transactions")]
        public Brush BrushReceivedFromWorkOrder
        {
            get; set;
        } = new SolidColorBrush(Colors.Green);

        [DisplayName("Receipt-Return from WO")]
        [Category("Transactions")]
        public Brush BrushReceiveReturnFromWorkOrder
        {
            get; set;
        } = new SolidColorBrush(Colors.MediumVioletRed);

        [DisplayName("Receipt from PO")]
        [Category("Transactions")]
        public Brush BrushReceivedFromPO
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkOrchid);

        [DisplayName("Receipt-Return from PO")]
        [Category("Transactions")]
        public Brush BrushReceiveReturnFromPO
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkCyan);

        [DisplayName("Generic Receipt")]
        [Category("Transactions")]
        public Brush BrushReceiveFromUndefinedSource
        {
            get; set;
        } = new SolidColorBrush(Colors.Cyan);

        [DisplayName("Adjust-In")]
        [Category("Transactions")]
        public Brush BrushAdjustIn
        {
            get; set;
        } = new SolidColorBrush(Colors.Navy);

        [DisplayName("Adjust-Out")]
        [Category("Transactions")]
        public Brush BrushAdjustOut
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkGoldenrod);

        [DisplayName("Transfer between Loc")]
        [Category("Transactions")]
        public Brush BrushTransferBetweenLoc
        {
            // A light default: (255,218,185) has luminance about 0.88, so TorsatraGenericNode's
            // rule would pick black text for it as a node background, where dark defaults such as
            // DarkRed get white.
            get; set;
        } = new SolidColorBrush(Colors.PeachPuff);

        [DisplayName("Undefined")]
        [Category("Misc")]
        public Brush BrushUndefined
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkRed);

        [DisplayName("Missing Eng-Master")]
        [Category("Misc")]
        public Brush BrushMissingEngMaster
        {
            get; set;
        } = new SolidColorBrush(Colors.DeepPink);

        [DisplayName("WO or Eng Master already Exploded")]
        [Category("Misc")]
        public Brush BrushWoOrMasterAlreadyExploded
        {
            get; set;
        } = new SolidColorBrush(Colors.Black);

        [DisplayName("Customer Order")]
        [Category("Documents")]
        public Brush BrushCustomerOrder
        {
            get; set;
        } = new SolidColorBrush(Colors.Indigo);

        [DisplayName("Purchase Order")]
        [Category("Documents")]
        public Brush BrushPurchaseOrder
        {
            get; set;
        } = new SolidColorBrush(Colors.DarkOrange);
    }
}
