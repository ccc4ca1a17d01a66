/*
 * Binds one or more key combos to a single delegate, which the keyboard manager invokes with the
 * pressed combo when any entry in Combos matches it.
 */
using Infragistics;
using System;

namespace Infragistics
{
    public class CPKeyCommand
    {
        public CPList Combos;
        public CPKeyboardCommandBlock Action;

        public CPKeyCommand(CPKeyCombo keyCombo, CPKeyboardCommandBlock keyComboAction)
        {
            Combos = new CPList();
            Combos.Add(keyCombo);
            Action = keyComboAction;
        }

        /// <summary>
        /// Keeps the caller's list itself, so later changes to that list change this command.
        /// </summary>
        public CPKeyCommand(CPList keyCombos, CPKeyboardCommandBlock keyCombosAction)
        {
            Combos = keyCombos;
            Action = keyCombosAction;
        }
    }
}
