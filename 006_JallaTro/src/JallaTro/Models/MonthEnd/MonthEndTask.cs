/*
 * Holds one month-end checklist task as a bindable object that Dapper.Contrib can persist, with
 * change notification for UI binding. Setters for the editable task fields store the value and
 * raise PropertyChanged. They then call HandlePropertyChange, which flags the task as dirty and
 * stamps LastUpdated. Id, Database, SiteId, Year, Month, Created, LastUpdated, IsDirty and
 * QueryResult only raise PropertyChanged, and they skip it when the value is unchanged. IsDirty
 * and QueryResult are marked Computed, so Dapper.Contrib leaves them out of inserts and updates.
 */
using System;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.Runtime.CompilerServices;
using Dapper.Contrib.Extensions;

namespace BMScommon.Models.MonthEnd;

[Serializable]
public class MonthEndTask : INotifyPropertyChanged
{
    private string _area = string.Empty;
    private string _assignee = string.Empty;
    private string _category = string.Empty;
    private DateTime? _completedDate;
    /// <summary>
    /// Set when the object is constructed, using local time rather than UTC.
    /// </summary>
    private DateTime _created = DateTime.Now;
    private string _name = string.Empty;
    private int _estimatedDuration;
    private DateTime? _scheduledFinishDate;
    private int _sequence;
    private string _summary = string.Empty;
    private string _taskProgress = string.Empty;
    private string _userNotes = string.Empty;
    private DateTime? _scheduledStartDate;
    private string _database = "";
    private string _siteId = "";
    private string _query;
    private int _id;
    private int _year;
    private int _month;
    private object _queryResult;
    private DateTime _lastUpdated;
    private bool _isDirty;

    /// <summary>
    /// Dapper.Contrib treats Id as the database-generated key: it is left out of inserts and used
    /// to find the row on update and delete.
    /// </summary>
    [Dapper.Contrib.Extensions.Key]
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

    public string Area
    {
        get => _area;
        set
        {
            // Like the other setters without an equality check, assigning the same value still
            // marks the task dirty and moves LastUpdated forward.
            _area = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(Area));
        }
    }

    public string Category
    {
        get => _category;
        set
        {
            _category = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(Category));
        }
    }

    public string Name
    {
        get => _name;
        set
        {
            _name = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(Name));
        }
    }

    public int Sequence
    {
        get => _sequence;
        set
        {
            _sequence = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(Sequence));
        }
    }

    public string Summary
    {
        get => _summary;
        set
        {
            _summary = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(Summary));
        }
    }

    public string Query
    {
        get => _query;
        set
        {
            // Unlike most editable fields, an unchanged query is ignored, so assigning the same
            // text again neither raises events nor marks the task dirty.
            if (value == _query) return;
            _query = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(Query));
        }
    }

    /// <summary>
    /// Computed keeps the result of running the query out of the stored row, so it exists only on
    /// the in-memory object.
    /// </summary>
    [Computed]
    public object QueryResult
    {
        get => _queryResult;
        set
        {
            // Uses object.Equals, so boxed values with equal content, such as two boxed ints of 5,
            // count as unchanged.
            if (Equals(value, _queryResult)) return;
            _queryResult = value;
            OnPropertyChanged();
        }
    }

    [Display(Name = "User's Notes")]
    public string UserNotes
    {
        get => _userNotes;
        set
        {
            _userNotes = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(UserNotes));
        }
    }

    /// <summary>
    /// The 50-character limit is checked only by data-annotation validation; the setter itself
    /// accepts longer text.
    /// </summary>
    [StringLength(50, ErrorMessage = "Assignee too long.")]
    public string Assignee
    {
        get => _assignee;
        set
        {
            _assignee = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(Assignee));
        }
    }

    public string TaskProgress
    {
        get => _taskProgress;
        set
        {
            _taskProgress = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(TaskProgress));
        }
    }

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

    [Display(Name = "Scheduled Start Date")]
    [DisplayFormat(ApplyFormatInEditMode = true, DataFormatString = "{0:yyyy/MM/dd}")]
    public DateTime? ScheduledStartDate
    {
        get => _scheduledStartDate;
        set
        {
            _scheduledStartDate = value;
            OnPropertyChanged();

            HandlePropertyChange(nameof(ScheduledStartDate));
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

            HandlePropertyChange(nameof(ScheduledFinishDate));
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

            HandlePropertyChange(nameof(CompletedDate));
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

            HandlePropertyChange(nameof(EstimatedDuration));
        }
    }

    /// <summary>
    /// Nothing in this class sets the flag back to false, so it stays true after the first edit
    /// until another caller clears it.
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
    /// Plain auto-property: changing it raises no event and does not set IsDirty.
    /// </summary>
    public string TaskChangesTracking { get; set; }

    /// <summary>
    /// Order matters for listeners. IsDirty and LastUpdated are updated first and raise their own
    /// events. Only then is the notice for the edited field raised, so a handler of that notice
    /// already sees the task as dirty with a fresh timestamp.
    /// </summary>
    private void HandlePropertyChange(string propertyName)
    {
        IsDirty = true;
        LastUpdated = DateTime.Now;
        // The calling setter has already raised PropertyChanged for this name through
        // OnPropertyChanged, so subscribers get this property's notice twice per assignment.
        PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
    }

    public event PropertyChangedEventHandler PropertyChanged;

    /// <summary>
    /// CallerMemberName fills in the calling property's name, so setters call this with no
    /// argument.
    /// </summary>
    protected virtual void OnPropertyChanged([CallerMemberName] string propertyName = null)
    {
        PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
    }
}
