// Stands in for Infragistics.Win.UIElement and its helpers (ControlUIElementBase, WeakReferenceMulticastDelegate): the drawn pieces of a control, as the joined vendor part 042 (AnimatedImageManager) and the programs' handlers use them.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Reflection;
using System.Windows.Forms;

namespace Infragistics.Win
{
    public abstract class UIElement : IDisposable
    {
        protected UIElement() { }
        protected UIElement(UIElement parent) { Parent = parent; }

        public UIElement Parent { get; protected set; }
        /// <summary>The object the element stands for (a control, a row, a cell …).</summary>
        protected internal object PrimaryContext { get; set; }
        public bool Enabled { get; set; } = true;
        public Rectangle Rect { get; set; }

        public virtual Control Control { get { return GetContext() as Control ?? Parent?.Control; } }

        public object GetContext() { return PrimaryContext; }

        /// <summary>The context of the given type found on this element or on its parents.</summary>
        public object GetContext(Type type)
        {
            for (var e = this; e != null; e = e.Parent)
                if (e.PrimaryContext != null && type.IsInstanceOfType(e.PrimaryContext)) return e.PrimaryContext;
            return null;
        }

        public bool IsDescendantOf(UIElement element)
        {
            for (var e = Parent; e != null; e = e.Parent) if (e == element) return true;
            return false;
        }

        public virtual void Invalidate()
        {
            var c = Control;
            if (c != null && c.IsHandleCreated) c.Invalidate(Rect.IsEmpty ? c.ClientRectangle : Rect);
        }

        /// <summary>The deepest element at the point (this element when no child holds it).</summary>
        public virtual UIElement ElementFromPoint(Point point) { return Rect.IsEmpty || Rect.Contains(point) ? this : null; }

        public virtual void Dispose() { }
    }

    /// <summary>The element that stands for a whole control.</summary>
    public abstract class ControlUIElementBase : UIElement
    {
        protected ControlUIElementBase(Control control) { PrimaryContext = control; }
    }

    /// <summary>A multicast delegate that holds its handlers' targets weakly.</summary>
    public class WeakReferenceMulticastDelegate<T> where T : EventArgs
    {
        private readonly Type delegateType;
        private readonly List<KeyValuePair<WeakReference, MethodInfo>> handlers = new List<KeyValuePair<WeakReference, MethodInfo>>();

        public WeakReferenceMulticastDelegate(Type delegateType) { this.delegateType = delegateType; }

        public void AddHandler(Delegate handler)
        {
            foreach (var d in handler.GetInvocationList())
                handlers.Add(new KeyValuePair<WeakReference, MethodInfo>(d.Target == null ? null : new WeakReference(d.Target), d.Method));
        }

        public void RemoveHandler(Delegate handler)
        {
            foreach (var d in handler.GetInvocationList())
                handlers.RemoveAll(h => h.Value == d.Method && (h.Key == null ? d.Target == null : h.Key.Target == d.Target));
        }

        public void Invoke(object sender, T e)
        {
            handlers.RemoveAll(h => h.Key != null && !h.Key.IsAlive);
            foreach (var h in handlers.ToArray())
            {
                object target = h.Key?.Target;
                if (h.Key != null && target == null) continue;
                h.Value.Invoke(target, new object[] { sender, e });
            }
        }
    }

    /// <summary>Event data naming the element under the mouse.</summary>
    public class UIElementEventArgs : EventArgs
    {
        public UIElementEventArgs(UIElement element) { Element = element; }
        public UIElement Element { get; }
    }
}

namespace Infragistics.Shared
{
    /// <summary>Customized resource strings of an assembly (the joined vendor parts keep one per assembly).</summary>
    public class ResourceCustomizer
    {
    }
}

namespace Infragistics.Win
{
    /// <summary>What changed in a control's settings, as a path of property names.</summary>
    public class ChangeInfo
    {
        public ChangeInfo(string path) { Path = path; }
        public string Path { get; }
        public override string ToString() { return Path; }
    }

    public class PropertyChangedEventArgs : EventArgs
    {
        public PropertyChangedEventArgs(ChangeInfo changeInfo) { ChangeInfo = changeInfo; }
        public ChangeInfo ChangeInfo { get; }
    }
}

namespace Infragistics.Win
{
    /// <summary>A filter that a control calls around the creation of its drawn elements.</summary>
    public interface IUIElementCreationFilter
    {
        void AfterCreateChildElements(UIElement parent);
        bool BeforeCreateChildElements(UIElement parent);
    }
}
