/*
 * Callbacks that receive the sending owner and the Rule on each add or remove.
 */
namespace Infragistics.Reveal.Documents.Core.CSS.Rules
{
	internal interface IRuleOwner
	{
		void OnRuleAdded(IRuleOwner sender, Rule rule);
		void OnRuleRemove(IRuleOwner sender, Rule rule);
	}
}
