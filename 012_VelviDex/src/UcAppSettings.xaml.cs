/*
 * Lets the user edit application settings in one property grid. Each radio button handler points
 * the grid's selected object at one settings group from ViewModel and chooses flat or categorized
 * layout. Filter helpers then hide the properties that do not apply. ShowInitialSettings must run
 * after ViewModel is assigned; it binds the layout, shows the main settings and copies the two
 * passwords into password boxes, which write back on LostFocus. Grid edits to the database
 * platform or to UseSmtpInsteadOfOutlook re-run the matching filter. The SMTP test button opens
 * WTestEmail for whichever email module is checked.
 */
using System;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using VelviDex.Settings;
using Infragistics.Controls.Editors;
using Infragistics.Windows.Controls;

namespace VelviDex;

/// <summary>
/// Interaction logic for UcAppSettings.xaml
/// </summary>
public partial class UcAppSettings
{
    /// <summary>
    /// Settings groups shown by this control. It must be assigned before ShowInitialSettings or any
    /// module radio handler other than RbMainApp_Checked runs, because those read it directly.
    /// </summary>
    public AppSettingsCollections ViewModel;

    public UcAppSettings()
    {
        InitializeComponent();

        // Subscribed in code so that any value change in the grid can re-apply the property
        // filters; see XamPropertyGrid1_PropertyItemValueChanged.
        XamPropertyGrid1.PropertyItemValueChanged += XamPropertyGrid1_PropertyItemValueChanged;
    }

    public void ShowInitialSettings()
    {
        // The DataContext is the whole collection, while the grid shows one settings object at a
        // time through SelectedObject.
        TopLevelGrid.DataContext = ViewModel;

        // Applies the database-platform filter for the main settings, which are selected on the
        // next line.
        ShowHideSqlOracleProperties();

        XamPropertyGrid1.SelectedObject = ViewModel.MainAppSettings;
        // PasswordBox.Password is not a dependency property and cannot be bound, so both passwords
        // are copied in here and written back by the LostFocus handlers below.
        SysadmPasswordBox.Password = ViewModel.MainAppSettingsNotInGrid.SysadmPassword;
        FtpPasswordBox.Password = ViewModel.MainAppSettingsNotInGrid.FtpPassword;
    }


    /// <summary>
    /// Writes the FTP password back to the settings only when the box loses focus, so a value typed
    /// without leaving the box has not yet reached ViewModel.
    /// </summary>
    private void FtpPasswordBox_LostFocus(object sender, RoutedEventArgs e)
    {
        ViewModel.MainAppSettingsNotInGrid.FtpPassword = FtpPasswordBox.Password;
    }

    /// <summary>
    /// Same LostFocus write-back as the FTP box, for SysadmPassword.
    /// </summary>
    private void SysadmPasswordBox_LostFocus(object sender, RoutedEventArgs e)
    {
        ViewModel.MainAppSettingsNotInGrid.SysadmPassword = SysadmPasswordBox.Password;
    }

    private void XamPropertyGrid1_PropertyItemValueChanged(object sender, PropertyItemEventArgs e)
    {
        // The names are compared as plain strings, so these checks fire for whichever settings
        // object the grid shows if it has a property of that name, not just for MainAppSettings.
        if (e.PropertyItem.PropertyName == nameof(ViewModel.MainAppSettings.DatabasePlatfrormType)) ShowHideSqlOracleProperties();

        // The cast assumes the property's value is a bool. The new value is passed directly, so
        // the filter follows the edit without rereading the settings object.
        if (e.PropertyItem.PropertyName == nameof(ViewModel.MainAppSettings.UseSmtpInsteadOfOutlook))
            ShowHideOutlookSmtp((bool)e.PropertyItem.Value);
    }

    private void ShowHideSqlOracleProperties()
    {
        // Clearing first and then assigning one condition means any earlier filter, including one
        // from ShowHideOutlookSmtp, is replaced rather than combined.
        XamPropertyGrid1.ItemFilters = null;

        // Any platform other than SqlServer takes the else branch. With SqlServer, a property
        // whose name contains Oracle matches the *Oracle* pattern and is hidden; otherwise names
        // containing SQL are hidden.
        if (ViewModel.MainAppSettings.DatabasePlatfrormType == DatabasePlatform.SqlServer)
        {
            ICondition oracleFilter = new ComparisonCondition(ComparisonOperator.NotLike, "*Oracle*");
            XamPropertyGrid1.ItemFilters = oracleFilter;
        }
        else
        {
            ICondition oracleFilter = new ComparisonCondition(ComparisonOperator.NotLike, "*SQL*");
            XamPropertyGrid1.ItemFilters = oracleFilter;
        }
    }

    /// <summary>
    /// Filters a module's settings by email transport. With showSmtp false, every property whose
    /// name starts with Smtp is hidden. With true, the listed Outlook-only properties are hidden
    /// instead. Either way the previous filter is replaced.
    /// </summary>
    private void ShowHideOutlookSmtp(bool showSmtp)
    {
        XamPropertyGrid1.ItemFilters = null;

        if (showSmtp == false)
        {
            // A starts-with test, so only names beginning with Smtp are hidden, not names that
            // contain it further in.
            ICondition condition1 = new ComparisonCondition(ComparisonOperator.DoesNotStartWith, "Smtp");
            XamPropertyGrid1.ItemFilters = condition1;
            return;
        }


        PropertyGridConditionGroup conditionGroup1 = new();
        // With And, a property stays visible only if it passes every NotLike condition, that is,
        // if its name equals none of the listed names.
        conditionGroup1.LogicalOperator = LogicalOperator.And;
        List<string> propertiesToHide = new()
        {
            nameof(GenericModuleSettings.IncludeDefaultSignature),
            nameof(GenericModuleSettings.KeepEmailsOpen),
            nameof(GenericModuleSettings.ForceSendReceiveAfterProcessing),
            nameof(GenericModuleSettings.EmailAccount),
            nameof(GenericModuleSettings.OutlookPainTextInsteadOfHtml),
            nameof(GenericModuleSettings.OutlookBcc),
            nameof(GenericModuleSettings.OutlookCc)
        };


        foreach (string p in propertiesToHide)
        {
            // With no wildcard characters in the pattern, NotLike acts as a not-equal test on the
            // whole property name, unlike the *Oracle* and *SQL* patterns above.
            PropertyGridComparisonCondition condition = new(ComparisonOperator.NotLike, p);
            conditionGroup1.Add(condition);
        }

        XamPropertyGrid1.ItemFilters = conditionGroup1;
    }

    /// <summary>
    /// Used for the pick list and traveller settings. It hides every property whose name contains
    /// any of these fragments, so Signature, EmailAccount and AttachPdfFile all drop out. It does
    /// not set IsCategorized, so the grid keeps the layout of the previously selected module.
    /// </summary>
    private void HideEmailFields()
    {
        PropertyGridConditionGroup conditionGroup1 = new();
        conditionGroup1.LogicalOperator = LogicalOperator.And;
        List<string> propertiesToHide = new()
            { "Signature", "Email", "ForceSendReceive", "Outlook", "smtp", "AttachPdfFile" };


        foreach (string p in propertiesToHide)
        {
            PropertyGridComparisonCondition comparisonCondition = new(ComparisonOperator.DoesNotContain, p);
            conditionGroup1.Add(comparisonCondition);
        }

        XamPropertyGrid1.ItemFilters = conditionGroup1;
    }


    /// <summary>
    /// Opens the test email window for the first checked email module, testing them in this fixed
    /// order and preloading that module's settings and sender address. ShowDialog is modal and
    /// blocks until the window closes; the method then returns. Modules without a branch here, such
    /// as the main settings, RMA or the payment file formats, fall through to the prompt at the
    /// end.
    /// </summary>
    private void BtnTestSmtpClick(object sender, RoutedEventArgs e)
    {
        try
        {
            // Created before any module is known, so a window object is built even when no branch
            // matches and the prompt is shown.
            WTestEmail wTestEmail = new();

            if (RbInvoices.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.InvoiceSettings;
                // The From box is filled from SmtpUserName, the same value WTestEmail uses as the
                // sender address.
                wTestEmail.TextBoxFrom.Text = ViewModel.InvoiceSettings.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from invoice module";
                wTestEmail.ShowDialog();
                return;
            }

            if (RbCustStat.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.CustomerStatementSettings;
                wTestEmail.TextBoxFrom.Text = ViewModel.CustomerStatementSettings.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from invoice module";
                wTestEmail.ShowDialog();
                return;
            }

            if (RbCoAck.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.CoAckSettings;
                wTestEmail.TextBoxFrom.Text = ViewModel.CoAckSettings.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from Customer Statement module";
                wTestEmail.ShowDialog();
                return;
            }

            if (RbPoAck.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.PoAckSettings;
                wTestEmail.TextBoxFrom.Text = ViewModel.PoAckSettings.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from PO Ack module";
                wTestEmail.ShowDialog();
                return;
            }


            if (RbVendSummary.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.VendorSummarySettings;
                wTestEmail.TextBoxFrom.Text = ViewModel.VendorSummarySettings.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from Vendor Summary module";
                wTestEmail.ShowDialog();
                return;
            }

            if (RbCustomerSummary.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.CustomerSummarySettings;
                wTestEmail.TextBoxFrom.Text = ViewModel.CustomerSummarySettings.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from Customer Summary module";
                wTestEmail.ShowDialog();
                return;
            }

            if (RbPaymentNotification.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.PaymentNofificationsSettings;
                wTestEmail.TextBoxFrom.Text = ViewModel.PaymentNofificationsSettings.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from Payment notifications module";
                wTestEmail.ShowDialog();
                return;
            }

            if (RbQuotes.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.QuoteSettinqs;
                wTestEmail.TextBoxFrom.Text = ViewModel.QuoteSettinqs.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from Quotes module";
                wTestEmail.ShowDialog();
                return;
            }


            if (RbPackList.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.PackListSettinqs;
                wTestEmail.TextBoxFrom.Text = ViewModel.PackListSettinqs.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from Pack list module";
                wTestEmail.ShowDialog();
                return;
            }

            if (RbDunningLetters.IsChecked == true)
            {
                wTestEmail.EmailTestingSetting = ViewModel.DunningLettersSettings;
                wTestEmail.TextBoxFrom.Text = ViewModel.DunningLettersSettings.SmtpUserName;
                wTestEmail.TextBoxSubject.Text = "Test email from Dunning Letters module";
                wTestEmail.ShowDialog();
                return;
            }


            // Reached only when none of the module radio buttons above is checked.
            MessageBox.Show("Select a valid module and try again.", "Paperless", MessageBoxButton.OK, MessageBoxImage.Asterisk);
        }
        catch (Exception ex)
        {
            // Catches failures while building or showing the window; send errors are caught and
            // reported inside WTestEmail itself.
            MessageBox.Show("Error while testing smtp client\r\n" + ex.Message, "", MessageBoxButton.OK,
                MessageBoxImage.Asterisk);
        }
    }

    /// <summary>
    /// Unlike the other handlers, this one does nothing while ViewModel is null; once ViewModel is
    /// set, ShowInitialSettings shows the same main settings. The main settings are shown flat and
    /// filtered by database platform rather than by email transport.
    /// </summary>
    private void RbMainApp_Checked(object sender, RoutedEventArgs e)
    {
        if (ViewModel != null)
        {
            XamPropertyGrid1.SelectedObject = ViewModel.MainAppSettings;
            XamPropertyGrid1.IsCategorized = false;
            ShowHideSqlOracleProperties();
        }
    }

    private void RbInvoices_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.InvoiceSettings;
        XamPropertyGrid1.IsCategorized = true;
        // Each email module handler applies the SMTP or Outlook filter from the module's saved
        // UseSmtpInsteadOfOutlook value. Later edits of that flag in the grid re-filter through
        // the value-changed handler.
        ShowHideOutlookSmtp(ViewModel.InvoiceSettings.UseSmtpInsteadOfOutlook);
    }

    private void RbCustStat_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.CustomerStatementSettings;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.CustomerStatementSettings.UseSmtpInsteadOfOutlook);
    }


    private void RbCoAck_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.CoAckSettings;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.CoAckSettings.UseSmtpInsteadOfOutlook);
    }

    private void RbRmaChecked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.RmaSettings;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.RmaSettings.UseSmtpInsteadOfOutlook);
    }

    private void RbPoAck_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.PoAckSettings;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.PoAckSettings.UseSmtpInsteadOfOutlook);
    }

    private void RbVendSummary_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.VendorSummarySettings;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.VendorSummarySettings.UseSmtpInsteadOfOutlook);
    }


    private void RbDunningLetters_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.DunningLettersSettings;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.DunningLettersSettings.UseSmtpInsteadOfOutlook);
    }

    private void RbCustomerSummary_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.CustomerSummarySettings;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.CustomerSummarySettings.UseSmtpInsteadOfOutlook);
    }

    private void RbPaymentNotification_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.PaymentNofificationsSettings;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.PaymentNofificationsSettings.UseSmtpInsteadOfOutlook);
    }

    /// <summary>
    /// For the payment file format settings only the selected object and layout change here; no
    /// filter method runs.
    /// </summary>
    private void RbACH_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.AchConfigSettings;
        XamPropertyGrid1.IsCategorized = true;
    }

    private void RbACH_Checked2(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.Ach_2_ConfigSettings;
        XamPropertyGrid1.IsCategorized = true;
    }


    private void RbIAT1_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.IatConfigSettings;
        XamPropertyGrid1.IsCategorized = true;
    }

    private void RbEFT1_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.Eft1ConfigSettings;
        XamPropertyGrid1.IsCategorized = true;
    }

    private void RbEFT2_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.Eft2ConfigSettings;
        XamPropertyGrid1.IsCategorized = true;
    }

    private void RbEFTCPA005_1_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.EftCpa005_1_Settings;
        XamPropertyGrid1.IsCategorized = true;
    }

    private void RbWIRE1_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.WireTransferMT103_1_Settings;
        XamPropertyGrid1.IsCategorized = true;
    }

    private void RbWIRE2_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.WireTransferMT103_2_Settings;
        XamPropertyGrid1.IsCategorized = true;
    }


    private void RbQuotes_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.QuoteSettinqs;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.QuoteSettinqs.UseSmtpInsteadOfOutlook);
    }


    /// <summary>
    /// Pick list settings are filtered by HideEmailFields rather than by the SMTP or Outlook
    /// switch.
    /// </summary>
    private void RbPickList_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.PickListSettinqs;
        HideEmailFields();
    }


    private void RbPackList_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.PackListSettinqs;
        XamPropertyGrid1.IsCategorized = true;
        ShowHideOutlookSmtp(ViewModel.PackListSettinqs.UseSmtpInsteadOfOutlook);
    }

    private void RbTravellers_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.TravellerSettinqs;
        HideEmailFields();
    }


    /// <summary>
    /// Dashboard settings are shown flat, like the main settings.
    /// </summary>
    private void RbDashboard_Checked(object sender, RoutedEventArgs e)
    {
        XamPropertyGrid1.SelectedObject = ViewModel.DashboardSettinqs;
        XamPropertyGrid1.IsCategorized = false;
    }
}
