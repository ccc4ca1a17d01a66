/*
 * Reuses SqlDataSourceDSH unchanged except for a localized Athena header title.
 */
namespace Infragistics
{
    public class AthenaDataSourceDSH : SqlDataSourceDSH
    {
        public AthenaDataSourceDSH(string contextId, ObjectBlock searchBlock) : base(contextId, searchBlock)
        {

        }

        /// <summary>
        /// This expression-bodied property calls Localize again on every read.
        /// </summary>
        protected override string HeaderTitle => NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AthenaDataSource);
    }
}
