/*
 * Holds the three dictionaries built from a data reply: data tables, errors and resources.
 */
namespace Infragistics
{
    public class ReportPlusGetDataPayload
    {
        public CPDictionary Data;
        public CPDictionary Errors;
        public CPDictionary Resources;

        public ReportPlusGetDataPayload (CPDictionary dataDictionary, CPDictionary errorsDictionary, CPDictionary resourcesDictionary)
        {
            Data = dataDictionary;
            Errors = errorsDictionary;
            Resources = resourcesDictionary;
        }


        /// <summary>
        /// Returns the error stored under the first key GetKeys reports, or null when there are no
        /// errors. Which error counts as first depends on the ordering CPDictionary gives its keys.
        /// </summary>
        public ReportPlusGetDataError GetFirstError()
        {
            if (Errors == null)
                return null;

            var keys = Errors.GetKeys();
            if (keys != null && keys.Count > 0)
                return (ReportPlusGetDataError)Errors[(string)keys[0]];

            return null;
        }

    }
}
