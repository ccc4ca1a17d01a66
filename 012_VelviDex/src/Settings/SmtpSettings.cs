/*
 * Holds the outgoing mail server settings (host, port, user name, password and SSL flag) as a
 * bindable object. Each setter stores the new value if it differs, then raises PropertyChanged
 * through the private NotifyPropertyChanged helper, so bound views or a property grid can refresh.
 * The ComponentModel attributes give each property its display name, description and category for
 * tools that read them, such as a PropertyGrid.
 */
using System.ComponentModel;

namespace VelviDex.Settings
{
    /// <summary>
    /// Класс для сохранения настроек
    /// </summary>
    public class SmtpSettings : INotifyPropertyChanged
    {
        /// <summary>
        /// The backing fields start at their defaults (null strings, port 0 and SSL off) until a
        /// setter runs.
        /// </summary>
        private string _smtpServerHost;
        private int _smtpServerPort;
        private string _smtpServerUserName;
        private string _smtpServerPassword;
        private bool _smtpServerEnableSsl;

        /// <summary>
        /// IP сервера почты, отправляющего сообщения
        /// </summary>
        [DisplayName("SMTP Сервер")]
        [Description("Сервер для отправки сообщений")]
        [ReadOnly(false)]
        [BrowsableAttribute(true)]
        [Category("Сервер отправки сообщений")]
        public string SmtpServerHost
        {
            get { return this._smtpServerHost; }
            set
            {
                // Strings compare by value with !=, so assigning an equal string leaves the field
                // untouched.
                if (((value != this._smtpServerHost)))
                {
                    this._smtpServerHost = value;
                }
                // This call sits outside the if, so the event fires on every assignment, even when
                // the value is unchanged. Listeners must tolerate repeated notifications.
                NotifyPropertyChanged("SmtpServerHost");
            }
        }
        /// <summary>
        /// Номер порта сервера почты отправляющего письма
        /// </summary>
        [DisplayName("Порт")]
        [Description("Порт сервера почты, отправляющего сообщения")]
        [ReadOnly(false)]
        [BrowsableAttribute(true)]
        [Category("Сервер отправки сообщений")]
        public int SmtpServerPort
        {
            get { return this._smtpServerPort; }
            set
            {
                if (((value != this._smtpServerPort)))
                {
                    // Any int is stored as given, for example 0 or -1, because this setter checks
                    // no port range.
                    this._smtpServerPort = value;
                }
                NotifyPropertyChanged("SmtpServerPort");
            }
        }
        /// <summary>
        /// Имя пользователя сервера почты отправляющего сообщения
        /// </summary>
        [DisplayName("Пользователь")]
        [Description("Имя пользователя сервера почты отправляющего сообщения")]
        [ReadOnly(false)]
        [BrowsableAttribute(true)]
        [Category("Сервер отправки сообщений")]
        public string SmtpServerUserName
        {
            get { return this._smtpServerUserName; }
            set
            {
                if (((value != this._smtpServerUserName)))
                {
                    this._smtpServerUserName = value;
                }
                NotifyPropertyChanged("SmtpServerUserName");
            }
        }
        /// <summary>
        /// Пароль на сервере почты отправляющего сообщения
        /// </summary>
        [DisplayName("Пароль")]
        [Description("Имя пользователя сервера почты отправляющего сообщения")]
        [ReadOnly(false)]
        [BrowsableAttribute(true)]
        [Category("Сервер отправки сообщений")]
        public string SmtpServerPassword
        {
            get { return this._smtpServerPassword; }
            set
            {
                if (((value != this._smtpServerPassword)))
                {
                    this._smtpServerPassword = value;
                }
                NotifyPropertyChanged("SmtpServerPassword");
            }
        }
        /// <summary>
        /// Включена или нет SSL на сервере почты отправляющего сообщения
        /// </summary>
        [DisplayName("SSL")]
        [Description("Использовать SSL на сервере почты или нет")]
        [ReadOnly(false)]
        [BrowsableAttribute(true)]
        [Category("Сервер отправки сообщений")]
        public bool SmtpServerEnableSsl
        {
            get { return this._smtpServerEnableSsl; }
            set
            {
                if (((value != this._smtpServerEnableSsl)))
                {
                    this._smtpServerEnableSsl = value;
                }
                NotifyPropertyChanged("SmtpServerEnableSsl");
            }
        }
        /// <summary>
        /// Every setter raises this event with its property's name, and subscribers such as data
        /// bindings receive this instance as the sender.
        /// </summary>
        public event PropertyChangedEventHandler PropertyChanged;
        private void NotifyPropertyChanged(string propertyName = "")
        {
            // The null check skips raising the event when nobody has subscribed, which avoids a
            // NullReferenceException from invoking an empty delegate.
            if (PropertyChanged != null)
            {
                // The property name arrives as a literal string, so renaming a property also
                // requires updating the matching NotifyPropertyChanged argument in its setter.
                PropertyChanged(this, new PropertyChangedEventArgs(propertyName));
            }
        }

    }
}
