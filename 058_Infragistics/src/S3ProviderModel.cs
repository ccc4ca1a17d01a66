using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DGCommon;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics {

  public class S3ProviderModel {

    private static readonly string AWS_ACCOUNT_ID = "awsAccountId";
    private static readonly string REGION = "region";
    private static readonly string BUCKET_NAME = "bucketName";
    private static readonly string KEY = "key";

    public static string BucketName(BaseDataSourceItem dataSourceItem)
    {
      return (string)dataSourceItem.Properties.GetObjectValue(BUCKET_NAME);
    }

    /// <summary>
    /// The "2" variants read and write the same keys on a MetadataItem instead of a data source
    /// item.
    /// </summary>
    public static string BucketName2(MetadataItem mi)
    {
      return (string)mi.Properties.GetObjectValue(BUCKET_NAME);
    }

    public static string Key(BaseDataSourceItem dataSourceItem)
    {
      return (string)dataSourceItem.Properties.GetObjectValue(KEY);
    }

    public static string Key2(MetadataItem mi)
    {
      return (string)mi.Properties.GetObjectValue(KEY);
    }

    public static void SetAWSAccount(BaseDataSource ds, string id) {
      ds.Properties.SetObjectValue(AWS_ACCOUNT_ID, id);
    }

    public static string AWSAccount(BaseDataSource dataSource) {
      return (string)dataSource.Properties.GetObjectValue(AWS_ACCOUNT_ID);
    }

    public static void SetRegion(BaseDataSource ds, string region) {
      ds.Properties.SetObjectValue(REGION, region);
    }

    public static string Region(BaseDataSource dataSource) {
      return (string)dataSource.Properties.GetObjectValue(REGION);
    }

    public static void SetProperties2(MetadataItem mi, string bucketName, string key)
    {
      mi.Properties.SetObjectValue(BUCKET_NAME, bucketName);
      mi.Properties.SetObjectValue(KEY, key);
    }

    public static void SetProperties(BaseDataSourceItem dsItem, string bucketName, string key)
    {
      dsItem.Properties.SetObjectValue(BUCKET_NAME, bucketName);
      dsItem.Properties.SetObjectValue(KEY, key);
    }

    public static string FormattedAWSAccount(BaseDataSource datasource) {
      string acctNum = AWSAccount(datasource);
      if (acctNum == null) {return null;}
      // Characters are grouped in fours from the right, and any remainder forms a shorter group at
      // the front. So "123456789012" gives "1234-5678-9012", and "1234567890" gives
      // "12-3456-7890". No dash is added while the result is still empty, so it never starts with
      // a dash, and an empty number gives "".
      int groups = acctNum.Length / 4;
      int first = acctNum.Length % 4;
      string retStr = acctNum.Substring(0, first);
      for (int i = 0; i < groups; i++) {
        if (retStr.Length > 0) {
          retStr += "-";
        }
        retStr += acctNum.Substring(first, 4);
        first += 4;
      }
      return retStr;
    }

    public static string S3Path(
      BaseDataSourceItem dsi
    ) {
      return "s3://" + BucketName(dsi) + "/" + Key(dsi);
    }

    private static string BucketNameFromS3Path(
      string s3path
    ) {
      return CPStringUtility.GetURLAuthority(s3path);
    }

    private static string KeyFromS3Path(
      string s3path
    ) {
      var path = CPStringUtility.GetPathFromURI(s3path);
      // A null or empty path is returned as it is, since there is no first character to drop.
      if (CPStringUtility.IsNullOrEmpty(path)) {
        return path;
      }
      return path.Substring(1);  // Remove leading slash
    }

    public static void SetPropertiesWithS3Path(
      BaseDataSourceItem dsi,
      string path
    ) {
      SetProperties(
        dsi,
        BucketNameFromS3Path(path),
        KeyFromS3Path(path)
      );
    }
  }
}
