/*
 * Holds one month-end checklist task as a bindable record that Dapper.Contrib can read and write,
 * keyed by Id and scoped by database, site, year and month. Every property setter raises
 * PropertyChanged through OnPropertyChanged. The user-editable fields also go through
 * NotifyPropertyChanged, which sets IsDirty and stamps LastUpdated, so a bound view can tell which
 * tasks have been edited. Id, the scope fields, QueryResult, the timestamps and the dirty flag
 * only notify, never mark the task dirty, and skip the event when the value is unchanged.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Dynamic;
using Dapper.Contrib.Extensions;

namespace BrariTra.Models
{
    [Serializable]
    public class MonthEndTask : INotifyPropertyChanged
    {
        private string _area = string.Empty;
        private string _assignee = string.Empty;
        private string _category = string.Empty;
        private DateTime? _completedDate;
        /// <summary>
        /// Dapper.Contrib treats Id as the key, using it to find the row on update and delete and
        /// leaving it out of inserted columns. Like Database, SiteId, Year and Month, it notifies
        /// only when the value differs and leaves IsDirty alone.
        /// </summary>
        [Key]
        public int Id
        {
            get => _id;
            set
            {
                if (value == _id) return;
                _id = value;
                OnPropertyChanged();
            }
        }


        public string Database
        {
            get => _database;
            set
            {
                if (value == _database) return;
                _database = value;
                OnPropertyChanged();
            }
        }
        public string SiteId
        {
            get => _siteId;
            set
            {
                if (value == _siteId) return;
                _siteId = value;
                OnPropertyChanged();
            }
        }

        public int Year
        {
            get => _year;
            set
            {
                if (value == _year) return;
                _year = value;
                OnPropertyChanged();
            }
        }
        public int Month
        {
            get => _month;
            set
            {
                if (value == _month) return;
                _month = value;
                OnPropertyChanged();
            }
        }
        /// <summary>
        /// Area and most editable properties after it have no equality check, so assigning the
        /// current value still notifies and marks the task dirty. Traced on a clean task, setting
        /// Area raises PropertyChanged for Area, then IsDirty, then LastUpdated, then Area again.
        /// </summary>
        public string Area
        {
            get { return _area; }
            set
            {
                _area = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(Area));
            }
        }

        public string Category
        {
            get { return _category; }
            set
            {
                _category = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(Category));
            }
        }

        private string _name = string.Empty;
        public string Name
        {
            get { return _name; }
            set
            {
                _name = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(Name));
            }
        }

        private int _estimatedDuration;
        private DateTime? _scheduledFinishDate;
        private int _sequence;
        private DateTime? _scheduledStartDate;
        private string _summary = string.Empty;
        private string _query;
        private int _id;
        private string _database="";
        private string _siteId="";
        private int _year;
        private int _month;
        public int Sequence
        {
            get => _sequence;
            set
            {
                _sequence = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(Sequence));
            }
        }
        public string Summary
        {
            get => _summary;
            set
            {
                _summary = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(Summary));
            }
        }

        /// <summary>
        /// Unlike its neighbours, Query returns early on an unchanged value, so reassigning the
        /// same text neither notifies nor marks the task dirty.
        /// </summary>
        public string Query
        {
            get => _query;
            set
            {
                if (value == _query) return;
                _query = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(Query));
            }
        }

        private object _queryResult;
        /// <summary>
        /// [Computed] makes Dapper.Contrib leave QueryResult out of inserts and updates; a new
        /// result notifies but does not set IsDirty.
        /// </summary>
        [Computed]
        public object QueryResult
        {
            get => _queryResult;
            set
            {
                if (Equals(value, _queryResult)) return;
                _queryResult = value;
                OnPropertyChanged();

            }
        }

        private string _userNotes = string.Empty;
        [Display(Name ="User's Notes")]
        public string UserNotes
        {
            get { return _userNotes; }
            set
            {
                _userNotes = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(UserNotes));
            }
        }

        /// <summary>
        /// The 50-character limit is only checked by validation that reads the attribute; the
        /// setter accepts any length.
        /// </summary>
        [StringLength(50, ErrorMessage = "Assignee too long.")]
        public string Assignee
        {
            get => _assignee;
            set
            {
                _assignee = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(Assignee));
            }
        }

        private string _taskProgress = string.Empty;

        public string TaskProgress
        {
            get { return _taskProgress; }
            set
            {
                _taskProgress = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(TaskProgress));
            }
        }


        /// <summary>
        /// Created defaults to the moment the object is constructed, and changing it does not mark
        /// the task dirty.
        /// </summary>
        private DateTime _created = DateTime.Now;

        public DateTime Created
        {
            get => _created;
            set
            {
                if (value.Equals(_created)) return;
                _created = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// LastUpdated holds DateTime's default value until an editable property is set;
        /// NotifyPropertyChanged then overwrites it with local time on every edit.
        /// </summary>
        private DateTime _lastUpdated ;
        [Display(Name = "Last Updated")]
        public DateTime LastUpdated
        {
            get => _lastUpdated;
            set
            {
                if (value.Equals(_lastUpdated)) return;
                _lastUpdated = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// The format shows the date as four-digit year, month and day separated by slashes, in
        /// edit mode as well.
        /// </summary>
        [Display(Name = "Scheduled Start Date")]
        [DisplayFormat(ApplyFormatInEditMode = true, DataFormatString = "{0:yyyy/MM/dd}")]
        public DateTime? ScheduledStartDate
        {
            get => _scheduledStartDate;
            set
            {
                _scheduledStartDate = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(ScheduledStartDate));

            }
        }
        [Display(Name = "Scheduled Finish Date")]
        [DisplayFormat(ApplyFormatInEditMode = true, DataFormatString = "{0:yyyy/MM/dd}")]
        public DateTime? ScheduledFinishDate
        {
            get => _scheduledFinishDate;
            set
            {
                _scheduledFinishDate = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(ScheduledFinishDate));

            }
        }

        [Display(Name = "Completed Date")]
        public DateTime? CompletedDate
        {
            get => _completedDate;
            set
            {
                _completedDate = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(CompletedDate));

            }
        }

        [Display(Name = "Estimated Duration (days)")]
        public int EstimatedDuration
        {
            get => _estimatedDuration;
            set
            {
                _estimatedDuration = value;
                OnPropertyChanged();
                NotifyPropertyChanged(nameof(EstimatedDuration));

            }
        }

        private bool _isDirty;
        /// <summary>
        /// [Computed] keeps IsDirty out of persisted columns. NotifyPropertyChanged only ever sets
        /// it to true; nothing in this class clears it, so that is left to callers.
        /// </summary>
        [Computed]
        public bool IsDirty 
        {
            get => _isDirty;
            set
            {
                if (value == _isDirty) return;
                _isDirty = value;
                OnPropertyChanged();
            }
        }

        /// <summary>
        /// Plain auto-property: assigning it raises no PropertyChanged and does not mark the task
        /// dirty, yet Dapper.Contrib still maps it as a column because it lacks [Computed].
        /// </summary>
        public string TaskChangesTracking { get; set; }

     
        /// <summary>
        /// Sets the dirty flag and timestamp before raising the event, so handlers already see them
        /// updated. Their setters raise their own PropertyChanged events; IsDirty does so only on
        /// its first change to true.
        /// </summary>
        private void NotifyPropertyChanged(string propertyName)
        {
            IsDirty = true;
            LastUpdated = DateTime.Now;
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }

        public event PropertyChangedEventHandler PropertyChanged;

        /// <summary>
        /// CallerMemberName fills in the calling property's name, so setters call this without
        /// arguments. NotifyPropertyChanged raises the event directly, so an override here does not
        /// see that second notification.
        /// </summary>
        protected virtual void OnPropertyChanged([System.Runtime.CompilerServices.CallerMemberName] string propertyName = null)
        {

            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
