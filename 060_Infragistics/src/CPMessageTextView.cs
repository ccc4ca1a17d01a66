/*
 * Extends a text processor view for message entry. Typed emoticon sequences are swapped for single
 * Unicode emoji characters, email addresses and URLs are picked up by detectors, and four key
 * combos toggle bold, italic, strikethrough and underline on the selection. Each override calls
 * its base first, so the entries the parent registers stay in place and these are added after
 * them.
 */
using System.Windows.Input;
namespace Infragistics
{
	public class CPMessageTextView : CPTextProcessorView
	{
		public CPMessageTextView(string contextId) : base(contextId) { }
		protected override void RegisterLiveInputProcessors()
		{
			base.RegisterLiveInputProcessors();
			// Each processor pairs one typed sequence with its replacement, and every spelling is
			// its own entry. That is why ":-p", ":p", ":-P" and ":P" each need a line.
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":)", "\U0001f642"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":-)", "\U0001f642"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":D", "\U0001f600"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(";)", "\U0001f609"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(";-)", "\U0001f609"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":-P", "\U0001f61b"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":P", "\U0001f61b"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":-p", "\U0001f61b"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":p", "\U0001f61b"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(";-P", "\U0001f61c"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(";P", "\U0001f61c"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":*", "\U0001f617"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(";*", "\U0001f618"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":(", "\U0001f641"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":|", "\U0001f610"));
			AddLiveInputProcessor(new CPLiveInputReplaceProcessor(":#", "\U0001f636"));
		}
		protected override void RegisterDetectors()
		{
			base.RegisterDetectors();
			// Of the two detectors, only the URL detector is given the context id.
			AddDetector(new CPTextEmailDetector());
			AddDetector(new CPTextURLDetector(ContextId));
		}
		public override CPList GetSupportedKeyCommands()
		{
			CPList commands = base.GetSupportedKeyCommands();
			// ToggleTextFormattingInSelection takes its flags in the order bold, italic,
			// underline, strikethrough. That is why the S combo sets the fourth flag and the U
			// combo the third.
			commands.Add(new CPKeyCommand(new CPKeyCombo("Bold", Key.B, true, false, false), k =>
			{
				ToggleTextFormattingInSelection(true, false, false, false);
			}));
			commands.Add(new CPKeyCommand(new CPKeyCombo("Italic", Key.I, true, false, false), k =>
			{
				ToggleTextFormattingInSelection(false, true, false, false);
			}));
			commands.Add(new CPKeyCommand(new CPKeyCombo("Strikethrough", Key.S, true, false, false), k =>
			{
				ToggleTextFormattingInSelection(false, false, false, true);
			}));
			commands.Add(new CPKeyCommand(new CPKeyCombo("Underline", Key.U, true, false, false), k =>
			{
				ToggleTextFormattingInSelection(false, false, true, false);
			}));
			return commands;
		}
	}
}
