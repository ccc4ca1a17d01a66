/*
 * Mirrors property changes from a source series onto a clone target while applying property
 * overlays to one or the other. Activate pairs them: target overlays apply at once, source
 * overlays only after the clone first renders, and each later source change goes through TryCopy,
 * which rewrites it with matching overlays before setting it on the target. A per-property stack
 * marks writes the layer itself makes so they are not copied back, and writes that collide with an
 * update already under way are deferred to one queued batch. Deactivate unhooks the source and
 * restores source overlays' underlying values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Infragistics.Portable.Components;
using Infragistics.Portable.Runtime;
using System.Collections.Specialized;
using System.ComponentModel;

namespace Infragistics.Controls.Charts
{
    [Widget]
    internal partial class SeriesLayer : DependencyObject, IWidgetInternalObject, INotifyPropertyChanged
    {
        #region Constructors

        /// <summary>
        /// Seeds the names TryCopy never copies to the target. It also hooks the overlay collection
        /// so adding, removing or clearing overlays keeps the lookup tables and active sets
        /// current.
        /// </summary>
        public SeriesLayer()
        {
            this._alwaysIgnore = new HashSet<string>();

            _alwaysIgnore.Add("FastItemsSource");
            
            _propertyOverlays.CollectionResetting += _propertyOverlays_CollectionResetting;
            _propertyOverlays.CollectionChanged += _propertyOverlays_CollectionChanged;
        }
        /// <summary>
        /// Removed overlays are unhooked and, while active, deactivated. Added overlays are indexed
        /// by property name, where a later overlay for the same name replaces the earlier entry,
        /// and by current-value property name, where several overlays may share one key.
        /// </summary>
        [Unowned]
        void _propertyOverlays_CollectionChanged(object sender, NotifyCollectionChangedEventArgs e)
        {
            if (e.OldItems != null)
                for (int i = 0; i < e.OldItems.Count; i++)
                {
                    object item = e.OldItems[i];
                    if (item != null)
                    {
                        SeriesLayerPropertyOverlay spo = (SeriesLayerPropertyOverlay)item;
                        spo.PropertyUpdated -= this.PropertyOverlay_PropertyUpdated;
                        if (_isActive)
                        {
                            // Only overlays in an active set are deactivated, because
                            // DeactivateOverlay may write back to the source.
                            if (_sourceActiveOverlays.Contains(spo) || _targetActiveOverlays.Contains(spo))
                            {
                                DeactivateOverlay(spo);
                            }
                        }
                    }
                }

            if (e.NewItems != null)
                for (int i = 0; i < e.NewItems.Count; i++)
                {
                    object item = e.NewItems[i];
                    if (item != null)
                    {
                        SeriesLayerPropertyOverlay spo = (SeriesLayerPropertyOverlay)item;

                        // Target overlays go to _knownOverlays, which CheckOverlay consults on
                        // every copy; source overlays go to _knownSourceOverlays.
                        if (spo.PropertyName != null)
                        {
                            if (spo.IsSourceOverlay)
                            {
                                this._knownSourceOverlays[spo.InternalPropertyName] = spo;
                            }
                            else
                            {
                                this._knownOverlays[spo.InternalPropertyName] = spo;
                            }
                        }
                        // Indexed under the internal form of the name, the same key TryCopy looks
                        // up when that property changes, so a change there recomputes this
                        // overlay.
                        if (spo.CurrentValuePropertyName != null)
                        {
                            var value = spo.CurrentValuePropertyName;
                            if (!spo.IsInternalProperty)
                            {
                                value = Series.ToInternalPropertyName(value);
                            }
                            if (!_knownCurrentValueOverlays.ContainsKey(value))
                            {
                                _knownCurrentValueOverlays.Add(value, new List<SeriesLayerPropertyOverlay>());
                            }
                            _knownCurrentValueOverlays[value].Add(spo);
                        }

                        spo.PropertyUpdated += this.PropertyOverlay_PropertyUpdated;
                    }
                }

            // Source overlays are applied only once the target has rendered; before that only
            // target overlays are picked up. Both paths do nothing until Activate has run.
            if (this.Target != null && this.Target.IsRenderValid)
            {
                this.UpdateOverlays();
            }
            else
            {
                this.UpdateTargetOverlays();
            }
        }

        #endregion // Constructors

        #region Methods

        #region Public

        /// <summary>
        /// Play the transition out of children nested in this series
        /// </summary>
        public void PlayTransitionOutAndRemove()
        {
            if (this.Target != null)
            {
                this.Target.PlayTransitionOutAndRemove();
            }
        }

        /// <summary>
        /// Play the transition in of children nested in this series
        /// </summary>
        public void PlayTransitionIn()
        {
            if (this.Target != null)
            {
                this.Target.PlayTransitionIn();
            }
        }

        /// <summary>
        /// False when there is no target.
        /// </summary>
        public bool TransitionOutIsInProgress 
        {
            get
            {
                return this.Target != null && this.Target.TransitionOutIsInProgress;
            }
       
        }
        #endregion // Public

        #region Private

        /// <summary>
        /// The three Update methods walk overlays not yet in either active set and differ only in
        /// which series they pass: both, the source alone, or the target alone. An always-applied
        /// overlay whose series is passed as null stays inactive and is picked up by a later call.
        /// </summary>
        private void UpdateOverlays()
        {
            if (_isActive)
            {
                foreach (SeriesLayerPropertyOverlay spo in this.PropertyOverlays)
                {
                    if (!_sourceActiveOverlays.Contains(spo) && !_targetActiveOverlays.Contains(spo))
                    {
                        this.UpdateOverlay(spo, Source, Target);
                    }
                }
            }
        }

        private void UpdateSourceOverlays()
        {
            if (_isActive)
            {
                foreach (SeriesLayerPropertyOverlay spo in this.PropertyOverlays)
                {
                    if (!_sourceActiveOverlays.Contains(spo) && !_targetActiveOverlays.Contains(spo))
                    {
                        this.UpdateOverlay(spo, Source, null);
                    }
                }
            }
        }

        private void UpdateTargetOverlays()
        {
            if (_isActive)
            {
                foreach (SeriesLayerPropertyOverlay spo in this.PropertyOverlays)
                {
                    if (!_sourceActiveOverlays.Contains(spo) && !_targetActiveOverlays.Contains(spo))
                    {
                        this.UpdateOverlay(spo, null, Target);
                    }
                }
            }
        }

        /// <summary>
        /// Always-applied overlays are written to their series at once, and only when they first
        /// become active; other overlays are only marked active and get no value written here.
        /// Example: an always-applied source overlay reached through UpdateTargetOverlays, with
        /// source null, is left untouched until UpdateSourceOverlays runs.
        /// </summary>
        private void UpdateOverlay(SeriesLayerPropertyOverlay overlay, Series source, Series other)
        {
            if (overlay.IsAlwaysApplied)
            {
                if (overlay.IsSourceOverlay && source != null)
                {
                    if (!_sourceActiveOverlays.Contains(overlay))
                    {
                        _sourceActiveOverlays.Add(overlay);
                        ApplyOverlayTo(overlay, source);
                    }
                }
                else if (!overlay.IsSourceOverlay && other != null)
                {
                    if (!_targetActiveOverlays.Contains(overlay))
                    {
                        _targetActiveOverlays.Add(overlay);
                        ApplyOverlayTo(overlay, other);
                    }
                }
            }
            else
            {
                if (overlay.IsSourceOverlay)
                {
                    _sourceActiveOverlays.Add(overlay);
                }
                else
                {
                    _targetActiveOverlays.Add(overlay);
                }
            }
        }

        /// <summary>
        /// Gives the source's value for dp as it would be without overlays: while an active source
        /// overlay covers dp, that overlay's UnderlyingValue is returned instead of what the source
        /// currently holds.
        /// </summary>
        private object ResolveSourceValue(DependencyProperty dp)
        {
            if (dp == null)
            {
                return null;
            }

            if (Source == null)
            {
                // possibly has been deactivated
                return null;
            }

            if (this._knownSourceOverlays.ContainsKey(dp.Name)
                && _sourceActiveOverlays.Contains(_knownSourceOverlays[dp.Name]))
            {
                return this._knownSourceOverlays[dp.Name].UnderlyingValue;
            }
            return Source.GetValue(dp);
        }

        private void ApplyOverlayTo(SeriesLayerPropertyOverlay overlay, Series series)
        {
            if (series == null)
            {
                return;
            }

            string internalDPName = overlay.InternalPropertyName;
            var dp = series.GetSeriesDP(internalDPName);

            if (dp == null)
            {
                return;
            }

            // A target overlay starts from the source's un-overlaid value rather than the clone's
            // own, so it works from the same input the source would have without overlays.
            var currentValue = series.GetValue(dp);

            if (!overlay.IsSourceOverlay) {
                 currentValue = this.ResolveSourceValue(dp);
            }

            var alternateCurrentValue = this.ResolveAlternateCurrentValue(currentValue, overlay, series);

            var value = GetOverlayValue(overlay, currentValue, alternateCurrentValue, series);
            
            ApplySeriesValue(series, dp, value);
        }

        /// <summary>
        /// Falls back to value itself when the overlay names no current-value property or the
        /// series has no such property. For target overlays the named property is read from the
        /// source, un-overlaid, like the main value.
        /// </summary>
        private object ResolveAlternateCurrentValue(object value, SeriesLayerPropertyOverlay overlay, Series series)
        {
            var alternateCurrentValue = value;
            if (overlay.CurrentValuePropertyName != null)
            {
                var valuePropertyName = overlay.CurrentValuePropertyName;
                if (!overlay.IsInternalProperty)
                {
                    valuePropertyName = Series.ToInternalPropertyName(overlay.CurrentValuePropertyName);
                }


                var valueDependencyProperty = series.GetSeriesDP(valuePropertyName);
                if (valueDependencyProperty != null)
                {
                    alternateCurrentValue = series.GetValue(valueDependencyProperty);

                    if (!overlay.IsSourceOverlay)
                    {
                        alternateCurrentValue = this.ResolveSourceValue(valueDependencyProperty);
                    }
                }
            }
            return alternateCurrentValue;
        }

        /// <summary>
        /// Writes are bracketed by StartIsApplying and StopIsApplying so the resulting
        /// PropertyUpdated is recognised by TryCopy and not copied on. When the series is already
        /// mid-update on dp or its Actual counterpart, the write is postponed to the next deferred
        /// batch instead of being nested in that update.
        /// </summary>
        private void ApplySeriesValue(Series series, DependencyProperty dp, object value)
        {
            if ( series.IsUpdatingProperty(dp.Name) || series.IsUpdatingProperty("Actual" + dp.Name) )
            {
                this.DeferredUpdate(dp.Name, () => {
                    this.StartIsApplying(series, dp);
                    
                    series.SetValue(dp, value);
                    this.StopIsApplying(series, dp);
                });
            }
            else
            {
                this.StartIsApplying(series, dp);

                series.SetValue(dp, value);
                this.StopIsApplying(series, dp);
            }
        }

        /// <summary>
        /// Obtained lazily from the source's view on the first deferred update, so deferral needs
        /// Source to be set.
        /// </summary>
        internal Controls.IExecutionContext ExecutionContext
        {
            get;
            set;
        }

        /// <summary>
        /// Pending writes keyed by property name. A second deferral for the same name before the
        /// batch runs replaces the first, so only the last value is written.
        /// </summary>
        Dictionary<string, Action> _deferredActions = new Dictionary<string, Action>();
        
        private void DeferredUpdate(string name, Action value)
        {
            if (ExecutionContext == null)
            {
                ExecutionContext = this.Source.View.GetExecutionContext();
            }
            
            // _deferred keeps a single callback queued per batch, however many properties are
            // deferred.
            if (!this._deferred)
            {
                this._deferred = true;
                ExecutionContext.EnqueueAction(new Controls.ExecutionContextExecuteCallback(this.DoDeferredActions));
            }
            _deferredActions[name] = value;
        }

        [Weak]
        private void DoDeferredActions()
        {

            // The flag is cleared and the actions copied and removed before any runs. A write that
            // defers again during the batch therefore queues a fresh callback rather than changing
            // the dictionary being read.
            _deferred = false;

            List<Action> l = new List<Action>();

            foreach (var a in this._deferredActions.Values)
            {
                l.Add(a);
            }
            this._deferredActions.Clear();

            for (int i = 0; i < l.Count; i++)
            {
                l[i]();
            }
        }

        internal const string ZIndexPropertyName = "ZIndex";

        private bool _deferred;


        /// <summary>
        /// Acts as a per-name counter: nested Start calls push and each Stop pops, and the entry is
        /// removed when empty, so IsApplyingValue is true exactly while a Start for that name is
        /// unmatched. Keys are names only, so the same property name on either series shares one
        /// guard.
        /// </summary>
        internal void StartIsApplying(Series series, DependencyProperty dp)
        {
            string key = dp.Name;
            if (!_skippingProperties.ContainsKey(key))
            {
                _skippingProperties.Add(key, new Stack<bool>());
            }
            _skippingProperties[key].Push(true);
        }

        /// <summary>
        /// A Stop without a matching Start is ignored.
        /// </summary>
        internal void StopIsApplying(Series series, DependencyProperty dp)
        {
            string key = dp.Name;
            if (_skippingProperties.ContainsKey(key))
            {
                _skippingProperties[key].Pop();

                if (_skippingProperties[key].Count == 0)
                {
                    _skippingProperties.Remove(key);
                }
            }
        }

        private bool IsApplyingValue(Series series, DependencyProperty dp)
        {
            // Peek is reached only for present keys, whose stacks are never empty because empty
            // ones are removed.
            if (_skippingProperties.ContainsKey(dp.Name) && _skippingProperties[dp.Name].Peek())
            {
                return true;
            }
            return false;
        }

        private object GetOverlayValue(SeriesLayerPropertyOverlay overlay, object currentValue, object alternateCurrentValue,
            Series seriesContext)
        {
            return overlay.ResolveValue(currentValue, alternateCurrentValue, seriesContext);
        }

        /// <summary>
        /// Runs before the items are cleared, so each overlay can still be unhooked and, if active,
        /// deactivated; the reset change event that follows carries no old items.
        /// </summary>
        [Unowned]
        private void _propertyOverlays_CollectionResetting(object sender, EventArgs e)
        {
            for (int i = 0; i < this._propertyOverlays.Count; i++)
            {
                SeriesLayerPropertyOverlay spo = this._propertyOverlays[i];
                if (spo != null)
				{
					spo.PropertyUpdated -= this.PropertyOverlay_PropertyUpdated;
                    if (_isActive)
                    {
                        if (_sourceActiveOverlays.Contains(spo) || _targetActiveOverlays.Contains(spo))
                        {
                            DeactivateOverlay(spo);
                        }
                    }
                }
            }
        }

        /// <summary>
        /// When the current-value property changes, the overlay moves between index keys and lists
        /// that become empty are dropped. If the overlay is active it is then refreshed:
        /// always-applied overlays are rewritten on their own series, and others go back through
        /// UpdateOverlay.
        /// </summary>
        private void PropertyOverlay_PropertyUpdated(object sender, PropertyUpdatedEventArgs e)
        {
            SeriesLayerPropertyOverlay spo = (SeriesLayerPropertyOverlay)sender;

            if (e.PropertyName == "CurrentValuePropertyName")
            {
                if (e.OldValue != null)
                {
                    var value = (string)e.OldValue;
                    if (!spo.IsInternalProperty)
                    {
                        value = Series.ToInternalPropertyName(value);
                    }
                    if (_knownCurrentValueOverlays.ContainsKey(value))
                    {
                        var l = _knownCurrentValueOverlays[value];
                        l.Remove(spo);
                        if (l.Count == 0)
                        {
                            _knownCurrentValueOverlays.Remove(value);
                        }
                    }
                }
                if (e.NewValue != null)
                {
                    var value = (string)e.NewValue;
                    if (!spo.IsInternalProperty)
                    {
                        value = Series.ToInternalPropertyName(value);
                    }

                    if (!_knownCurrentValueOverlays.ContainsKey(value))
                    {
                        _knownCurrentValueOverlays.Add(value, new List<SeriesLayerPropertyOverlay>());
                    }
                    _knownCurrentValueOverlays[value].Add(spo);
                }
            }

            if (this._sourceActiveOverlays.Contains(spo) || this._targetActiveOverlays.Contains(spo))
            {
                if (spo.IsAlwaysApplied)
                {
                    ApplyOverlayTo(spo, spo.IsSourceOverlay ? Source : Target);
                }
                else
                {
                    UpdateOverlay(spo, Source, Target);
                }
            }
        }

        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Marks the layer dirty before notifying listeners; the ZIndex change callback uses this.
        /// </summary>
        private void RaisePropertyChanged(string propertyName, object oldValue, object newValue)
        {
            this.PropertyUpdatedOverride(propertyName, oldValue, newValue);

            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

        protected bool CheckDirty
        {
            get;
            set;
        }

        HashSet<string> _alwaysIgnore;

        bool _isActive;


        /// <summary>
        /// Source and Target must be set before _isActive, since the update pass reads Target and
        /// is skipped while inactive. Target overlays apply now, and source overlays wait for the
        /// clone's first valid render. From then on each source property change is mirrored through
        /// TryCopy. The clone must be non-null, because its RenderValid event is subscribed.
        /// </summary>
        internal void Activate( Series source, Series clone )
        {
            
            Source = source;
            Target = clone;

            _isActive = true;

            
            UpdateTargetOverlays();

            Target.RenderValid += new RenderValidEventHandler(Target_RenderValid);

            source.PropertyUpdated += Source_PropertyUpdated;
        }

        [Weak]
        void Source_PropertyUpdated(object sender, PropertyUpdatedEventArgs e)
        {
            if ( !_isActive )
                return;

            // Properties the source asks to keep unpropagated, or that do not resolve to a series
            // dependency property, are not copied.
            if ( Source.ShouldSuppressOverlayPropagation(e.PropertyName) )
                return;

            var p = Source.GetSeriesDP(e.PropertyName);
            if ( p != null )
            {
                TryCopy(Source, Target, p, e.NewValue);
            }
        }

        [Weak]
        void Target_RenderValid(object sender, RenderValidEventArgs e)
        {
            // The handler removes itself after the source overlays are applied, so this happens
            // once per activation. When skipped because propagation is suppressed, it stays
            // subscribed and retries on the next valid render.
            if ( Source == null || Source.IsSuppressingOverlayPropagation() )
                return;

            this.UpdateSourceOverlays();
            if (Target != null)
            {
                Target.RenderValid -= new RenderValidEventHandler(Target_RenderValid);
            }
        }

        internal void Deactivate( Series clone )
        {

            // The source is unhooked first so that restoring overlaid source values below is not
            // mirrored onto the clone.
            Source.PropertyUpdated -= Source_PropertyUpdated;

            _isActive = false;

            // Both active sets are copied first because DeactivateOverlay removes from them during
            // the loop; target overlays are processed before source ones.
            var deacts = new List<SeriesLayerPropertyOverlay>(this._targetActiveOverlays);
            deacts.AddRange(this._sourceActiveOverlays);
            
            foreach (SeriesLayerPropertyOverlay overlay in deacts)
            {
                DeactivateOverlay(overlay);
            }
        }

        /// <summary>
        /// Drops the overlay from every index and active set. Only a source overlay that was active
        /// is then reset to its UnderlyingValue on the source; the clone keeps whatever target
        /// overlay values it has.
        /// </summary>
        private void DeactivateOverlay(SeriesLayerPropertyOverlay overlay)
        {
            if (overlay.CurrentValuePropertyName != null)
            {
                var valueName = overlay.CurrentValuePropertyName;
                if (!overlay.IsInternalProperty)
                {
                    valueName = Series.ToInternalPropertyName(valueName);
                }
                if (_knownCurrentValueOverlays.ContainsKey(valueName))
                {
                    var l = _knownCurrentValueOverlays[valueName];
                    l.Remove(overlay);
                    if (l.Count == 0)
                    {
                        _knownCurrentValueOverlays.Remove(valueName);
                    }
                }
            }

            if (overlay.IsSourceOverlay)
            {
                if (_knownSourceOverlays.ContainsKey(overlay.InternalPropertyName))
                {
                    _knownSourceOverlays.Remove(overlay.InternalPropertyName);
                }
            }
            else
            {
                if (_knownOverlays.ContainsKey(overlay.InternalPropertyName))
                {
                    _knownOverlays.Remove(overlay.InternalPropertyName);
                }
            }

            if (_sourceActiveOverlays.Contains(overlay) || _targetActiveOverlays.Contains(overlay))
            {

                if (_sourceActiveOverlays.Contains(overlay))
                {
                    _sourceActiveOverlays.Remove(overlay);
                }
                if (_targetActiveOverlays.Contains(overlay))
                {
                    _targetActiveOverlays.Remove(overlay);
                }

                if (overlay.IsSourceOverlay)
                {
                    if (Source == null)
                    {
                        // possibly has been deactivated
                        return;
                    }

                    // reset to unoverlayed
                    string internalDPName = overlay.InternalPropertyName;
                    var dp = Source.GetSeriesDP(internalDPName);
                    if (dp == null)
                    {
                        return;
                    }

                    ApplySeriesValue(Source, dp, overlay.UnderlyingValue);
                }

            }
        }

        void PropertyUpdatedOverride(string propertyName, object oldValue, object newValue)
        {
            // Any property change on the layer sets CheckDirty; nothing here clears it.
            CheckDirty = true;
        }

        /// <summary>
        /// Copies one source change onto the other series and returns the incoming value unchanged.
        /// A write the layer itself is making returns early with nothing copied. Next, overlays
        /// that read p as their current-value property are recomputed. Finally p itself, unless
        /// ignored, passes through any target overlay and is set on the other series.
        /// </summary>
        internal object TryCopy(Series series, Series other, DependencyProperty p, [SwiftMutableParameter] object value)
        {
            var val = value;
            if (this.IsApplyingValue(series, p))
            {
                return this.ResolveSourceValue(p);
            }
            
            bool ignoreProperty = false;
            if (ShouldIgnoreProperty(series, other, p))
            {
                ignoreProperty = true;
            }

            // Example: an overlay on property X with current-value property Y is listed under Y,
            // so a change of Y recomputes X. For a source overlay this happens on the source,
            // guarded on Y so the nested write is not copied; for a target overlay it happens
            // directly on the other series. This runs even when p itself is ignored.
            if (_knownCurrentValueOverlays.ContainsKey(p.Name) && _isActive)
            {
                var l = this._knownCurrentValueOverlays[p.Name];
                foreach (var overlay in l)
                {
                    if (overlay.CurrentValuePropertyName != null)
                    {
						var internalValueName = overlay.PropertyName;
						if (!overlay.IsInternalProperty)
						{
							internalValueName = Series.ToInternalPropertyName(internalValueName);
						}
						var valueDependencyProperty = series.GetSeriesDP(internalValueName);
                        var toCheckValue = series.GetValue(valueDependencyProperty);
                        toCheckValue = CheckOverlay(series, other, valueDependencyProperty, toCheckValue);
                        if (overlay.IsSourceOverlay)
                        {
                            if (!series.ShouldSuppressOverlayPropagation(p.Name))
                            {
                                var checkedValue = CheckSourceOverlay(series, other, valueDependencyProperty, toCheckValue);
                                this.StartIsApplying(series, p);
                                this.ApplySeriesValue(series, valueDependencyProperty, checkedValue);
                                this.StopIsApplying(series, p);
                            }
                        }
                        else
                        {
                            other.SetValue(valueDependencyProperty, toCheckValue);
                        }
                    }
                }
            }

            if (!ignoreProperty)
            {
				value = CheckOverlay(series, other, p, value);
                
                other.SetValue(p, value);
            }
            return val;
            
        }

        /// <summary>
        /// Example: FastItemsSource is always skipped, as is any name that begins with Actual, such
        /// as ActualX.
        /// </summary>
        private bool ShouldIgnoreProperty(Series series, Series other, DependencyProperty p)
        {
            if ( _alwaysIgnore.Contains( p.Name ) )
            {
                return true;
            }

            if ( p.Name != null && p.Name.StartsWith( "Actual" ) )
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Applies the target overlay registered for p, if any, whether or not it is active. When
        /// no source is set, series stands in as Source for the call so ResolveSourceValue has one,
        /// and Source is set back to null afterwards.
        /// </summary>
        private object CheckOverlay(Series series, Series other, DependencyProperty p, [SwiftMutableParameter] object value)
        {
            if (_knownOverlays.ContainsKey(p.Name))
            {
                bool removeSourceOnExit = false;
                
                if (Source == null)
                {
                    Source = series;
                    removeSourceOnExit = true;
                }

                SeriesLayerPropertyOverlay overlay = _knownOverlays[p.Name];
                var alternateCurrentValue = this.ResolveAlternateCurrentValue(value, overlay, series);
                value = _knownOverlays[p.Name].ResolveValue(value, alternateCurrentValue, series);

                if (removeSourceOnExit)
                {
                    Source = null;
                }
            }

            return value;
        }

        /// <summary>
        /// Like CheckOverlay but for source overlays, and only while active. When the layer is
        /// already writing p, the un-overlaid source value is used as input so the overlay does not
        /// start from a value it produced.
        /// </summary>
        private object CheckSourceOverlay(Series series, Series other, DependencyProperty p, [SwiftMutableParameter] object value)
        {
            if (_isActive && _knownSourceOverlays.ContainsKey(p.Name))
            {
                bool removeSourceOnExit = false;
                if (Source == null)
                {
                    Source = series;
                    removeSourceOnExit = true;
                }

                if (this.IsApplyingValue(series, p))
                {
                    value = this.ResolveSourceValue(p);
                }

                SeriesLayerPropertyOverlay overlay = _knownSourceOverlays[p.Name];
                var alternateCurrentValue = this.ResolveAlternateCurrentValue(value, overlay, series);
                value = _knownSourceOverlays[p.Name].ResolveValue(value, alternateCurrentValue, series);

                if (removeSourceOnExit)
                {
                    Source = null;
                }
            }
            return value;
        }

        #endregion // Private
        #endregion // Methods

        #region Internal support
        /// <summary>
        /// Creates the external object.
        /// </summary>
        /// <returns></returns>
        internal virtual Infragistics.Win.DataVisualization.SeriesLayer CreateExternalObject()
        {
            return new Infragistics.Win.DataVisualization.SeriesLayer(this);
        }

        /// <summary>
        /// Returns the external object, existing or newly created.
        /// </summary>
        object IWidgetInternalObject.ExternalObject
        {
            // The created wrapper is not stored in ExternalObject here, so each read while the
            // field is null creates a new one.
            get { return this.ExternalObject ?? this.CreateExternalObject(); }
        }
        #endregion

        #region Data
        internal Infragistics.Win.DataVisualization.SeriesLayer ExternalObject;

        /// <summary>
        /// Fixed for the layer's lifetime; its events are hooked in the constructor.
        /// </summary>
        private SeriesLayerPropertyOverlayCollection _propertyOverlays = new SeriesLayerPropertyOverlayCollection();
        /// <summary>
        /// Overlays currently in effect, split by the series they act on; an overlay in neither set
        /// is picked up by the Update methods.
        /// </summary>
        private HashSet<SeriesLayerPropertyOverlay> _sourceActiveOverlays = new HashSet<SeriesLayerPropertyOverlay>();
        private HashSet<SeriesLayerPropertyOverlay> _targetActiveOverlays = new HashSet<SeriesLayerPropertyOverlay>();
        /// <summary>
        /// Keyed by internal current-value property name; each list holds every overlay that reads
        /// that property.
        /// </summary>
        private Dictionary<string, List<SeriesLayerPropertyOverlay>> _knownCurrentValueOverlays = new Dictionary<string, List<SeriesLayerPropertyOverlay>>();

        private Dictionary<string, SeriesLayerPropertyOverlay> _knownOverlays = new Dictionary<string, SeriesLayerPropertyOverlay>();
        private Dictionary<string, SeriesLayerPropertyOverlay> _knownSourceOverlays = new Dictionary<string, SeriesLayerPropertyOverlay>();
        /// <summary>
        /// Re-entrancy guard shared by StartIsApplying, StopIsApplying and IsApplyingValue.
        /// </summary>
        private Dictionary<string, Stack<bool>> _skippingProperties = new Dictionary<string, Stack<bool>>();
        #endregion //Data

        #region Properties
        /// <summary>
        /// A double with default 0; every change goes through RaisePropertyChanged.
        /// </summary>
        public static readonly DependencyProperty ZIndexProperty = DependencyProperty.Register(
            ZIndexPropertyName, typeof(double), 
            typeof(SeriesLayer),
            new PropertyMetadata(
                default(double), 
                delegate(DependencyObject sender, DependencyPropertyChangedEventArgs e)
                {
                    (sender as SeriesLayer).RaisePropertyChanged(ZIndexPropertyName, e.OldValue, e.NewValue);
                }));

        public double ZIndex
        {
            get
            {
                return (double)this.GetValue(ZIndexProperty);
            }
            set
            {
                this.SetValue(ZIndexProperty, value);
            }
        }

        [JsonAPITreatAsCollection]
        [WidgetDependencyProperty(false)]
        public SeriesLayerPropertyOverlayCollection PropertyOverlays
        {
            get
            {
                return _propertyOverlays;
            }
        }

        /// <summary>
        /// The series whose changes are mirrored; set by Activate, and briefly by CheckOverlay and
        /// CheckSourceOverlay when unset.
        /// </summary>
        [DontObfuscate]
        [Weak]
        internal Series Source { get; set; }

        /// <summary>
        /// The clone that receives copied values and target overlays.
        /// </summary>
        [DontObfuscate]
        [Weak]
        internal Series Target { get; set; }

        #endregion //Properties
    }
}
