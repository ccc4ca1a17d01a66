/*
 * Runs the new-data-source editor. When the view is ready, it fetches the provider's metadata,
 * builds a property list with an added Title field first plus a Credentials field, and pushes the
 * list to the view. Edits go through ChangeValue into a PropertyEditorModel; the view is
 * re-rendered, and Done is enabled only when all required properties are set. Credentials come
 * from a picker supplied by the caller, and properties with dynamic valid values load their
 * choices from the server using the current form and the chosen credential. Done verifies the
 * connection, saves the data source, and then associates the credential with the new id; each step
 * starts only after the previous one succeeds.
 */
using Infragistics.ReportPlus.DashboardModel;
using Infragistics.ReportPlus.DataLayer;
using Infragistics.ReportPlus.DataLayer.Api;
using Infragistics.Reveal;
using System;
using System.Collections.Generic;
using System.Threading.Tasks;

using PropertiesFuncReturnType = System.Threading.Tasks.Task<System.Collections.Generic.List<Infragistics.ReportPlus.DataLayer.Api.ValueDescriptor>>;

namespace Infragistics
{
    public class DataSourceEditorPresenter
    {
        private readonly string providerKey;
        private readonly UIServiceLocator serviceLocator;
        private readonly IDataSourceEditorView view;
        private readonly Action<BaseDataSource> dataSourceBlock;
        private readonly Action<ProviderMetadata, Action<LabelIdentifierPair>> selectCredentialsCallback;
        /// <summary>
        /// Looked up once, by provider key, in the constructor. It supplies the display name used
        /// for the Title default and the subtitle.
        /// </summary>
        private readonly DataSourceUIDescriptor dsUIDescriptor;
        private ProviderMetadata providerMetadata;
        private PropertyEditorModel editorModel;
        /// <summary>
        /// Set only by the credential picker callback, so it stays null until the user picks a
        /// credential.
        /// </summary>
        private LabelIdentifierPair selectedCredentials;
        /// <summary>
        /// The names of the two synthetic properties added on top of the provider's own.
        /// CreateDataSource strips both from the properties dictionary.
        /// </summary>
        private const string TITLE_PROPERTY_NAME = "Title";
        private const string CREDENTIALS_PROPERTY_NAME = "Credentials";
        public DataSourceEditorPresenter(string providerKey, IDataSourceEditorView view, UIServiceLocator serviceLocator, Action<BaseDataSource> dataSourceBlock, Action<ProviderMetadata, Action<LabelIdentifierPair>> selectCredentialsCallback)
        {
            this.providerKey = providerKey;
            this.view = view;
            this.serviceLocator = serviceLocator;
            view.WhenReady = () => HandleViewReady();
            view.DoneButtonClicked = () => HandleDoneButtonClicked();
            view.CredentialsClicked = () => HandleCredentialsClicked();
            view.ValueChangedHandler = (propName, value) => ChangeValue(propName, value);
            this.dataSourceBlock = dataSourceBlock;
            this.selectCredentialsCallback = selectCredentialsCallback;
            var dsUIRegistry = (IDataSourceUIRegistry)serviceLocator.GetService(typeof(IDataSourceUIRegistry));
            dsUIDescriptor = dsUIRegistry.GetUIDescriptor(providerKey);
        }
        private void ProcessProviderMetadata(ProviderMetadata providerMetadata)
        {
            // Keeps a new ProviderMetadata built from the argument; that stored copy is what the
            // credentials picker receives. The properties edited below are read from the argument
            // itself.
            this.providerMetadata = new ProviderMetadata(providerMetadata);
            List<PropertyDescriptor> properties = providerMetadata.DataSourceProperties;
            var titleProp = new PropertyDescriptor();
            titleProp.Name = TITLE_PROPERTY_NAME;
            titleProp.Type = PropertyDescriptorType.String;
            titleProp.IsRequired = true;
            titleProp.DefaultValue = dsUIDescriptor.DisplayName;
            // Title always goes first, so every index found by the loop below counts it.
            properties.Insert(0,titleProp);
            // Records the index of the first property with dynamic valid values; -1 means there is
            // none.
            var firstIndex = -1;

            for (int i = 0; i < properties.Count; i++)
            {
                var po = properties[i];

                // Each dynamic property gets Credentials appended as a dependency, because its
                // choices are fetched with the selected credential's identifier.
                if (po.HasDynamicValidValues)
                {
                    if (firstIndex < 0)
                        firstIndex = i;

                    if (po.Dependencies == null)
                        po.Dependencies = new List<string>();
                    po.Dependencies.Add(CREDENTIALS_PROPERTY_NAME);
                }
            }

            var credentialProperty = new PropertyDescriptor();
            credentialProperty.Name = CREDENTIALS_PROPERTY_NAME;
            credentialProperty.Type = PropertyDescriptorType.Credentials;
            credentialProperty.IsRequired = true;
            // Example: for [Title, Host, Database] with only Database dynamic, firstIndex is 2 and
            // the result is [Title, Host, Credentials, Database]. With no dynamic properties,
            // Credentials is appended at the end. Either way, it comes before any field whose
            // values depend on it.
            properties.Insert(firstIndex == -1 ? properties.Count : firstIndex, credentialProperty);

            // Called by the editor model with a property name. It builds a data source from the
            // current values, asks the server for that property's metadata using the selected
            // credential's identifier, and maps each item to a ValueDescriptor. It reads
            // selectedCredentials.Identifier, so a credential must already be chosen when it runs.
            Func<string, PropertiesFuncReturnType> loadPropertyFunc = (propName) =>
            {
                view.ShowActivityIndicator();
                return ((IDataSourceEditionSupportClient)serviceLocator.GetService(typeof(IDataSourceEditionSupportClient))).GetAdditionalMetadata(CreateDataSource(), selectedCredentials.Identifier, propName).Then(miList => {
                    view.HideActivityIndicator();
                    var valueItems = new List<ValueDescriptor>();
                    foreach (var mi in miList)
                    {
                        // Falls back to the id when there is no display name. Example: Id "db1"
                        // with a null DisplayName yields ValueDescriptor("db1", "db1").
                        string dn = mi.DisplayName != null ? mi.DisplayName : mi.Id;
                        valueItems.Add(new ValueDescriptor(mi.Id, dn));
                    }
                    return valueItems;
                }, TaskScheduler.FromCurrentSynchronizationContext());
            };

            // The third argument lets the model request a re-render on its own; the explicit call
            // right after shows the initial list.
            editorModel = new PropertyEditorModel(properties, loadPropertyFunc, () => SetConvertedPropertiesToView());
            SetConvertedPropertiesToView();
        }
        private void SetConvertedPropertiesToView()
        {
            view.SetProperties(NativeDataLayerUtility.NativeListToCPList(editorModel.Properties));
        }
        /// <summary>
        /// The order matters: update the model, re-render, then recompute whether Done may be
        /// enabled from the updated values.
        /// </summary>
        private void ChangeValue(string propName, object v)
        {
            editorModel.ChangeValue(propName, v);
            SetConvertedPropertiesToView();
            view.SetDoneButtonEnabled(editorModel.AllRequiredPropertiesSet());
        }
        private void HandleCredentialsClicked()
        {
            // Hands the stored metadata copy to the picker. The chosen pair is stored before
            // ChangeValue, so selectedCredentials is already set when the change is processed and
            // by any later loader call.
            selectCredentialsCallback(providerMetadata, (selectedCredentials) =>
            {
                this.selectedCredentials = selectedCredentials;
                ChangeValue(CREDENTIALS_PROPERTY_NAME, selectedCredentials);
            });
        }
        /// <summary>
        /// Built from the model's current values. Title becomes Description, and both synthetic
        /// keys are removed, so Properties holds only provider properties. The credential travels
        /// separately, by identifier.
        /// </summary>
        private DataSource CreateDataSource()
        {
            var dataSource = new DataSource();
            dataSource.Provider = providerKey;
            var nativeDic = editorModel.CreatePropertiesDictionary();
            dataSource.Description = (string)nativeDic.GetObjectValue(TITLE_PROPERTY_NAME);
            nativeDic.RemoveKey(TITLE_PROPERTY_NAME);
            nativeDic.RemoveKey(CREDENTIALS_PROPERTY_NAME);
            dataSource.Properties = nativeDic;
            return dataSource;
        }
        private void HandleViewReady()
        {
            view.Title = NativeEMLocalizeUtil.Localize(EMLocalizationKeys.NewDataSource);
            // Substitutes the provider's display name for the "%@" placeholder in the localized
            // subtitle.
            view.Subtitle = NativeStringUtility.Replace(NativeEMLocalizeUtil.Localize(EMLocalizationKeys.AddDataSourceTitle), "%@", dsUIDescriptor.DisplayName);
            view.SetDoneButtonVisible(true);
            var dsBrowserClient = (IDataSourceBrowserSupportClient)serviceLocator.GetService(typeof(IDataSourceBrowserSupportClient));
            view.ShowActivityIndicator();
            // Any outcome other than successful completion shows the inner exception's message and
            // passes true, which closes the editor.
            dsBrowserClient.GetProviderMetadata(providerKey).ContinueWith(task => {
                view.HideActivityIndicator();
                if (task.Status == TaskStatus.RanToCompletion)
                {
                    ProcessProviderMetadata(task.Result);
                } else
                {
                    view.ShowError(task.Exception.InnerException.Message, true);
                }
                }, TaskScheduler.FromCurrentSynchronizationContext());
        }

        /// <summary>
        /// Chains verify, then add, then associate. The activity indicator stays up until the final
        /// step finishes or the first step fails. Every error here passes false, leaving the editor
        /// open with its values intact.
        /// </summary>
        private void HandleDoneButtonClicked()
        {
            var dataSource = CreateDataSource();
            // Read up front, which requires a chosen credential. Done is enabled only when
            // required properties are set, and Credentials is required.
            string credentialId = selectedCredentials.Identifier;

            view.ShowActivityIndicator();
            var verifyCnxTask = ((IDataSourceEditionSupportClient)serviceLocator.GetService(typeof(IDataSourceEditionSupportClient))).VerifyConnection(dataSource, credentialId);
            verifyCnxTask.ContinueWith(taskVerify =>
            {

                if (taskVerify.Status == TaskStatus.RanToCompletion)
                {
                    // Saving happens only after the connection check succeeds; the saved object is
                    // the same instance that was verified.
                    var saveDsTask = ((IDataSourceManagerClient)serviceLocator.GetService(typeof(IDataSourceManagerClient))).AddDataSource(dataSource);
                    saveDsTask.ContinueWith(taskSave =>
                    {
                        if (taskSave.Status == TaskStatus.RanToCompletion)
                        {
                            var dataSourceId = taskSave.Result;
                            var associateTask = ((ICredentialManagerClient)serviceLocator.GetService(typeof(ICredentialManagerClient))).AssociateCredential(credentialId, dataSourceId);
                            associateTask.ContinueWith(taskAssociate =>
                            {
                                view.HideActivityIndicator();
                                if (taskAssociate.Status == TaskStatus.RanToCompletion)
                                {
                                    // The server-assigned id is attached only after association
                                    // succeeds, so the caller always receives a saved data source
                                    // with its id.
                                    dataSource.Id = dataSourceId;
                                    dataSourceBlock(dataSource);
                                }
                                else
                                {
                                    view.ShowError(taskAssociate.Exception.InnerException.Message, false);
                                }
                            });
                        } else
                        {
                            view.HideActivityIndicator();
                            view.ShowError(taskSave.Exception.InnerException.Message, false);
                        }
                    }, TaskScheduler.FromCurrentSynchronizationContext());
                }
                else
                {
                    view.HideActivityIndicator();
                    view.ShowError(taskVerify.Exception.InnerException.Message, false);
                }
            }, TaskScheduler.FromCurrentSynchronizationContext());

        }
    }
}
