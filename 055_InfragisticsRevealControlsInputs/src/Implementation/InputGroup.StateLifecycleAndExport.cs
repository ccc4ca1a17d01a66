/*
 * Holds the InputGroup's observable state, a cached label count, UI lifecycle hooks and the export
 * of its visual model. Each setter stores the new value, compares it with the old one and calls
 * OnPropertyChanged with both values only when they differ. Lifecycle calls and readiness checks
 * are passed straight to View. Export builds a snapshot of the resolved "Actual" appearance values
 * and state flags, then walks Inputs, sorting each child by type into one of four lists and naming
 * any unnamed child before it exports that child.
 */
namespace Infragistics.Reveal.Controls.Inputs.Implementation
{
  using System;
  using System.Collections.Generic;
  using System.ComponentModel;
  using System.Runtime.CompilerServices;
  using System.Windows.Media;
  using Infragistics.Reveal;
  using Infragistics.Reveal.Controls.Inputs.ExportData;

  internal partial class InputGroup : IWidgetInternalObject, INotifyPropertyChanged
  {
    public double SearchTypeHoverUnderlineOpacity
    {
      get
      {
        return this._searchTypeHoverUnderlineOpacity;
      }
      set
      {
        // The field is written before the comparison, so handlers run by OnPropertyChanged read
        // the new value, and assigning an equal value raises nothing. Because NaN never equals
        // NaN, assigning NaN over NaN still raises a change.
        double hoverUnderlineOpacity = this._searchTypeHoverUnderlineOpacity;
        this._searchTypeHoverUnderlineOpacity = value;
        if (hoverUnderlineOpacity == this._searchTypeHoverUnderlineOpacity)
          return;
        this.OnPropertyChanged(nameof (SearchTypeHoverUnderlineOpacity), (object) hoverUnderlineOpacity, (object) value);
      }
    }

    public double SearchTypeFocusUnderlineOpacity
    {
      get
      {
        return this._searchTypeFocusUnderlineOpacity;
      }
      set
      {
        double underlineOpacity = this._searchTypeFocusUnderlineOpacity;
        this._searchTypeFocusUnderlineOpacity = value;
        if (underlineOpacity == this._searchTypeFocusUnderlineOpacity)
          return;
        this.OnPropertyChanged(nameof (SearchTypeFocusUnderlineOpacity), (object) underlineOpacity, (object) value);
      }
    }

    public double SearchTypeFocusUnderlineRippleOpacity
    {
      get
      {
        return this._searchTypeFocusUnderlineRippleOpacity;
      }
      set
      {
        double underlineRippleOpacity = this._searchTypeFocusUnderlineRippleOpacity;
        this._searchTypeFocusUnderlineRippleOpacity = value;
        if (underlineRippleOpacity == this._searchTypeFocusUnderlineRippleOpacity)
          return;
        this.OnPropertyChanged(nameof (SearchTypeFocusUnderlineRippleOpacity), (object) underlineRippleOpacity, (object) value);
      }
    }

    public double SearchTypeUnderlineRippleOpacity
    {
      get
      {
        return this._searchTypeUnderlineRippleOpacity;
      }
      set
      {
        double underlineRippleOpacity = this._searchTypeUnderlineRippleOpacity;
        this._searchTypeUnderlineRippleOpacity = value;
        if (underlineRippleOpacity == this._searchTypeUnderlineRippleOpacity)
          return;
        this.OnPropertyChanged(nameof (SearchTypeUnderlineRippleOpacity), (object) underlineRippleOpacity, (object) value);
      }
    }

    public Brush SearchTypeBackgroundColor
    {
      get
      {
        return this._searchTypeBackgroundColor;
      }
      set
      {
        // For brushes the check uses the == operator that Brush provides, so the notification
        // depends on how that operator compares two instances.
        Brush searchTypeBackgroundColor = this._searchTypeBackgroundColor;
        this._searchTypeBackgroundColor = value;
        if (searchTypeBackgroundColor == this._searchTypeBackgroundColor)
          return;
        this.OnPropertyChanged(nameof (SearchTypeBackgroundColor), (object) searchTypeBackgroundColor, (object) value);
      }
    }

    public bool IsExpanded
    {
      get
      {
        return this._isExpanded;
      }
      set
      {
        bool isExpanded = this._isExpanded;
        this._isExpanded = value;
        if (isExpanded == this._isExpanded)
          return;
        this.OnPropertyChanged(nameof (IsExpanded), (object) isExpanded, (object) value);
      }
    }

    /// <summary>
    /// This writes the fields directly instead of going through the IsExpanded setter, so no
    /// IsExpanded change is raised. It also clears the user flag, then VerifyExpanded recomputes
    /// the expanded state from the cleared values.
    /// </summary>
    internal void ResetIsExpanded()
    {
      this._isExpanded = false;
      this._hasUserIsExpanded = false;
      this.VerifyExpanded();
    }

    public bool IsHovered
    {
      get
      {
        return this._isHovered;
      }
      // The setter is internal, so only code inside the assembly can change hover state. The same
      // holds for IsFocused and ActualIsExpanded.
      internal set
      {
        bool isHovered = this._isHovered;
        this._isHovered = value;
        if (isHovered == this._isHovered)
          return;
        this.OnPropertyChanged(nameof (IsHovered), (object) isHovered, (object) value);
      }
    }

    public bool IsFocused
    {
      get
      {
        return this._isFocused;
      }
      internal set
      {
        bool isFocused = this._isFocused;
        this._isFocused = value;
        if (isFocused == this._isFocused)
          return;
        this.OnPropertyChanged(nameof (IsFocused), (object) isFocused, (object) value);
      }
    }

    public bool ActualIsExpanded
    {
      get
      {
        return this._actualIsExpanded;
      }
      internal set
      {
        bool actualIsExpanded = this._actualIsExpanded;
        this._actualIsExpanded = value;
        if (actualIsExpanded == this._actualIsExpanded)
          return;
        this.OnPropertyChanged(nameof (ActualIsExpanded), (object) actualIsExpanded, (object) value);
      }
    }

    public Brush FocusBorderColor
    {
      get
      {
        return this._focusBorderColor;
      }
      set
      {
        Brush focusBorderColor = this._focusBorderColor;
        this._focusBorderColor = value;
        if (focusBorderColor == this._focusBorderColor)
          return;
        this.OnPropertyChanged(nameof (FocusBorderColor), (object) focusBorderColor, (object) value);
      }
    }

    /// <summary>
    /// Clients generated from the TS and JS attributes see this member as "disabled".
    /// </summary>
    [TSClientName("disabled")]
    [JSClientName("disabled")]
    public bool IsDisabled
    {
      get
      {
        return this._isDisabled;
      }
      set
      {
        bool isDisabled = this._isDisabled;
        this._isDisabled = value;
        if (isDisabled == this._isDisabled)
          return;
        this.OnPropertyChanged(nameof (IsDisabled), (object) isDisabled, (object) value);
      }
    }

    /// <summary>
    /// The input is shown when there is no label, or when the group is actually expanded. For
    /// example, with one label and ActualIsExpanded false the result is false, and with zero labels
    /// it is true whatever the expanded state.
    /// </summary>
    private bool ShouldInputBeShown
    {
      get
      {
        return !this.HasAtLeastOneLabel || this.ActualIsExpanded;
      }
    }

    private bool HasAtLeastOneLabel
    {
      get
      {
        return this.LabelCount > 0;
      }
    }

    /// <summary>
    /// The count is computed lazily by visiting every label through ForLabels, then cached in the
    /// nullable field. It stays cached until ResetLabelCount clears it, so a change in the labels
    /// without that reset leaves a stale count.
    /// </summary>
    private int LabelCount
    {
      get
      {
        if (!this.labelCount.HasValue)
        {
          int x = 0;
          // The lambda increments the captured local once for each label that is visited.
          this.ForLabels((Action<Label>) (l => ++x));
          this.labelCount = new int?(x);
        }
        return this.labelCount.Value;
      }
    }

    private void ResetLabelCount()
    {
      this.labelCount = new int?();
    }

    /// <summary>
    /// The getter returns the collection field itself, so callers change the group's children by
    /// editing this collection.
    /// </summary>
    [LogicalChildren]
    [DontObfuscate]
    [JsonAPITreatAsCollection]
    [WidgetDependencyProperty(false)]
    public InputGroupInputCollection Inputs
    {
      get
      {
        return this._inputs;
      }
    }

    internal void OnViewReady()
    {
    }

    public event PropertyChangedEventHandler PropertyChanged;

    /// <summary>
    /// Detach and attach notifications are forwarded to View unchanged. The group itself keeps no
    /// attached state here.
    /// </summary>
    [DontObfuscate]
    public void OnDetachedFromUI()
    {
      this.View.OnDetachedFromUI();
    }

    [DontObfuscate]
    public void OnAttachedToUI()
    {
      this.View.OnAttachedToUI();
    }

    /// <summary>
    /// This asks every child view to recompute its shift position, visiting the four child kinds in
    /// turn: inputs, labels, prefixes, then suffixes.
    /// </summary>
    [DontObfuscate]
    internal void EnsureShift()
    {
      this.ForInputs((Action<Input>) (l => l.View.UpdateShiftPosition()));
      this.ForLabels((Action<Label>) (l => l.View.UpdateShiftPosition()));
      this.ForPrefixes((Action<Prefix>) (l => l.View.UpdateShiftPosition()));
      this.ForSuffixes((Action<Suffix>) (l => l.View.UpdateShiftPosition()));
    }

    /// <summary>
    /// The group counts as valid only when its View reports that it is ready.
    /// </summary>
    protected virtual bool IsValid()
    {
      return this.View.Ready();
    }

    [JAVASuppressWidgetMember]
    public InputGroupVisualModelExport ExportVisualModel()
    {
      return this.Export();
    }

    /// <summary>
    /// Each call builds a new snapshot through Export and serializes it, so two calls can differ if
    /// the state changed in between.
    /// </summary>
    public string ExportSerializedVisualModel()
    {
      return this.Export().Serialize();
    }

    internal InputGroupVisualModelExport Export()
    {
      InputGroupVisualModelExport groupVisualModelExport = new InputGroupVisualModelExport();
      groupVisualModelExport.ActualDensity = this.ActualDensity;
      groupVisualModelExport.BaseTheme = this.BaseTheme;
      // Brush values are converted with AppearanceHelper.FromBrushExtended so the export carries a
      // brush representation instead of the live Brush objects.
      groupVisualModelExport.ActualBorderColor = AppearanceHelper.FromBrushExtended(this.ActualBorderColor);
      groupVisualModelExport.ActualBorderWidth = this.ActualBorderWidth;
      groupVisualModelExport.ActualFocusBorderWidth = this.ActualFocusBorderWidth;
      groupVisualModelExport.ActualCornerRadius = this.ActualCornerRadius;
      groupVisualModelExport.ActualContentPadding = this.ActualContentPadding;
      groupVisualModelExport.ActualUnderlineWidth = this.ActualUnderlineWidth;
      groupVisualModelExport.ActualUnderlineRippleWidth = this.ActualUnderlineRippleWidth;
      groupVisualModelExport.ActualHoverUnderlineWidth = this.ActualHoverUnderlineWidth;
      groupVisualModelExport.ActualUnderlineColor = AppearanceHelper.FromBrushExtended(this.ActualUnderlineColor);
      groupVisualModelExport.ActualUnderlineRippleColor = AppearanceHelper.FromBrushExtended(this.ActualUnderlineRippleColor);
      groupVisualModelExport.ActualUnderlineOpacity = this.ActualUnderlineOpacity;
      groupVisualModelExport.ActualHoverUnderlineOpacity = this.ActualHoverUnderlineOpacity;
      groupVisualModelExport.ActualFocusUnderlineOpacity = this.ActualFocusUnderlineOpacity;
      groupVisualModelExport.ActualFocusUnderlineRippleOpacity = this.ActualFocusUnderlineRippleOpacity;
      groupVisualModelExport.ActualUnderlineRippleOpacity = this.ActualUnderlineRippleOpacity;
      groupVisualModelExport.ActualBackgroundColor = AppearanceHelper.FromBrushExtended(this.ActualBackgroundColor);
      groupVisualModelExport.ActualIsExpanded = this.ActualIsExpanded;
      groupVisualModelExport.IsHovered = this.IsHovered;
      groupVisualModelExport.IsFocused = this.IsFocused;
      groupVisualModelExport.IsDisabled = this.IsDisabled;
      // The four lists always start empty, so a group with no children exports four empty lists
      // rather than nulls.
      groupVisualModelExport.PrefixModels = new List<PrefixVisualModelExport>();
      groupVisualModelExport.LabelModels = new List<LabelVisualModelExport>();
      groupVisualModelExport.InputModels = new List<InputVisualModelExport>();
      groupVisualModelExport.SuffixModels = new List<SuffixVisualModelExport>();
      // The type tests run in the order Prefix, Label, Input, Suffix, and each child goes only
      // into the first list it matches. A child that matches none of the four types is left out of
      // the export.
      for (int index = 0; index < this.Inputs.Count; ++index)
      {
        if (this.Inputs[index] is Prefix prefix)
        {
          // An unnamed child gets the type prefix plus the current size of its list, and that size
          // includes children that already had names. For example, the children [unnamed Prefix,
          // named Prefix "P", unnamed Prefix] become Prefix0, P and Prefix2. The name is written
          // back to the child, so it persists after the export and is set before the child's own
          // ExportVisualModel runs.
          if (this.Inputs[index].Name == null)
            this.Inputs[index].Name = "Prefix" + (object) groupVisualModelExport.PrefixModels.Count;
          groupVisualModelExport.PrefixModels.Add(prefix.ExportVisualModel());
        }
        else if (this.Inputs[index] is Label label)
        {
          if (this.Inputs[index].Name == null)
            this.Inputs[index].Name = "Label" + (object) groupVisualModelExport.LabelModels.Count;
          groupVisualModelExport.LabelModels.Add(label.ExportVisualModel());
        }
        else if (this.Inputs[index] is Input input)
        {
          if (this.Inputs[index].Name == null)
            this.Inputs[index].Name = "Input" + (object) groupVisualModelExport.InputModels.Count;
          groupVisualModelExport.InputModels.Add(input.ExportVisualModel());
        }
        else if (this.Inputs[index] is Suffix suffix)
        {
          if (this.Inputs[index].Name == null)
            this.Inputs[index].Name = "Suffix" + (object) groupVisualModelExport.SuffixModels.Count;
          groupVisualModelExport.SuffixModels.Add(suffix.ExportVisualModel());
        }
      }
      return groupVisualModelExport;
    }

    /// <summary>
    /// The container object is passed to View untouched. This class neither checks nor keeps it.
    /// </summary>
    public void ProvideContainer(object container)
    {
      this.View.OnContainerProvided(container);
    }
  }
}
