/*
 * Sends one email over SMTP using server, port, SSL flag and login read from the static
 * TorsatraSharedData members at call time, and reports the outcome in a message box instead of
 * throwing.
 */
using BMScommon;
using System;
using System.Net;
using System.Net.Mail;
using System.Windows.Forms;

namespace BrariTra.Services
{
    public static class EmailUtilityService
    {
        public static void SendEmail()
        {
            try
            {
                MailAddress fromAddress = new MailAddress("yourEmail@example.com", "Your Name");
                MailAddress toAddress = new MailAddress("recipient@example.com", "Recipient Name");

                // The client logs in with the shared user name and password rather than default
                // Windows credentials.
                SmtpClient smtp = new SmtpClient
                {
                    Host = TorsatraSharedData.AutomaticEmailsSmtpServer,
                    Port = TorsatraSharedData.AutomaticEmailsSmtpPort,
                    EnableSsl = TorsatraSharedData.AutomaticEmailsEnableSsl,
                    DeliveryMethod = SmtpDeliveryMethod.Network,
                    UseDefaultCredentials = false,
                    Credentials = new NetworkCredential(TorsatraSharedData.AutomaticEmailsSmtpUser, TorsatraSharedData.AutomaticEmailsSmtpPassword)
                };

                using (var message = new MailMessage(fromAddress, toAddress)
                {
                    Subject = "Subject",
                    Body = "Email body"
                })
                {
                    smtp.Send(message);
                }

                // Reached only when Send returns without throwing.
                MessageBox.Show("Email sent successfully.");
            }
            catch (Exception ex)
            {
                // Any exception from building the addresses, configuring the client or sending
                // ends up here, so callers never see it.
                MessageBox.Show("An error occurred: " + ex.Message);
            }
        }
    }
}
