/*
 * Event arguments for a performed tool action: an aggregate flag plus a single detail and a
 * collection of details. Values arrive from the renderer through FromInner, which copies them with
 * parent notification suppressed. Values leave through SerializeCore, which writes only dirty
 * properties. The single detail is parented to this object, and FindByName also searches the
 * detail collection for named children.
 */
using System;

namespace Infragistics
{
    public class RVToolActionPerformedEventArgs: BaseRendererElement
    {
        private bool _isAggregate;
        private RVToolActionEventDetail _detail;
        private RVToolActionEventDetailCollection _detailCollection;

        public override string Type
        {
            get
            {
                return "ToolActionPerformedEventArgs";
            }
        }

        public RVToolActionPerformedEventArgs()
        {

        }

        public bool IsAggregate
        {
            get
            {
                return _isAggregate;
            }
            set
            {
                if (_isAggregate != value || !IsPropDirty("IsAggregate"))
                {
                    MarkPropDirty("IsAggregate");
                }
                _isAggregate = value;
            }
        }

        public RVToolActionEventDetail Detail
        {
            get
            {
                return _detail;
            }
            set
            {
                // Unlike the other setters, this marks dirty unconditionally. It then detaches the
                // previous detail's parent and makes this object the new detail's parent.
                MarkPropDirty("Detail");
                if (_detail != null)
                {
                    _detail.Parent = null;
                }
                if (value != null)
                {
                    value.Parent = this;
                }
                _detail = value;

            }
        }

        public RVToolActionEventDetailCollection DetailCollection
        {
            get
            {
                // Created lazily on first read, with this object as parent. Creating it this way
                // does not mark DetailCollection dirty, so the collection is serialized only after
                // the setter or FromInner assigns it.
                if (_detailCollection == null)
                {
                    _detailCollection = new RVToolActionEventDetailCollection(this, "DetailCollection");
                }

                return _detailCollection;
            }
            set
            {
                if (_detailCollection != value || !IsPropDirty("DetailCollection"))
                {
                    MarkPropDirty("DetailCollection");
                }
                _detailCollection = value;
            }
        }

        public override object FindByName(string name)
        {
            object baseRef = base.FindByName(name);
            if (baseRef != null)
            {
                return baseRef;
            }

            // Reads the field rather than the property, so a lookup never creates an empty
            // collection.
            if (_detailCollection != null && _detailCollection.HasName(name))
            {
                return _detailCollection.FindByName(name);
            }

            return null;
        }

        internal override void SerializeCore(RendererSerializer ser)
        {
            base.SerializeCore(ser);
            if (IsPropDirty("IsAggregate"))
            {
                ser.AddBooleanProp("isAggregate", _isAggregate);
            }

            if (IsPropDirty("Detail"))
            {
                ser.AddSerializableProp("detail", _detail);
            }

            if (IsPropDirty("DetailCollection"))
            {
                var c = _detailCollection;
                ser.AddCollectionProp("detailCollection", c);
            }


        }


        /// <summary>
        /// Adds nothing beyond the base conversion; in this class the properties are copied only
        /// from the inner object, in FromInner.
        /// </summary>
        protected internal override void ToInner(BaseRendererControl control, object inner)
        {
            base.ToInner(control, inner);

        }

        protected internal override void FromInner(BaseRendererControl control, object inner)
        {
            base.FromInner(control, inner);
            // Parent notification stays off while the three properties are assigned and is
            // switched back on after the last one.
            SuppressParentNotify = true;
            IsAggregate = (bool)GetInner("isAggregate", inner);
            // Assigned through the Detail setter, so the parent links are updated just as for a
            // caller's assignment.
            Detail = (RVToolActionEventDetail)FromInternalReference(control, GetInner("detail", inner), () => new RVToolActionEventDetail());
            // A fresh collection is passed to FromInternalCollection together with a factory that
            // makes an RVToolActionEventDetail per item, and the result replaces the previous
            // collection.
            DetailCollection = (RVToolActionEventDetailCollection)FromInternalCollection(new RVToolActionEventDetailCollection(this, "DetailCollection"), control, GetInner("detailCollection", inner), () => new RVToolActionEventDetail());
            
            SuppressParentNotify = false;
        }
    }
}
