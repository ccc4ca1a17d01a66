// Stand-in for Infragistics.Win.UltraWinCalcManager (UltraCalcManager, CalcSettings, NamedReference): keeps the
// formula settings of controls and the named references that formulas can use. The programs only store and edit
// formula text here (the screens that would compute with it are never shown), so nothing is evaluated.
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Forms;
using Infragistics.Win.CalcEngine;

namespace Infragistics.Win.UltraWinCalcManager
{
    public enum CalcErrorIconAlignment { Manual, TopRightCorner }

    public class UltraCalcManager : Component, ISupportInitialize
    {
        private readonly Dictionary<object, CalcSettings> settings = new Dictionary<object, CalcSettings>();

        public UltraCalcManager(IContainer container) { container?.Add(this); }

        public ContainerControl ContainingControl { get; set; }

        public NamedReferencesCollection NamedReferences { get; } = new NamedReferencesCollection();

        public void SetCalcSettings(object control, CalcSettings calcSettings)
        {
            calcSettings.Manager = this;
            settings[control] = calcSettings;
        }

        public CalcSettings GetCalcSettings(object control)
        {
            if (!settings.TryGetValue(control, out var calcSettings))
                SetCalcSettings(control, calcSettings = new CalcSettings());
            return calcSettings;
        }

        public void SetUseInCalcManager(object control, bool value) { }

        public void BeginInit() { }
        public void EndInit() { }
    }

    /// <summary>The formula of a control's property; its operands are the manager's named references.</summary>
    public class CalcSettings : IFormulaProvider
    {
        internal UltraCalcManager Manager;

        public CalcSettings() { }

        public CalcSettings(string name, string formula, object errorIcon, string propertyName, CalcErrorIconAlignment errorIconAlignment, object errorIconPadding)
        {
            Formula = formula;
            PropertyName = propertyName;
        }

        public string Formula { get; set; }
        public string PropertyName { get; set; }

        public IEnumerable<string> Operands => Manager == null ? Enumerable.Empty<string>() : Manager.NamedReferences.Select(r => "[//" + r.Key + "]");
    }

    public class NamedReference
    {
        public string Key { get; set; }
        public string Category { get; set; }
        public string Formula { get; set; }
        public object Tag { get; set; }
    }

    public class NamedReferencesCollection : List<NamedReference>
    {
    }
}
