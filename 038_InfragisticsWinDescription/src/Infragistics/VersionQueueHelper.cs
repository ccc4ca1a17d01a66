/*
 * Defers callbacks until a version counter moves past the version they were queued at, and
 * provides brush collections for palettes. VersionQueueHelper holds the counter and a list of
 * pending VersionQueueAction entries. Queue runs an action at once when the counter is already
 * newer and otherwise parks it; each Increment then runs and drops the parked actions that have
 * fallen behind. BrushCollection is an observable brush list with a bounds-tolerant indexer, and
 * changing its interpolation mode signals a reset. BrushCollectionUtil blends neighbouring brushes
 * for fractional positions.
 */
using Infragistics.Portable;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Collections;
using System.Collections.ObjectModel;
using Infragistics.Portable.Runtime;
using Infragistics.Win.DataVisualization;
using System.Collections.Specialized;
using Infragistics.Portable.Graphics.Media;

#pragma warning disable 1591

namespace Infragistics
{
    internal class VersionQueueHelper
    {
        List<VersionQueueAction> _actions = new List<VersionQueueAction>();

        int _version = 0;
        /// <summary>
        /// The counter wraps to 0 once it reaches int.MaxValue - 1. Due actions are gathered first,
        /// removed from the pending list, and only then invoked. As a result, an action that calls
        /// Queue or Increment cannot disturb this loop or run twice.
        /// </summary>
        public void Increment()
        {
            if (_version >= int.MaxValue - 1)
                _version = 0;
            else
                _version++;

            var actionsToInvoke = new List<VersionQueueAction>();
            for (var i = 0; i < _actions.Count; i++)
            {
                if (ShouldExecute(_actions[i].Version))
                {
                    actionsToInvoke.Add(_actions[i]);
                }
            }


            for (var i = 0; i < actionsToInvoke.Count; i++)
            {
                _actions.Remove(actionsToInvoke[i]);
            }

            for (var i = 0; i < actionsToInvoke.Count; i++)
            {
                actionsToInvoke[i].Action();
            }
        }

        public int GetVersion()
        {
            return _version;
        }

        /// <summary>
        /// With the counter at 5, Queue(a, 5) parks a because 5 &gt; 5 is false, and the next
        /// Increment moves the counter to 6 and runs a. Queue(a, 4) at counter 5 runs a
        /// immediately.
        /// </summary>
        public void Queue(Action action, int version)
        {
            if (ShouldExecute(version))
            {
                action();
            }
            else
            {
                _actions.Add(new VersionQueueAction(action, version));
            }
        }

        private bool ShouldExecute(int version)
        {
            // if version number updated, or the version rolled over then execute
            if (_version > version)
                return true;
            else if (_version >= int.MaxValue - 1 && version < int.MaxValue - 1)
                return true;

            return false;
        }
    }

    internal class VersionQueueAction
    {
        int _version;
        Action _action;

        public VersionQueueAction(Action action, int version)
        {
            this._action = action;
            this._version = version;
        }

        public int Version { get { return _version; } }

        public Action Action { get { return _action; } }
    }

    #region BrushCollection
    /// <summary>
    /// This class roughly corresponds to List&lt;Brush&gt;. It is used
    /// to store brushes for coloring different components such as different
    /// navigators, spark line renderers for Financial Spark Line 
    /// </summary>
    [WinMDType]
    [XamWrapperWidgetNamespace("Infragistics.XamarinForms")]
    [DontObfuscate]
    internal class BrushCollection : ObservableCollection<Brush>
    {
        public BrushCollection()
        {
            IsDirty = true;
        }

        [XamSuppressWidgetMember]
        [UwpSuppressWidgetMember]
        [JAVASuppressWidgetMember]
        public bool IsDirty { get; set; }


        /// <summary>
        /// On an empty collection Next(0) returns 0, and the bounds-tolerant indexer turns index 0
        /// into null instead of throwing. The static Random is shared by all instances.
        /// </summary>
        public Brush SelectRandom()
        {
            return this[random.Next(Count)];
        }

        static Random random = new Random();

        InterpolationMode _interpolationMode;
        public InterpolationMode InterpolationMode
        {
            get
            {
                return _interpolationMode;
            }
            set
            {
                // Assigning the current mode again raises nothing. A real change raises a Reset
                // even though no brush has moved.
                if( value != _interpolationMode )
                {
                    _interpolationMode = value;
                    
                    // If the interpolation mode has changed make sure we tell
                    // the listeners that they need to reset themselves.
                    this.OnCollectionChanged(new NotifyCollectionChangedEventArgs(NotifyCollectionChangedAction.Reset));
                }
            }
        }

        /// <summary>
        /// Hides the base indexer, so an out-of-range read returns null, but only through a
        /// BrushCollection reference. Writes go to the base indexer and still throw on a bad index.
        /// </summary>
        public new Brush this[ int index ]
        {
            get
            {
                if( index < 0 || index >= Count )
                    return null;

                return base[index];
            }
            set
            {
                base[index] = value;
            }
        }

        public object OriginalCollection { get; set; }


        /// <summary>
        /// Two collections are equal when they have the same count and the brushes at each position
        /// are Equal; InterpolationMode, IsDirty and OriginalCollection are ignored. An obj of any
        /// other type throws InvalidCastException at the cast.
        /// </summary>
        public override bool Equals(object obj)
        {
            if (obj == null)
                return false;
            var other = (BrushCollection)obj;
            if (other.Count != Count)
                return false;
            for (int i = 0; i < other.Count; i++)
            {
                if (!other[i].Equals(this[i]))
                    return false;
            }
            return true;
        }
    }
    #endregion

    internal class BrushCollectionUtil
    {
        /// <summary>
        /// NaN returns null; otherwise the index is clamped to 0..Count - 1. A whole number returns
        /// the stored brush itself, while a fraction blends its two neighbours. With three brushes,
        /// 1.25 blends target[1] and target[2] at 0.25, and 5 clamps to 2 and returns target[2].
        /// </summary>
        public static Brush GetInterpolatedBrush( BrushCollection target, double index )
        {
            if( double.IsNaN(index) )
                return null;

            index = MathUtil.Clamp(index, 0, target.Count - 1);

            int minIndex = (int)Math.Floor(index);

            if( minIndex == index )
                return target[minIndex];

            return InterpolateBrushes(index - minIndex, target[minIndex], target[minIndex + 1], target.InterpolationMode);
        }

        /// <summary>
        /// Reads only each brush's Color and returns a new Brush with just the blended Color set.
        /// </summary>
        private static Brush InterpolateBrushes(double p, Brush minBrush, Brush maxBrush, InterpolationMode InterpolationMode)
        {
            var min = minBrush.Color;
            var max = maxBrush.Color;
            var c = ColorUtil.GetInterpolation(min, p, max, InterpolationMode);

            return new Brush() { Color = c };
        }

        /// <summary>
        /// Colors that ColorUtil.ToBrush maps to null are skipped, so the result can hold fewer
        /// brushes than there are colors.
        /// </summary>
        internal static BrushCollection From(IList<Portable.Graphics.Media.Color> colors)
        {
            var ret = new BrushCollection();
            foreach (var v in colors)
            {
                var brush = ColorUtil.ToBrush(v);
                if (brush != null)
                    ret.Add(brush);
            }
            return ret;
        }
    }

    /// <summary>
    /// Represents a collection of objects that are the children of X, Y, and XY series. Used in the DataSeries.ContentChildren property. 
    /// </summary>
    [Widget]
    public class ContentChildCollection : ObservableCollection<object> 
    {
        /// <summary>
        /// Initializes a new instance of the ContentChildCollection class. 
        /// </summary>
        public ContentChildCollection() : base()
        {
        }

        /// <summary>
        /// Initializes a ContentChildCollection instance from another collection. 
        /// </summary>
        /// <param name="source">The source from which to create the data collection.</param>
        public ContentChildCollection(IEnumerable<object> source) : base(source)
        {
        }
    }
}
