/*
 * Defines keyboard shortcuts as a key plus Ctrl, Shift and Alt flags with a label, and supplies
 * ready-made combos for common actions. CPKeyboardEventManager and CPKeyboardCommandListener use
 * EqualsKeyCombo to match a pressed combo against registered ones. Each static property builds new
 * instances on every get, so a caller may change what it receives without affecting later callers.
 */
using System;
using System.Windows.Input;

namespace Infragistics
{
    public class CPKeyCombo
    {
        public System.Windows.Input.Key Key;
        public String Description;
        public Boolean IsShiftDown;
        public Boolean IsCtrlDown;
        public Boolean IsAltDown;

        /// <summary>
        /// Leaves Description null and every modifier false; ProcessKeyDown sets the modifiers
        /// after construction.
        /// </summary>
        public CPKeyCombo(Key comboKey)
        {
            Key = comboKey;
        }

        /// <summary>
        /// Parameter order is ctrl, shift, alt, and the static lists below rely on it; for example
        /// (F10, false, true, false) means Shift+F10.
        /// </summary>
        public CPKeyCombo(String desc, System.Windows.Input.Key comboKey, Boolean ctrl, Boolean shift, Boolean alt)
        {
            Description = desc;
            Key = comboKey;
            IsAltDown = alt;
            IsShiftDown = shift;
            IsCtrlDown = ctrl;
        }

        /// <summary>
        /// Two combos match when the key and all three modifier flags agree. Description is
        /// ignored, so a combo built from a key event with no label still matches the "Close"
        /// entries for Escape and Ctrl+W.
        /// </summary>
        public bool EqualsKeyCombo(CPKeyCombo combo)
        {
            return combo.Key == Key && combo.IsShiftDown == IsShiftDown && combo.IsCtrlDown == IsCtrlDown && combo.IsAltDown == IsAltDown;
        }

        /// <summary>
        /// Either Escape alone or Ctrl+W counts as Close.
        /// </summary>
        public static CPList Close
        {
            get
            {
                CPList closeCombos = new CPList();
                closeCombos.Add(new CPKeyCombo("Close", Key.Escape, false, false, false));
                closeCombos.Add(new CPKeyCombo("Close", Key.W, true, false, false));
                return closeCombos;
            }
        }

        public static CPKeyCombo Undo
        {
            get
            {
                return new CPKeyCombo("Undo", System.Windows.Input.Key.Z, true, false, false);
            }
        }

        public static CPKeyCombo Redo
        {
            get
            {
                return new CPKeyCombo("Redo", System.Windows.Input.Key.Y, true, false, false);
            }
        }

        public static CPKeyCombo Save
        {
            get
            {
                return new CPKeyCombo("Save", System.Windows.Input.Key.S, true, false, false);
            }
        }

        /// <summary>
        /// Shift+F10 or Ctrl+period.
        /// </summary>
        public static CPList Option
        {
            get
            {
                CPList optionCombos = new CPList();
                optionCombos.Add(new CPKeyCombo("Option", System.Windows.Input.Key.F10, false, true, false));
                optionCombos.Add(new CPKeyCombo("Option", System.Windows.Input.Key.OemPeriod, true, false, false));
                return optionCombos;
            }
        }

        /// <summary>
        /// Home alone or Ctrl+Up; End below mirrors this with End alone or Ctrl+Down.
        /// </summary>
        public static CPList Home
        {
            get
            {
                CPList combos = new CPList();
                combos.Add(new CPKeyCombo("Home", Key.Home, false, false, false));
                combos.Add(new CPKeyCombo("Home", Key.Up, true, false, false));
                return combos;
            }
        }

        public static CPList End
        {
            get
            {
                CPList combos = new CPList();
                combos.Add(new CPKeyCombo("End", Key.End, false, false, false));
                combos.Add(new CPKeyCombo("End", Key.Down, true, false, false));
                return combos;
            }
        }

        public static CPList Right
        {
            get
            {
                CPList combos = new CPList();
                combos.Add(new CPKeyCombo("Right", Key.Right, false, false, false));
                return combos;
            }
        }

        public static CPList Left
        {
            get
            {
                CPList combos = new CPList();
                combos.Add(new CPKeyCombo("Left", Key.Left, false, false, false));
                return combos;
            }
        }

        /// <summary>
        /// Returns a one-element list so the result can go straight to the CPList constructor of
        /// CPKeyCommand.
        /// </summary>
        public static CPList CreateEnterCombos(String descriptionText, Boolean ctrl, Boolean shift, Boolean alt)
        {
            CPList combos = new CPList();
            combos.Add(new CPKeyCombo(descriptionText, Key.Enter, ctrl, shift, alt));
            return combos;
        }
    }
}
