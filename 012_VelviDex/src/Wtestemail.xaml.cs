/*
 * Sends one test email synchronously over SMTP, using the GenericModuleSettings in
 * EmailTestingSetting, which the caller sets before the window is shown. The recipient is loaded
 * from user settings on construction and saved back whenever the window closes, so the last
 * address used is offered next time. A successful send closes the window and confirms. Any failure
 * leaves the window open and shows the exception text.
 */
using System;
using System.ComponentModel;
using System.Net;
using System.Net.Mail;
using System.Windows;
using VelviDex.Settings;

namespace VelviDex;

/// <summary>
/// Interaction logic for WTestEmail.xaml
/// </summary>
public partial class WTestEmail : Window
{
    public WTestEmail()
    {
        InitializeComponent();

        TextBoxTo.Text = Properties.Settings.Default.TestEmailTo;
    }

    private void Window_Closing(object sender, CancelEventArgs e)
    {
        Properties.Settings.Default.TestEmailTo = TextBoxTo.Text;
        Properties.Settings.Default.Save();
    }

    /// <summary>
    /// Supplies the host, port, credentials, SSL flag, reply-to and sender; if it is null,
    /// SendTestEmail ends in its error message.
    /// </summary>
    public GenericModuleSettings EmailTestingSetting { get; set; }

    private void btnSendTestEmail_Click(object sender, RoutedEventArgs e)
    {
        SendTestEmail();
    }

    private void SendTestEmail()
    {
        try
        {
            MailMessage message = new();

            SmtpClient client = new();
            client.Host = EmailTestingSetting.SmtpServerHost;
            client.Port = EmailTestingSetting.SmtpPort;

            // EnableSsl is applied with both default and explicit credentials.
            if (EmailTestingSetting.SmtpUsedefaultCredentials)
            {
                client.UseDefaultCredentials = true;
                client.EnableSsl = EmailTestingSetting.SmtpServerEnableSsl;
            }
            else
            {
                client.Credentials = new NetworkCredential(EmailTestingSetting.SmtpUserName, EmailTestingSetting.SmtpPassword);
                client.EnableSsl = EmailTestingSetting.SmtpServerEnableSsl;
            }

            // MailAddress throws on a null, empty or malformed address, so a missing reply-to or
            // user name ends in the catch block before anything is sent.
            message.ReplyToList.Add(new MailAddress(EmailTestingSetting.SmtpReplyTo));
            // Asks the server for a delivery status notification only if delivery fails.
            message.DeliveryNotificationOptions = DeliveryNotificationOptions.OnFailure;

            message.From = new MailAddress(EmailTestingSetting.SmtpUserName);
            message.To.Add(TextBoxTo.Text);
            message.Subject = TextBoxSubject.Text;
            message.Body = TextBoxBody.Text;

            // Send blocks the UI thread until the server accepts the message or an exception is
            // thrown.
            client.Send(message);


            message.Dispose();


            // Closing runs Window_Closing, which saves the recipient, before the success message
            // appears.
            Close();

            MessageBox.Show("Email successfully sent.", "", MessageBoxButton.OK, MessageBoxImage.Asterisk);
        }
        catch (Exception ex)
        {
            MessageBox.Show(
                "Error while testing email.\r\nPlease make sure you have entered all the required settings (such as Enable SSL).\r\n" + ex.Message + "\r\n" +
                ex.InnerException, "", MessageBoxButton.OK, MessageBoxImage.Asterisk);
        }
    }

    /// <summary>
    /// Matches the SmtpClient.SendCompleted handler signature and reports a cancellation, an error
    /// together with the send's user state, or success.
    /// </summary>
    private static void SendCompletedCallback(object sender, AsyncCompletedEventArgs e)
    {
        if (e.Cancelled) MessageBox.Show(string.Format("{0} send canceled.", e.UserState), "Message", MessageBoxButton.OK, MessageBoxImage.Asterisk);

        if (e.Error != null)
            MessageBox.Show(string.Format("{0} {1}", e.UserState, e.Error), "Message", MessageBoxButton.OK, MessageBoxImage.Asterisk);
        else
            MessageBox.Show("Your message has been successfully sent.", "Message", MessageBoxButton.OK, MessageBoxImage.Asterisk);
    }
}
