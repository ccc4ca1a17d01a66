/*
 * Graph-links model link record keyed by string nodes and ports.
 */
using Northwoods.GoXam.Model;

namespace CydaLin.PresentationLayer
{
	public class LinkData : GraphLinksModelLinkData<string, string>
	{
	}
}
