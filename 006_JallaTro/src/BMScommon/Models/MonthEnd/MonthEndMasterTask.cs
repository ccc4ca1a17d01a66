using System.ComponentModel;
using System.Runtime.CompilerServices;

namespace BMScommon.Models.MonthEnd
{
    /// <summary>
    /// A task of the month-end master list: the definition that is copied into a period as a
    /// MonthEndTask. Edits raise PropertyChanged, so a BindingList of master tasks reports them.
    /// </summary>
    public class MonthEndMasterTask : INotifyPropertyChanged
    {
        private int _sequence;
        private string _area;
        private string _category;
        private string _name;
        private string _summary;

        public int Id { get; set; }
        public int Sequence { get => _sequence; set => Set(ref _sequence, value); }
        public string Area { get => _area; set => Set(ref _area, value); }
        public string Category { get => _category; set => Set(ref _category, value); }
        public string Name { get => _name; set => Set(ref _name, value); }
        public string Summary { get => _summary; set => Set(ref _summary, value); }

        public event PropertyChangedEventHandler PropertyChanged;

        private void Set<T>(ref T field, T value, [CallerMemberName] string propertyName = null)
        {
            field = value;
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
