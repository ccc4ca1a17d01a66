/*
 * Supplies Athena's provider screens. AthenaUI captures a context id and hands it to each
 * controller it builds: an RPAthenaDataSourceViewController for editing a data source, and the
 * shared SQL metadata browser for picking items. RPAthenaDatabaseViewController reshapes the SQL
 * data-source screen for Athena. It hides the name, credential, host and port inputs and the
 * credentials picker, blanks the header subtitle and section title, and supplies its own DSH, help
 * topic and empty-list message. Once its view loads, it flags the account for update and fetches
 * databases itself, while SkipGetDatabases answers true.
 */
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.ReportPlus.DashboardModel;

namespace Infragistics
{
  public class AthenaUI : IProviderUI
  {
    /// <summary>
    /// Set once in the constructor and passed unchanged to every controller and DSH created from
    /// here.
    /// </summary>
    string _contextId;

    public AthenaUI(string contextId)
    {
      _contextId = contextId;
    }

    public string ContextId
    {
      get { return _contextId; }
    }

    public ViewControllerBase DataSourceViewController(BaseDataSource datasource, bool isEditing, ObjectBlock onCompleted)
    {
      return new RPAthenaDataSourceViewController(ContextId, datasource, isEditing, onCompleted);
    }

    public RPViewControllerBase MetadataBrowserView(IDataClientFactory dataClientFactory, BaseDataSource datasource, MetadataItem metadataItem, bool isEditing, ObjectBlock dataSourceItemSelected, ExecutionBlock closeAndRefreshBlock, ExecutionBlock changeDatasourceClicked, ObjectBlock metadataBrowserBlock)
    {
			// The SQL metadata browser is used as is for Athena; it receives the factory, context,
			// data source, item, editing flag and the item-selected and change-data-source
			// callbacks.
			return new RPSqlMetadataBrowserViewController(dataClientFactory, ContextId, datasource, metadataItem, isEditing, dataSourceItemSelected, changeDatasourceClicked);
    }
  }
  public class RPAthenaDatabaseViewController : RPSqlDataSourceViewController
  {
    public RPAthenaDatabaseViewController(string contextId, BaseDataSource dataSource, bool isEditing, AccountMetadata account, ObjectBlock onCompleted)
      : base(contextId, dataSource, isEditing, onCompleted)
    {
      // Stores the given account in the inherited _account field.
      this._account = account;
    }

    protected override bool HasNameProperty
    {
      get { return false; }
    }
    protected override bool HasCredentials
    {
      get { return false; }
    }
    protected override bool HasHostProperty
    {
      get { return false; }
    }
    protected override bool HasPortProperty
    {
      get { return false; }
    }

    protected override bool ShouldEnableCredentialsPicker()
    {
      return false;
    }

    public override string HeaderTitle
    {
      get
      {
        return NativeEMLocalizeUtil.Localize(EMLocalizationKeys.ConnectYourDataBase);
      }
    }

    public override string HeaderSubTitle
    {
      get
      {
				// this ensures a text label is not created and given space in the header because we don't need it.
				return null;
      }
    }

    protected override string DatabaseSectionTitle
    {
      get
      {
        return "";
      }
    }

    protected override DataSourceBaseDSH GetDataSourceDSH()
    {
      return new AthenaDataSourceDSH(ContextId, FilterSubItemsBlock);
    }

    public override void ViewDidLoad()
    {
      base.ViewDidLoad();
      // _updateAccount is raised before GetDatabasesAndVerifyAccount runs, so that call sees it
      // set.
      _updateAccount = true;
      GetDatabasesAndVerifyAccount();
    }

    protected override string NoDatabasesFoundSubtitleKey
    {
      get { return EMLocalizationKeys.AthenaNoDatabasesFoundSubTitle; }
    }

    protected override void OpenHelp()
    {
      RVUtility.Utility(ContextId).OpenHelpUrl(RVHelpConstants.Athena);
    }

    /// <summary>
    /// True here; the database list is requested from ViewDidLoad through
    /// GetDatabasesAndVerifyAccount instead.
    /// </summary>
    protected override bool SkipGetDatabases()
    {
      return true;
    }
  }
}
