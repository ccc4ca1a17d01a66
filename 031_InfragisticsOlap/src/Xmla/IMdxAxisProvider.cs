/*
 * Contracts for objects that create an MDX axis by index, extend an existing axis, or supply the
 * calculated members cache for a query.
 */
using Infragistics.Olap.Core;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Xmla
{
    public interface IMdxAxisProvider
    {
        IMdxAxis CreateAxis(int axisIndex);
    }

    public interface IMdxCalculatedMembersCacheProvider
    {
        MdxCalculatedMembersCache GetCalculatedMembersCache();
    }

    public interface IMdxDimensionAxisProvider : IMdxAxisProvider
    {
        IMdxAxis ExtendAxis(IMdxAxis axisToExtend, int axisIndex);
    }
}
