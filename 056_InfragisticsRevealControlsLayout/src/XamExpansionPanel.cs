/*
 * Wraps an ExpansionPanel object as a WPF ContentControl. Its settings appear as dependency
 * properties, and its own changes are copied back onto them. A write to a public property goes
 * through SetInnerProperty into the wrapped object. The wrapped object's PropertyChanged
 * notifications come back through OnImplementation_PropertyChangedImpl, which drops the echo of
 * the property being written, refreshes the matching dependency property and then raises this
 * control's own PropertyChanged. The read-only Actual* properties are filled in only from that
 * return path, and the collapse and expand events are forwarded lazily. A Grid created at
 * construction is handed to the wrapped object's view and later placed into the template part
 * PART_CONTENT.
 */
using System;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls.Layouts.Implementation;
using System.Windows;
using System.Windows.Controls;
using Infragistics.Reveal;

namespace Infragistics.Reveal.Controls.Layouts
{
    /// <summary>
    /// Represents a XamExpansionPanel control.
    /// </summary>
    public class XamExpansionPanel : System.Windows.Controls.ContentControl, System.ComponentModel.INotifyPropertyChanged, IWidgetExternalObject
    {

        #region Members

        /// <summary>
        /// The wrapped object that every public property, method and event delegates to. It is
        /// fixed at construction and linked back to this control through its ExternalObject, so
        /// each of the pair can reach the other.
        /// </summary>
        internal readonly ExpansionPanel _implementation;
        /// <summary>
        /// Name of the property whose value SetInnerProperty is pushing into the wrapped object
        /// right now, or null when none is. OnImplementation_PropertyChangedImpl compares incoming
        /// notification names against it to ignore the echo of that write.
        /// </summary>
        protected string _innerPropertyBeingSet;

        /// <summary>
        /// Subscribers to this control's OnCollapsed event. The field changing from null to
        /// non-null, and back, decides when the forwarder is attached to or detached from the
        /// wrapped object's event.
        /// </summary>
        private OnCollapsedEventHandler _onCollapsed;
        /// <summary>
        /// Subscribers to OnExpanded, with the same attach and detach rule as the collapse field.
        /// </summary>
        private OnExpandedEventHandler _onExpanded;

        /// <summary>
        /// Backing delegate for PropertyChanged. OnPropertyChanged invokes it.
        /// </summary>
        private System.ComponentModel.PropertyChangedEventHandler _propertyChanged;
        /// <summary>
        /// Container created in OnCreateImplementation and given to the wrapped object's view
        /// before any template exists. OnApplyTemplate later makes it the content of PART_CONTENT,
        /// so what the view puts into it shows inside the template.
        /// </summary>
        private Grid _contentGrid;
        #endregion //Members

        #region Constructors

        /// <summary>
        /// Creates an instance of the <see cref="XamExpansionPanel" /> class.
        /// </summary>
        public XamExpansionPanel()
            : this(new ExpansionPanel())
        {
        }

        /// <summary>
        /// The back-link and the subscription are made before OnCreateImplementation runs. A
        /// notification the wrapped object raises while its view receives the container is
        /// therefore already routed back to this control.
        /// </summary>
        internal XamExpansionPanel(ExpansionPanel impl)
        {
            this._implementation = impl;
            this._implementation.ExternalObject = this;

            // The subscription is conditional. If the wrapped object does not implement
            // INotifyPropertyChanged, nothing from it reaches the dependency properties: the
            // Actual* values keep their registered defaults, and the public properties show only
            // what was set on this control.
            System.ComponentModel.INotifyPropertyChanged listener = this._implementation as System.ComponentModel.INotifyPropertyChanged;
            if (listener != null)
            {
                listener.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(this.OnImplementation_PropertyChangedImpl);
            }
            // Runs after the fields are initialised and the subscription is in place, so the style
            // key, the size handler and the container are set up only once.
            this.OnCreateImplementation();
        }


        #endregion //Constructors

        #region Properties

        #region Public Properties

        #region ActualAmbientShadowColor

        /// <summary>
        /// A read-only property registered through a private key. Outside code can read and bind to
        /// ActualAmbientShadowColorProperty, but only this class can write it.
        /// ExpansionPanel.DefaultAmbientShadowColor is passed as the registered default.
        /// </summary>
        private static readonly DependencyPropertyKey ActualAmbientShadowColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualAmbientShadowColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 ExpansionPanel.DefaultAmbientShadowColor,
                null);

        /// <summary>
        /// Identifies the <see cref="ActualAmbientShadowColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ActualAmbientShadowColorProperty = ActualAmbientShadowColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value of the ActualAmbientShadowColor property.
        /// </summary>
        public System.Windows.Media.Brush ActualAmbientShadowColor
        {
            // Reads whatever OnImplementation_PropertyChanged last copied from the wrapped object,
            // or the registered default if nothing has been copied yet.
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(ActualAmbientShadowColorProperty);
            }
            // The private setter writes through the key. OnImplementation_PropertyChanged also
            // writes through the key, directly with SetValue.
            private set
            {
                this.SetValue(ActualAmbientShadowColorPropertyKey, value);
            }
        }
        #endregion //ActualAmbientShadowColor

        #region ActualCaptionTextColor

        /// <summary>
        /// Same read-only pattern, with ExpansionPanel.DefaultCaptionTextColor passed as the
        /// default. It is refreshed when the wrapped object reports "ActualCaptionTextColor" or a
        /// null or empty name.
        /// </summary>
        private static readonly DependencyPropertyKey ActualCaptionTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualCaptionTextColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 ExpansionPanel.DefaultCaptionTextColor,
                null);

        /// <summary>
        /// Identifies the <see cref="ActualCaptionTextColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ActualCaptionTextColorProperty = ActualCaptionTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value of the ActualCaptionTextColor property.
        /// </summary>
        public System.Windows.Media.Brush ActualCaptionTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(ActualCaptionTextColorProperty);
            }
            private set
            {
                this.SetValue(ActualCaptionTextColorPropertyKey, value);
            }
        }
        #endregion //ActualCaptionTextColor

        #region ActualDescriptionTextColor

        /// <summary>
        /// Same read-only pattern for the description colour. It is refreshed only on
        /// "ActualDescriptionTextColor" or a full refresh.
        /// </summary>
        private static readonly DependencyPropertyKey ActualDescriptionTextColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualDescriptionTextColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 ExpansionPanel.DefaultDescriptionTextColor,
                null);

        /// <summary>
        /// Identifies the <see cref="ActualDescriptionTextColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ActualDescriptionTextColorProperty = ActualDescriptionTextColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value of the ActualDescriptionTextColor property.
        /// </summary>
        public System.Windows.Media.Brush ActualDescriptionTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(ActualDescriptionTextColorProperty);
            }
            private set
            {
                this.SetValue(ActualDescriptionTextColorPropertyKey, value);
            }
        }
        #endregion //ActualDescriptionTextColor

        #region ActualElevation

        /// <summary>
        /// Typed int, so the getter unboxes with (int) and relies on every stored value, including
        /// the registered default, being a boxed int.
        /// </summary>
        private static readonly DependencyPropertyKey ActualElevationPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualElevation", typeof(int), typeof(XamExpansionPanel),
                 ExpansionPanel.DefaultElevation,
                null);

        /// <summary>
        /// Identifies the <see cref="ActualElevation"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ActualElevationProperty = ActualElevationPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value of the ActualElevation property.
        /// </summary>
        public int ActualElevation
        {
            get
            {
                return (int)this.GetValue(ActualElevationProperty);
            }
            private set
            {
                this.SetValue(ActualElevationPropertyKey, value);
            }
        }
        #endregion //ActualElevation

        #region ActualHeaderBackgroundColor

        /// <summary>
        /// Same read-only pattern for the header background, separate from the writable
        /// HeaderBackgroundColor and its collapsed and expanded variants.
        /// </summary>
        private static readonly DependencyPropertyKey ActualHeaderBackgroundColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualHeaderBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 ExpansionPanel.DefaultHeaderBackgroundColor,
                null);

        /// <summary>
        /// Identifies the <see cref="ActualHeaderBackgroundColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ActualHeaderBackgroundColorProperty = ActualHeaderBackgroundColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value of the ActualHeaderBackgroundColor property.
        /// </summary>
        public System.Windows.Media.Brush ActualHeaderBackgroundColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(ActualHeaderBackgroundColorProperty);
            }
            private set
            {
                this.SetValue(ActualHeaderBackgroundColorPropertyKey, value);
            }
        }
        #endregion //ActualHeaderBackgroundColor

        #region ActualPenumbraShadowColor

        /// <summary>
        /// Same read-only pattern. It changes only when the wrapped object reports
        /// "ActualPenumbraShadowColor" or a full refresh.
        /// </summary>
        private static readonly DependencyPropertyKey ActualPenumbraShadowColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualPenumbraShadowColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 ExpansionPanel.DefaultPenumbraShadowColor,
                null);

        /// <summary>
        /// Identifies the <see cref="ActualPenumbraShadowColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ActualPenumbraShadowColorProperty = ActualPenumbraShadowColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value of the ActualPenumbraShadowColor property.
        /// </summary>
        public System.Windows.Media.Brush ActualPenumbraShadowColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(ActualPenumbraShadowColorProperty);
            }
            private set
            {
                this.SetValue(ActualPenumbraShadowColorPropertyKey, value);
            }
        }
        #endregion //ActualPenumbraShadowColor

        #region ActualUmbraShadowColor

        /// <summary>
        /// Same read-only pattern. It changes only when the wrapped object reports
        /// "ActualUmbraShadowColor" or a full refresh.
        /// </summary>
        private static readonly DependencyPropertyKey ActualUmbraShadowColorPropertyKey = DependencyPropertyUtilities.RegisterReadOnly("ActualUmbraShadowColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 ExpansionPanel.DefaultUmbraShadowColor,
                null);

        /// <summary>
        /// Identifies the <see cref="ActualUmbraShadowColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ActualUmbraShadowColorProperty = ActualUmbraShadowColorPropertyKey.DependencyProperty;

        /// <summary>
        /// Gets the value of the ActualUmbraShadowColor property.
        /// </summary>
        public System.Windows.Media.Brush ActualUmbraShadowColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(ActualUmbraShadowColorProperty);
            }
            private set
            {
                this.SetValue(ActualUmbraShadowColorPropertyKey, value);
            }
        }
        #endregion //ActualUmbraShadowColor

        #region Caption

        /// <summary>
        /// Identifies the <see cref="Caption"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty CaptionProperty = DependencyPropertyUtilities.Register("Caption", typeof(string), typeof(XamExpansionPanel),
                 "Caption",
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Change callback for Caption. SetInnerProperty marks "Caption" as in
                    // progress, runs the lambda that copies the new value into the wrapped object,
                    // then restores the mark. Example: setting Caption to "Sales" writes
                    // Implementation.Caption. If the wrapped object then raises
                    // PropertyChanged("Caption"), that is ignored, but a
                    // PropertyChanged("ActualCaptionTextColor") raised during the same write still
                    // passes and updates that read-only property. WPF calls this only when the
                    // effective value changes, so the registered default is not pushed into the
                    // wrapped object by itself.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        // The lambda gets the control as a typed parameter rather than capturing
                        // it, so one static callback serves every instance.
                        c.Implementation.Caption = (string)v;
                    }, "Caption");
                }));

        /// <summary>
        /// Gets or sets the value of the Caption property.
        /// </summary>
        public string Caption
        {
            get
            {
                return (string)this.GetValue(CaptionProperty);
            }
            set
            {
                this.SetValue(CaptionProperty, value);
            }
        }


        #endregion //Caption

        #region CaptionCollapsedTextColor

        /// <summary>
        /// Identifies the <see cref="CaptionCollapsedTextColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty CaptionCollapsedTextColorProperty = DependencyPropertyUtilities.Register("CaptionCollapsedTextColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding for CaptionCollapsedTextColor, with null as the default. A
                    // change to null is forwarded as null.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.CaptionCollapsedTextColor = (System.Windows.Media.Brush)v;
                    }, "CaptionCollapsedTextColor");
                }));

        /// <summary>
        /// Gets or sets the value of the CaptionCollapsedTextColor property.
        /// </summary>
        public System.Windows.Media.Brush CaptionCollapsedTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(CaptionCollapsedTextColorProperty);
            }
            set
            {
                this.SetValue(CaptionCollapsedTextColorProperty, value);
            }
        }


        #endregion //CaptionCollapsedTextColor

        #region CaptionExpandedTextColor

        /// <summary>
        /// Identifies the <see cref="CaptionExpandedTextColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty CaptionExpandedTextColorProperty = DependencyPropertyUtilities.Register("CaptionExpandedTextColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding for the expanded-state caption colour. Only a change of
                    // effective value reaches the wrapped object.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.CaptionExpandedTextColor = (System.Windows.Media.Brush)v;
                    }, "CaptionExpandedTextColor");
                }));

        /// <summary>
        /// Gets or sets the value of the CaptionExpandedTextColor property.
        /// </summary>
        public System.Windows.Media.Brush CaptionExpandedTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(CaptionExpandedTextColorProperty);
            }
            set
            {
                this.SetValue(CaptionExpandedTextColorProperty, value);
            }
        }


        #endregion //CaptionExpandedTextColor

        #region CaptionTextColor

        /// <summary>
        /// Identifies the <see cref="CaptionTextColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty CaptionTextColorProperty = DependencyPropertyUtilities.Register("CaptionTextColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding. The value the wrapped object then treats as in use is
                    // reported back through ActualCaptionTextColor, not through this property.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.CaptionTextColor = (System.Windows.Media.Brush)v;
                    }, "CaptionTextColor");
                }));

        /// <summary>
        /// Gets or sets the value of the CaptionTextColor property.
        /// </summary>
        public System.Windows.Media.Brush CaptionTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(CaptionTextColorProperty);
            }
            set
            {
                this.SetValue(CaptionTextColorProperty, value);
            }
        }


        #endregion //CaptionTextColor

        #region Description

        /// <summary>
        /// Identifies the <see cref="Description"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty DescriptionProperty = DependencyPropertyUtilities.Register("Description", typeof(string), typeof(XamExpansionPanel),
                 string.Empty,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding for Description. A binding that sets it writes through to
                    // the wrapped object like a direct assignment.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.Description = (string)v;
                    }, "Description");
                }));

        /// <summary>
        /// Gets or sets the value of the Description property.
        /// </summary>
        public string Description
        {
            get
            {
                return (string)this.GetValue(DescriptionProperty);
            }
            set
            {
                this.SetValue(DescriptionProperty, value);
            }
        }


        #endregion //Description

        #region DescriptionCollapsedTextColor

        /// <summary>
        /// Identifies the <see cref="DescriptionCollapsedTextColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty DescriptionCollapsedTextColorProperty = DependencyPropertyUtilities.Register("DescriptionCollapsedTextColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding for the collapsed-state description colour.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.DescriptionCollapsedTextColor = (System.Windows.Media.Brush)v;
                    }, "DescriptionCollapsedTextColor");
                }));

        /// <summary>
        /// Gets or sets the value of the DescriptionCollapsedTextColor property.
        /// </summary>
        public System.Windows.Media.Brush DescriptionCollapsedTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(DescriptionCollapsedTextColorProperty);
            }
            set
            {
                this.SetValue(DescriptionCollapsedTextColorProperty, value);
            }
        }


        #endregion //DescriptionCollapsedTextColor

        #region DescriptionExpandedTextColor

        /// <summary>
        /// Identifies the <see cref="DescriptionExpandedTextColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty DescriptionExpandedTextColorProperty = DependencyPropertyUtilities.Register("DescriptionExpandedTextColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding for the expanded-state description colour.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.DescriptionExpandedTextColor = (System.Windows.Media.Brush)v;
                    }, "DescriptionExpandedTextColor");
                }));

        /// <summary>
        /// Gets or sets the value of the DescriptionExpandedTextColor property.
        /// </summary>
        public System.Windows.Media.Brush DescriptionExpandedTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(DescriptionExpandedTextColorProperty);
            }
            set
            {
                this.SetValue(DescriptionExpandedTextColorProperty, value);
            }
        }


        #endregion //DescriptionExpandedTextColor

        #region DescriptionTextColor

        /// <summary>
        /// Identifies the <see cref="DescriptionTextColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty DescriptionTextColorProperty = DependencyPropertyUtilities.Register("DescriptionTextColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding. The resulting value reported by the wrapped object arrives
                    // through ActualDescriptionTextColor.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.DescriptionTextColor = (System.Windows.Media.Brush)v;
                    }, "DescriptionTextColor");
                }));

        /// <summary>
        /// Gets or sets the value of the DescriptionTextColor property.
        /// </summary>
        public System.Windows.Media.Brush DescriptionTextColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(DescriptionTextColorProperty);
            }
            set
            {
                this.SetValue(DescriptionTextColorProperty, value);
            }
        }


        #endregion //DescriptionTextColor

        #region Elevation

        /// <summary>
        /// Identifies the <see cref="Elevation"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ElevationProperty = DependencyPropertyUtilities.Register("Elevation", typeof(int), typeof(XamExpansionPanel),
                 -1,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Elevation is registered with -1, while the read-only ActualElevation starts
                    // from ExpansionPanel.DefaultElevation. They are separate values, and only
                    // ActualElevation is refreshed from the wrapped object's ActualElevation.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.Elevation = (int)v;
                    }, "Elevation");
                }));

        /// <summary>
        /// Gets or sets the value of the Elevation property.
        /// </summary>
        public int Elevation
        {
            get
            {
                return (int)this.GetValue(ElevationProperty);
            }
            set
            {
                this.SetValue(ElevationProperty, value);
            }
        }


        #endregion //Elevation

        #region Expanded

        /// <summary>
        /// Identifies the <see cref="Expanded"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty ExpandedProperty = DependencyPropertyUtilities.Register("Expanded", typeof(bool), typeof(XamExpansionPanel),
                 true,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Expanded is registered as true. Assigning it forwards to
                    // Implementation.Expanded. Expand, Collapse and Toggle instead call the
                    // wrapped object directly, and this property catches up only when the wrapped
                    // object raises PropertyChanged("Expanded").
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.Expanded = (bool)v;
                    }, "Expanded");
                }));

        /// <summary>
        /// Gets or sets the value of the Expanded property.
        /// </summary>
        public bool Expanded
        {
            get
            {
                return (bool)this.GetValue(ExpandedProperty);
            }
            set
            {
                this.SetValue(ExpandedProperty, value);
            }
        }


        #endregion //Expanded

        #region HeaderBackgroundColor

        /// <summary>
        /// Identifies the <see cref="HeaderBackgroundColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty HeaderBackgroundColorProperty = DependencyPropertyUtilities.Register("HeaderBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding for the header background. It is independent of the
                    // read-only ActualHeaderBackgroundColor.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.HeaderBackgroundColor = (System.Windows.Media.Brush)v;
                    }, "HeaderBackgroundColor");
                }));

        /// <summary>
        /// Gets or sets the value of the HeaderBackgroundColor property.
        /// </summary>
        public System.Windows.Media.Brush HeaderBackgroundColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(HeaderBackgroundColorProperty);
            }
            set
            {
                this.SetValue(HeaderBackgroundColorProperty, value);
            }
        }


        #endregion //HeaderBackgroundColor

        #region HeaderCollapsedBackgroundColor

        /// <summary>
        /// Identifies the <see cref="HeaderCollapsedBackgroundColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty HeaderCollapsedBackgroundColorProperty = DependencyPropertyUtilities.Register("HeaderCollapsedBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding for the collapsed-state header background.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.HeaderCollapsedBackgroundColor = (System.Windows.Media.Brush)v;
                    }, "HeaderCollapsedBackgroundColor");
                }));

        /// <summary>
        /// Gets or sets the value of the HeaderCollapsedBackgroundColor property.
        /// </summary>
        public System.Windows.Media.Brush HeaderCollapsedBackgroundColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(HeaderCollapsedBackgroundColorProperty);
            }
            set
            {
                this.SetValue(HeaderCollapsedBackgroundColorProperty, value);
            }
        }


        #endregion //HeaderCollapsedBackgroundColor

        #region HeaderExpandedBackgroundColor

        /// <summary>
        /// Identifies the <see cref="HeaderExpandedBackgroundColor"/> dependency property
        /// </summary>
        public static readonly System.Windows.DependencyProperty HeaderExpandedBackgroundColorProperty = DependencyPropertyUtilities.Register("HeaderExpandedBackgroundColor", typeof(System.Windows.Media.Brush), typeof(XamExpansionPanel),
                 null,
                new PropertyChangedCallback((System.Windows.DependencyObject d, System.Windows.DependencyPropertyChangedEventArgs e) =>
                {
                    // Same forwarding for the expanded-state header background.
                    SetInnerProperty((XamExpansionPanel)d, e.NewValue, (XamExpansionPanel c, object v) =>
                    {
                        c.Implementation.HeaderExpandedBackgroundColor = (System.Windows.Media.Brush)v;
                    }, "HeaderExpandedBackgroundColor");
                }));

        /// <summary>
        /// Gets or sets the value of the HeaderExpandedBackgroundColor property.
        /// </summary>
        public System.Windows.Media.Brush HeaderExpandedBackgroundColor
        {
            get
            {
                return (System.Windows.Media.Brush)this.GetValue(HeaderExpandedBackgroundColorProperty);
            }
            set
            {
                this.SetValue(HeaderExpandedBackgroundColorProperty, value);
            }
        }


        #endregion //HeaderExpandedBackgroundColor

        #endregion //Public Properties

        #region Internal Properties

        /// <summary>
        /// Internal accessor used by every forwarding lambda and method. It always returns the same
        /// instance set in the constructor.
        /// </summary>
        internal ExpansionPanel Implementation
        {
            get
            {
                return this._implementation;
            }
        }

        /// <summary>
        /// Set in OnApplyTemplate to the PART_CONTENT element. It is null until a template has been
        /// applied.
        /// </summary>
        internal System.Windows.Controls.ContentControl RootContent { get; set; }


        #endregion //Internal Properties

        #region Private Properties

        #region IWidgetExternalObject.InternalObject
        /// <summary>
        /// Explicit implementation, reachable only through IWidgetExternalObject. Together with the
        /// ExternalObject link set in the constructor, it lets code holding either object find the
        /// other.
        /// </summary>
        object IWidgetExternalObject.InternalObject
        {
            get
            {
                return this.Implementation;
            }
        }
        #endregion //IWidgetExternalObject.InternalObject

        #endregion //Private Properties

        #endregion //Properties

        #region Methods

        #region Public Methods

        #region Collapse
        /// <summary>
        /// Delegates to the wrapped object. The Expanded property and the OnCollapsed event change
        /// here only through the wrapped object's notifications.
        /// </summary>
        public void Collapse()
        {
            this.Implementation.Collapse();
        }


        #endregion //Collapse

        #region Expand
        /// <summary>
        /// Delegates to the wrapped object. Expanded is updated only if the wrapped object reports
        /// "Expanded" back.
        /// </summary>
        public void Expand()
        {
            this.Implementation.Expand();
        }


        #endregion //Expand
        #endregion //Public Methods

        #region Internal Methods

        #region OnCreateImplementation
        /// <summary>
        /// Called once, from the constructor. Setting DefaultStyleKey to this type makes WPF look
        /// up a default style keyed by XamExpansionPanel rather than by ContentControl. The Grid is
        /// created here rather than in OnApplyTemplate, so the view owns its container whether or
        /// not a template is ever applied.
        /// </summary>
        private void OnCreateImplementation()
        {
            DefaultStyleKey = typeof(XamExpansionPanel);
            SizeChanged += XamExpansionPanel_SizeChanged;
            _contentGrid = new Grid();
            // From here on the view and, after OnApplyTemplate, PART_CONTENT share this one Grid
            // instance.
            Implementation.View.OnContainerProvided(_contentGrid);
        }


        #endregion //OnCreateImplementation

        #region OnImplementation_PropertyChanged
        /// <summary>
        /// Copies values from the wrapped object onto the dependency properties, then tells this
        /// control's listeners. A null or empty name refreshes all twenty properties, and a known
        /// name refreshes just that one. Any other name matches no case in either switch, so it
        /// changes nothing and raises nothing.
        /// </summary>
        internal virtual void OnImplementation_PropertyChanged(string propertyName)
        {

            if (string.IsNullOrEmpty(propertyName))
            {
                // Read-only properties can be written only through their keys, so SetValue takes
                // the key here.
                this.SetValue(XamExpansionPanel.ActualAmbientShadowColorPropertyKey, this.Implementation.ActualAmbientShadowColor);
                this.SetValue(XamExpansionPanel.ActualCaptionTextColorPropertyKey, this.Implementation.ActualCaptionTextColor);
                this.SetValue(XamExpansionPanel.ActualDescriptionTextColorPropertyKey, this.Implementation.ActualDescriptionTextColor);
                this.SetValue(XamExpansionPanel.ActualElevationPropertyKey, this.Implementation.ActualElevation);
                this.SetValue(XamExpansionPanel.ActualHeaderBackgroundColorPropertyKey, this.Implementation.ActualHeaderBackgroundColor);
                this.SetValue(XamExpansionPanel.ActualPenumbraShadowColorPropertyKey, this.Implementation.ActualPenumbraShadowColor);
                this.SetValue(XamExpansionPanel.ActualUmbraShadowColorPropertyKey, this.Implementation.ActualUmbraShadowColor);
                // SetCurrentValue changes the effective value without replacing a binding or local
                // value on the property, so a binding on Caption survives the wrapped object
                // changing it. When the value differs, WPF runs the change callback, which writes
                // the same value back into the wrapped object under SetInnerProperty. A repeat
                // notification of that name is then ignored instead of looping.
                this.SetCurrentValue(XamExpansionPanel.CaptionProperty, this.Implementation.Caption);
                this.SetCurrentValue(XamExpansionPanel.CaptionCollapsedTextColorProperty, this.Implementation.CaptionCollapsedTextColor);
                this.SetCurrentValue(XamExpansionPanel.CaptionExpandedTextColorProperty, this.Implementation.CaptionExpandedTextColor);
                this.SetCurrentValue(XamExpansionPanel.CaptionTextColorProperty, this.Implementation.CaptionTextColor);
                this.SetCurrentValue(XamExpansionPanel.DescriptionProperty, this.Implementation.Description);
                this.SetCurrentValue(XamExpansionPanel.DescriptionCollapsedTextColorProperty, this.Implementation.DescriptionCollapsedTextColor);
                this.SetCurrentValue(XamExpansionPanel.DescriptionExpandedTextColorProperty, this.Implementation.DescriptionExpandedTextColor);
                this.SetCurrentValue(XamExpansionPanel.DescriptionTextColorProperty, this.Implementation.DescriptionTextColor);
                this.SetCurrentValue(XamExpansionPanel.ElevationProperty, this.Implementation.Elevation);
                // Expanded follows the same path, so calling Expand or Collapse on the wrapped
                // object reaches the bound property here once the wrapped object reports it.
                this.SetCurrentValue(XamExpansionPanel.ExpandedProperty, this.Implementation.Expanded);
                this.SetCurrentValue(XamExpansionPanel.HeaderBackgroundColorProperty, this.Implementation.HeaderBackgroundColor);
                this.SetCurrentValue(XamExpansionPanel.HeaderCollapsedBackgroundColorProperty, this.Implementation.HeaderCollapsedBackgroundColor);
                this.SetCurrentValue(XamExpansionPanel.HeaderExpandedBackgroundColorProperty, this.Implementation.HeaderExpandedBackgroundColor);
            }
            else
            {
                switch (propertyName)
                {
                    // Names are matched exactly and case-sensitively against the strings the
                    // wrapped object raises. A name spelled differently is ignored.
                    case "ActualAmbientShadowColor":
                        this.SetValue(ActualAmbientShadowColorPropertyKey, this.Implementation.ActualAmbientShadowColor);
                        break;
                    case "ActualCaptionTextColor":
                        this.SetValue(ActualCaptionTextColorPropertyKey, this.Implementation.ActualCaptionTextColor);
                        break;
                    case "ActualDescriptionTextColor":
                        this.SetValue(ActualDescriptionTextColorPropertyKey, this.Implementation.ActualDescriptionTextColor);
                        break;
                    case "ActualElevation":
                        this.SetValue(ActualElevationPropertyKey, this.Implementation.ActualElevation);
                        break;
                    case "ActualHeaderBackgroundColor":
                        this.SetValue(ActualHeaderBackgroundColorPropertyKey, this.Implementation.ActualHeaderBackgroundColor);
                        break;
                    case "ActualPenumbraShadowColor":
                        this.SetValue(ActualPenumbraShadowColorPropertyKey, this.Implementation.ActualPenumbraShadowColor);
                        break;
                    case "ActualUmbraShadowColor":
                        this.SetValue(ActualUmbraShadowColorPropertyKey, this.Implementation.ActualUmbraShadowColor);
                        break;
                    case "Caption":
                        this.SetCurrentValue(XamExpansionPanel.CaptionProperty, this.Implementation.Caption);
                        break;
                    case "CaptionCollapsedTextColor":
                        this.SetCurrentValue(XamExpansionPanel.CaptionCollapsedTextColorProperty, this.Implementation.CaptionCollapsedTextColor);
                        break;
                    case "CaptionExpandedTextColor":
                        this.SetCurrentValue(XamExpansionPanel.CaptionExpandedTextColorProperty, this.Implementation.CaptionExpandedTextColor);
                        break;
                    case "CaptionTextColor":
                        this.SetCurrentValue(XamExpansionPanel.CaptionTextColorProperty, this.Implementation.CaptionTextColor);
                        break;
                    case "Description":
                        this.SetCurrentValue(XamExpansionPanel.DescriptionProperty, this.Implementation.Description);
                        break;
                    case "DescriptionCollapsedTextColor":
                        this.SetCurrentValue(XamExpansionPanel.DescriptionCollapsedTextColorProperty, this.Implementation.DescriptionCollapsedTextColor);
                        break;
                    case "DescriptionExpandedTextColor":
                        this.SetCurrentValue(XamExpansionPanel.DescriptionExpandedTextColorProperty, this.Implementation.DescriptionExpandedTextColor);
                        break;
                    case "DescriptionTextColor":
                        this.SetCurrentValue(XamExpansionPanel.DescriptionTextColorProperty, this.Implementation.DescriptionTextColor);
                        break;
                    case "Elevation":
                        this.SetCurrentValue(XamExpansionPanel.ElevationProperty, this.Implementation.Elevation);
                        break;
                    case "Expanded":
                        this.SetCurrentValue(XamExpansionPanel.ExpandedProperty, this.Implementation.Expanded);
                        break;
                    case "HeaderBackgroundColor":
                        this.SetCurrentValue(XamExpansionPanel.HeaderBackgroundColorProperty, this.Implementation.HeaderBackgroundColor);
                        break;
                    case "HeaderCollapsedBackgroundColor":
                        this.SetCurrentValue(XamExpansionPanel.HeaderCollapsedBackgroundColorProperty, this.Implementation.HeaderCollapsedBackgroundColor);
                        break;
                    case "HeaderExpandedBackgroundColor":
                        this.SetCurrentValue(XamExpansionPanel.HeaderExpandedBackgroundColorProperty, this.Implementation.HeaderExpandedBackgroundColor);
                        break;
                }
            }

            // The second pass raises this control's PropertyChanged only after the dependency
            // properties hold the new values, so a listener that reads a property in its handler
            // sees the updated value.
            if (string.IsNullOrEmpty(propertyName))
            {
                // An empty name tells INotifyPropertyChanged listeners that every property may
                // have changed, matching the full refresh above.
                this.OnPropertyChanged("");
            }
            else
            {
                switch (propertyName)
                {
                    case "ActualAmbientShadowColor":
                    case "ActualCaptionTextColor":
                    case "ActualDescriptionTextColor":
                    case "ActualElevation":
                    case "ActualHeaderBackgroundColor":
                    case "ActualPenumbraShadowColor":
                    case "ActualUmbraShadowColor":
                    case "Caption":
                    case "CaptionCollapsedTextColor":
                    case "CaptionExpandedTextColor":
                    case "CaptionTextColor":
                    case "Description":
                    case "DescriptionCollapsedTextColor":
                    case "DescriptionExpandedTextColor":
                    case "DescriptionTextColor":
                    case "Elevation":
                    case "Expanded":
                    case "HeaderBackgroundColor":
                    case "HeaderCollapsedBackgroundColor":
                    case "HeaderExpandedBackgroundColor":

                        // The outward event carries the same name the wrapped object reported.
                        // Names outside this list were not copied above and are not raised either.
                        this.OnPropertyChanged(propertyName);

                        break;
                }
            }
        }


        #endregion //OnImplementation_PropertyChanged

        #region SetInnerProperty
        /// <summary>
        /// Generic over XamExpansionPanel subclasses, so derived controls can pass lambdas typed to
        /// themselves. The previous mark is saved and restored in finally, which lets nested writes
        /// unwind correctly. Example: while "Expanded" is marked, the wrapped object reports
        /// "Caption"; the resulting SetCurrentValue runs the Caption callback, which marks
        /// "Caption", and afterwards the mark is "Expanded" again.
        /// </summary>
        internal static void SetInnerProperty<T>(T d, object newValue, Action<T, object> setter, string propertyName) where T : XamExpansionPanel
        {
            string oldInnerPropertyName = d._innerPropertyBeingSet;
            d._innerPropertyBeingSet = propertyName;

            try
            {
                // If the setter throws, the finally block still restores the mark, so later
                // notifications of this name are not silently dropped.
                setter(d, newValue);
            }
            finally
            {
                d._innerPropertyBeingSet = oldInnerPropertyName;
            }
        }


        #endregion //SetInnerProperty

        #region Toggle
        public void Toggle()
        {
            this.Implementation.Toggle();
        }


        #endregion //Toggle

        #endregion //Internal Methods

        #region Private Methods

        #region OnImplementation_PropertyChangedImpl

        /// <summary>
        /// Drops only a notification whose name equals the property being written. Everything else,
        /// including a null or empty name during a write, goes on to
        /// OnImplementation_PropertyChanged.
        /// </summary>
        private void OnImplementation_PropertyChangedImpl(object sender, System.ComponentModel.PropertyChangedEventArgs e)
        {
            // Because the echo is dropped, a write that started on this control does not raise
            // this control's PropertyChanged through that name.
            if (this._innerPropertyBeingSet != null && e.PropertyName == this._innerPropertyBeingSet)
            {
                return;
            }

            this.OnImplementation_PropertyChanged(e.PropertyName);
        }

        #endregion //OnImplementation_PropertyChangedImpl

        #region OnOnCollapsed

        /// <summary>
        /// Adapter attached to the wrapped object's event. It converts the internal event args to
        /// the public type through WidgetUtilities.ToExternalObject and raises OnCollapsed with
        /// this control as sender instead of the wrapped object. The cast throws
        /// InvalidCastException if the conversion returns another type.
        /// </summary>
        private void OnOnCollapsed(object sender, Infragistics.Reveal.Controls.Layouts.Implementation.OnCollapsedEventArgs args)
        {
            OnOnCollapsed((OnCollapsedEventArgs)WidgetUtilities.ToExternalObject(args));
        }

        /// <summary>
        /// Occurs on the collapse.
        /// </summary>
        protected virtual void OnOnCollapsed(OnCollapsedEventArgs e)
        {
            // Copying the delegate to a local before the null test means a handler removed on
            // another thread between the test and the call cannot cause a null invocation.
            Infragistics.Reveal.Controls.Layouts.OnCollapsedEventHandler handler = this._onCollapsed;

            if (null != handler)
            {
                handler(this, e);
            }


        }
        /// <summary>
        /// Occurs on the collapse.
        /// </summary>
        public event OnCollapsedEventHandler OnCollapsed
        {
            // The forwarder is attached to the wrapped object only when the first handler arrives,
            // so a control nobody listens to adds no subscription. Example: adding A and then B
            // attaches once; removing A keeps it attached; removing B detaches. Adding null leaves
            // the field null and attaches nothing.
            add
            {
                OnCollapsedEventHandler oldVal = this._onCollapsed;
                this._onCollapsed += value;
                if (this._onCollapsed != null && oldVal == null)
                {
                    this.Implementation.OnCollapsed += this.OnOnCollapsed;
                }
            }
            // Detaches only when the last handler goes. Removing a handler that was never added
            // leaves the field unchanged and does nothing.
            remove
            {
                OnCollapsedEventHandler oldVal = this._onCollapsed;
                this._onCollapsed -= value;
                if (this._onCollapsed == null && oldVal != null)
                {
                    this.Implementation.OnCollapsed -= this.OnOnCollapsed;
                }
            }
        }

        #endregion //OnOnCollapsed

        #region OnOnExpanded

        /// <summary>
        /// Expand counterpart of the collapse adapter. It converts the args through
        /// WidgetUtilities.ToExternalObject and raises OnExpanded with this control as sender.
        /// </summary>
        private void OnOnExpanded(object sender, Infragistics.Reveal.Controls.Layouts.Implementation.OnExpandedEventArgs args)
        {
            OnOnExpanded((OnExpandedEventArgs)WidgetUtilities.ToExternalObject(args));
        }

        /// <summary>
        /// Occurs on the expand.
        /// </summary>
        protected virtual void OnOnExpanded(OnExpandedEventArgs e)
        {
            // Same local-copy pattern as the collapse raiser.
            Infragistics.Reveal.Controls.Layouts.OnExpandedEventHandler handler = this._onExpanded;

            if (null != handler)
            {
                handler(this, e);
            }


        }
        /// <summary>
        /// Occurs on the expand.
        /// </summary>
        public event OnExpandedEventHandler OnExpanded
        {
            // Same lazy scheme as OnCollapsed: attach on the first handler, and do nothing for
            // later ones or for null.
            add
            {
                OnExpandedEventHandler oldVal = this._onExpanded;
                this._onExpanded += value;
                if (this._onExpanded != null && oldVal == null)
                {
                    this.Implementation.OnExpanded += this.OnOnExpanded;
                }
            }
            // Detaches from the wrapped object's OnExpanded only when the handler list becomes
            // empty.
            remove
            {
                OnExpandedEventHandler oldVal = this._onExpanded;
                this._onExpanded -= value;
                if (this._onExpanded == null && oldVal != null)
                {
                    this.Implementation.OnExpanded -= this.OnOnExpanded;
                }
            }
        }

        #endregion //OnOnExpanded

        #region OnPropertyChanged

        /// <summary>
        /// Called when a property on this instance changes.
        /// </summary>
        /// <param name="propertyName">The name of the property.</param>
        protected virtual void OnPropertyChanged(string propertyName)
        {
            // In this class it is called only from OnImplementation_PropertyChanged, so listeners
            // hear only changes reported by the wrapped object. Derived classes may override it to
            // see each change passed outward.
            System.ComponentModel.PropertyChangedEventHandler handler = this._propertyChanged;

            if (null != handler)
            {
                handler(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }


        }
        /// <summary>
        /// Occurs after a property value changes.
        /// </summary>
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged
        {
            // No forwarding setup is needed here, unlike the collapse and expand events, because
            // the subscription to the wrapped object's PropertyChanged is made once in the
            // constructor.
            add
            {
                this._propertyChanged += value;
            }
            remove
            {
                this._propertyChanged -= value;
            }
        }

        #endregion //OnPropertyChanged

        #region XamExpansionPanel_SizeChanged

        private void XamExpansionPanel_SizeChanged(object sender, SizeChangedEventArgs e)
        {
        }


        #endregion //XamExpansionPanel_SizeChanged

        #endregion //Private Methods

        #region Base class overrides

        #region OnApplyTemplate
        /// <summary>
        /// WPF calls this when a template is applied, which can be more than once. Each time, it
        /// looks up PART_CONTENT again and puts the same Grid into it.
        /// </summary>
        public override void OnApplyTemplate()
        {
            base.OnApplyTemplate();

            // The applied template must contain a ContentControl named PART_CONTENT. A different
            // element type fails the cast, and a missing part leaves RootContent null, so setting
            // Content on the next line throws.
            RootContent = (ContentControl)GetTemplateChild("PART_CONTENT");
            RootContent.Content = _contentGrid;
        }

        #endregion //OnApplyTemplate

        #endregion //Base class overrides

        #endregion //Methods

    }
}
