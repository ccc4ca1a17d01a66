/*
 * Pairs a weak reference to a focus delegate with its section id and a settable focus switch. An
 * entry counts as focusable only while its target is alive, is a CPViewCore that reports
 * IsFocusable, and the switch is on, so delegates that are not views never pass.
 */
namespace Infragistics {
    public class FocusableElement {
        CPWeakObject _element;
        public string SectionId;
        bool _canFocus;
        public bool IsFocusable { get {
                return IsAlive && (IsInternalElementFocusable() && _canFocus);
            }
            set
            {
                _canFocus = value;
            } }
        public FocusableElement(CPWeakObject elem)
        {
            _element = elem;
            _canFocus = true;
        }
        public FocusableElementDelegate GetElement()
        {
            if (_element != null && _element.IsAlive) {
                return (FocusableElementDelegate)_element.Value;
            }
            return null;
        }
        public bool IsAlive { get { return _element != null && _element.IsAlive; } }
        bool IsInternalElementFocusable()
        {
            return this.IsAlive && _element.Value is CPViewCore && ((CPViewCore)_element.Value).IsFocusable;
        }
        /// <summary>
        /// Compares the referenced targets, so two wrappers around the same view match; returns
        /// false when either wrapper or target is missing or collected.
        /// </summary>
        public static bool IsSameElementReference(FocusableElement x, FocusableElement y)
        {
            if (x == null || y == null || x._element == null || y._element == null) {
                return false;
            }
            if (!x._element.IsAlive || !y._element.IsAlive) {
                return false;
            }
            return x._element.Value == y._element.Value;
        }
        public override string ToString()
        {
            if (IsAlive) {
                return _element.Value.ToString();
            }
            return base.ToString();
        }
    }
}
