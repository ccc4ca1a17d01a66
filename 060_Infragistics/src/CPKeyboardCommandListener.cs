/*
 * Holds groups of key commands for one context and finds the command bound to a pressed combo.
 * Commands holds CPList groups, each a list of CPKeyCommand, not commands directly.
 */
using Infragistics;

namespace Infragistics
{
    public class CPKeyboardCommandListener
    {
        public CPList Commands;
        string _contextId;
        public CPKeyboardCommandListener(string contextId)
        {
            this._contextId = contextId;
            this.Commands = new CPList();
        }
        public string ContextId
        {
            get
            {
                return this._contextId;
            }
        }
        public CPKeyCommand GetCommand(CPKeyCombo combo)
        {
            // Groups are searched from last to first, so a group added later takes precedence over
            // earlier ones for the same combo. Within a group the first matching command wins, and
            // null means no group binds the combo.
            for (int j = Commands.Count - 1; j >= 0; j--)
            {
                CPList comboGroup = (CPList)Commands[j];
                int count = comboGroup.Count;
                for (int i = 0; i < count; i++)
                {

                    CPKeyCommand command = (CPKeyCommand)comboGroup[i];
                    for (int k = 0; k < command.Combos.Count; k++)
                    {
                        if (((CPKeyCombo)command.Combos[k]).EqualsKeyCombo(combo))
                        {
                            return command;
                        }
                    }


                }
            }

            return null;
        }
    }
}
