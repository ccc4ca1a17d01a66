/*
 * Holds a workbook's descriptive metadata (author, title, keywords and so on) and collects
 * messages about format limits. DocumentProperties fills its fields straight from the two
 * structured-storage property sets in Load, and writes them back into new property sets in Save.
 * Public setters go through a static table of change descriptors, one per property, which the
 * class indexes by small integer constants. FormatLimitErrors is a separate accumulator that
 * records error messages against a workbook and can be reset between runs.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
namespace Infragistics.Reveal.Documents.Excel
{
    public class DocumentProperties : IChangeInfoContext, IWorkbookProvider, ISheetProvider, System.ComponentModel.INotifyPropertyChanged, Infragistics.Reveal.Documents.Excel.IRaisePropChangeEvent
    {
        /// <summary>
        /// Each constant is both a slot index into _ChangeInfos and the key a setter uses to find
        /// its descriptor, so an ID must match the slot CreateChangeInfos fills for the same
        /// property.
        /// </summary>
        const int AuthorID = 0;
        const int CategoryID = 1;
        const int CommentsID = 2;
        const int CompanyID = 3;
        const int KeywordsID = 4;
        const int ManagerID = 5;
        const int StatusID = 6;
        const int SubjectID = 7;
        const int TitleID = 8;
        /// <summary>
        /// Equals the count of properties above; CreateChangeInfos sizes its array to 9 to match,
        /// so adding a property means a new ID, moving this value and growing that array.
        /// </summary>
        const int NextID = 9;
        /// <summary>
        /// Built once per type by CreateChangeInfos and shared by every instance; the setters read
        /// it by ID.
        /// </summary>
        static readonly ChangeInfo[] _ChangeInfos = CreateChangeInfos();
        /// <summary>
        /// The owning workbook, exposed only through IWorkbookProvider.
        /// </summary>
        private Workbook workbook;
        private string _author = default;
        private string _category = default;
        private string _comments = default;
        private string _company = default;
        private string _keywords = default;
        private string _manager = default;
        private string _status = default;
        private string _subject = default;
        private string _title = default;
        internal DocumentProperties(Workbook owner)
        {
            this.workbook = owner;
        }
        internal void Load(Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryInformation summaryInformation, Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryInformation documentSummaryInformation)
        {
            // The casts assume each stored value is a string or null; any other type in a property
            // set would throw an InvalidCastException here.
            string author = (string)summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Author];
            string category = (string)documentSummaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryPropertyType.Category];
            string comments = (string)summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Comments];
            string company = (string)documentSummaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryPropertyType.Company];
            string keywords = (string)summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Keywords];
            string manager = (string)documentSummaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryPropertyType.Manager];
            string subject = (string)summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Subject];
            string status = (string)documentSummaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryPropertyType.ContentStatus];
            string title = (string)summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Title];
            // Fields are assigned directly rather than through the public setters, so loading
            // bypasses the change-info path that UpdateField drives.
            this._author = author;
            this._category = category;
            this._comments = comments;
            this._company = company;
            this._keywords = keywords;
            this._manager = manager;
            this._subject = subject;
            this._status = status;
            this._title = title;
        }
        /// <summary>
        /// Builds fresh property sets from the current fields, then asks the storage manager for
        /// one stream per set; the document summary set is written first, then the summary set.
        /// </summary>
        internal void Save(Infragistics.Reveal.Documents.Core.StructuredStorage.StructuredStorageManager manager)
        {
            Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryInformation summaryInformation = new Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryInformation();
            Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryInformation documentSummaryInformation = new Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryInformation();
            // Only Author and Manager are trimmed on save, so " Ann " is stored as "Ann", while
            // the other properties keep any surrounding spaces; null stays null.
            summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Author] = (object)((_author == null) ? null : _author.Trim());
            documentSummaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryPropertyType.Category] = (object)(_category);
            summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Comments] = (object)(_comments);
            documentSummaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryPropertyType.Company] = (object)(_company);
            summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Keywords] = (object)(_keywords);
            documentSummaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryPropertyType.Manager] = (object)((_manager == null) ? null : _manager.Trim());
            summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Subject] = (object)(_subject);
            documentSummaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.DocumentSummaryPropertyType.ContentStatus] = (object)(_status);
            summaryInformation.Properties[Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes.SummaryPropertyType.Title] = (object)(_title);
            // A null stream from AddFile skips writing that property set without stopping the
            // other one.
            System.IO.Stream stream = manager.AddFile("\u0005DocumentSummaryInformation");
            if (stream != null)
            {
                documentSummaryInformation.Save(stream);
            }
            stream = manager.AddFile("\u0005SummaryInformation");
            if (stream != null)
            {
                summaryInformation.Save(stream);
            }
        }
        /// <summary>
        /// Wraps a getter and setter pair in a descriptor tagged with
        /// ExcelChangeAction.DocumentProperties and WorksheetPermissions.None; the remaining
        /// arguments are the same for all nine properties.
        /// </summary>
        private static ChangeInfo<DocumentProperties, TValue> CreateChangeInfo<TValue>(string name, System.Func<DocumentProperties, TValue> getter, System.Action<DocumentProperties, TValue> setter)
        {
            return new ChangeInfo<DocumentProperties, TValue>(name, ExcelChangeAction.DocumentProperties, getter, setter, null, true, WorksheetPermissions.None, false, null, null);
        }
        /// <summary>
        /// Fills each slot with a descriptor whose lambdas call back into the public property of
        /// the same name, so a change replayed through the descriptor goes through the normal
        /// setter.
        /// </summary>
        private static ChangeInfo[] CreateChangeInfos()
        {
            // The length must cover the highest ID in use, which is TitleID (8), hence 9 slots.
            ChangeInfo[] changeInfos = new ChangeInfo[9];
            // PopulateArray places the descriptor at the slot named by the ID constant, so the
            // order of these calls does not decide the index.
            ChangeInfo.PopulateArray(changeInfos, AuthorID, CreateChangeInfo<string>("Author", (d) => 
            {
                return d.Author;
            }, (d, v) => 
            {
                d.Author = v;
            }));
            ChangeInfo.PopulateArray(changeInfos, CategoryID, CreateChangeInfo<string>("Category", (d) => 
            {
                return d.Category;
            }, (d, v) => 
            {
                d.Category = v;
            }));
            ChangeInfo.PopulateArray(changeInfos, CommentsID, CreateChangeInfo<string>("Comments", (d) => 
            {
                return d.Comments;
            }, (d, v) => 
            {
                d.Comments = v;
            }));
            ChangeInfo.PopulateArray(changeInfos, CompanyID, CreateChangeInfo<string>("Company", (d) => 
            {
                return d.Company;
            }, (d, v) => 
            {
                d.Company = v;
            }));
            ChangeInfo.PopulateArray(changeInfos, KeywordsID, CreateChangeInfo<string>("Keywords", (d) => 
            {
                return d.Keywords;
            }, (d, v) => 
            {
                d.Keywords = v;
            }));
            ChangeInfo.PopulateArray(changeInfos, ManagerID, CreateChangeInfo<string>("Manager", (d) => 
            {
                return d.Manager;
            }, (d, v) => 
            {
                d.Manager = v;
            }));
            ChangeInfo.PopulateArray(changeInfos, StatusID, CreateChangeInfo<string>("Status", (d) => 
            {
                return d.Status;
            }, (d, v) => 
            {
                d.Status = v;
            }));
            ChangeInfo.PopulateArray(changeInfos, SubjectID, CreateChangeInfo<string>("Subject", (d) => 
            {
                return d.Subject;
            }, (d, v) => 
            {
                d.Subject = v;
            }));
            ChangeInfo.PopulateArray(changeInfos, TitleID, CreateChangeInfo<string>("Title", (d) => 
            {
                return d.Title;
            }, (d, v) => 
            {
                d.Title = v;
            }));
            return changeInfos;
        }
    #region INotifyPropertyChanged Members

        /// <summary>
        /// When no handler is attached the event is null and the call does nothing.
        /// </summary>
        private void RaisePropertyChanged(string propname)
        {
            if (this.PropertyChanged != null)
            {
                this.PropertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propname));
            }
        }
        /// <summary>
        /// The setter hands the backing field by reference to the descriptor for AuthorID, so the
        /// value is stored by UpdateField rather than by assignment here; the other eight
        /// properties follow the same pattern with their own IDs.
        /// </summary>
        public string Author
        {
            get
            {
                return this._author;
            }
            set
            {
                _ChangeInfos[AuthorID].UpdateField<DocumentProperties, string>(this, ref this._author, value, false);
            }
        }
        public string Category
        {
            get
            {
                return this._category;
            }
            set
            {
                _ChangeInfos[CategoryID].UpdateField<DocumentProperties, string>(this, ref this._category, value, false);
            }
        }
        public string Comments
        {
            get
            {
                return this._comments;
            }
            set
            {
                _ChangeInfos[CommentsID].UpdateField<DocumentProperties, string>(this, ref this._comments, value, false);
            }
        }
        public string Company
        {
            get
            {
                return this._company;
            }
            set
            {
                _ChangeInfos[CompanyID].UpdateField<DocumentProperties, string>(this, ref this._company, value, false);
            }
        }
        public string Keywords
        {
            get
            {
                return this._keywords;
            }
            set
            {
                _ChangeInfos[KeywordsID].UpdateField<DocumentProperties, string>(this, ref this._keywords, value, false);
            }
        }
        public string Manager
        {
            get
            {
                return this._manager;
            }
            set
            {
                _ChangeInfos[ManagerID].UpdateField<DocumentProperties, string>(this, ref this._manager, value, false);
            }
        }
        public string Status
        {
            get
            {
                return this._status;
            }
            set
            {
                _ChangeInfos[StatusID].UpdateField<DocumentProperties, string>(this, ref this._status, value, false);
            }
        }
        public string Subject
        {
            get
            {
                return this._subject;
            }
            set
            {
                _ChangeInfos[SubjectID].UpdateField<DocumentProperties, string>(this, ref this._subject, value, false);
            }
        }
        public string Title
        {
            get
            {
                return this._title;
            }
            set
            {
                _ChangeInfos[TitleID].UpdateField<DocumentProperties, string>(this, ref this._title, value, false);
            }
        }
        /// <summary>
        /// Gives change-tracking code access to the owning workbook without exposing it as a public
        /// member.
        /// </summary>
        Workbook IWorkbookProvider.Workbook
        {
            get
            {
                return this.workbook;
            }
        }
        /// <summary>
        /// Always null, because these properties belong to the workbook as a whole and not to any
        /// sheet.
        /// </summary>
        Sheet ISheetProvider.Sheet
        {
            get
            {
                return null;
            }
        }
        /// <summary>
        /// The object the descriptors act on is this instance itself, matching the
        /// DocumentProperties type parameter used in CreateChangeInfo.
        /// </summary>
        object IChangeInfoContext.Source
        {
            get
            {
                return this;
            }
        }
        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Lets code that holds only the interface raise PropertyChanged on this object, forwarding
        /// to the private helper.
        /// </summary>
        void Infragistics.Reveal.Documents.Excel.IRaisePropChangeEvent.RaisePropertyChanged(string property)
        {
            this.RaisePropertyChanged(property);
        }
    #endregion
    }
    /// <summary>
    /// Accumulates messages about workbook content that exceeds format limits, with a flag that
    /// records whether any were added since the last Reset.
    /// </summary>
    class FormatLimitErrors
    {
        /// <summary>
        /// Set only by AddError and cleared only by Reset, so adding to Errors directly does not
        /// change HasErrors.
        /// </summary>
        private bool hasErrors = default;
        /// <summary>
        /// Created on first access through Errors, so an instance that never records anything
        /// allocates no list.
        /// </summary>
        private System.Collections.Generic.List<string> errors = default;
        private readonly Workbook _workbook;
        public FormatLimitErrors(Workbook workbook)
        {
            this._workbook = workbook;
        }
        /// <summary>
        /// Going through the Errors property guarantees the list exists before the message is
        /// appended.
        /// </summary>
        public void AddError(string message)
        {
            this.hasErrors = true;
            this.Errors.Add(message);
        }
        /// <summary>
        /// Clears the list in place instead of dropping it, so a reference previously taken from
        /// Errors sees it emptied; if the list was never created there is nothing to clear.
        /// </summary>
        public void Reset()
        {
            this.hasErrors = false;
            if ((this.errors != null))
            {
                this.errors.Clear();
            }
        }
        /// <summary>
        /// Creates the list when first read, so this never returns null, even before any error is
        /// added.
        /// </summary>
        public System.Collections.Generic.List<string> Errors
        {
            get
            {
                if ((this.errors == null))
                {
                    this.errors = new System.Collections.Generic.List<string>();
                }
                return this.errors;
            }
        }
        /// <summary>
        /// Reflects AddError calls since the last Reset, not the current length of Errors.
        /// </summary>
        public bool HasErrors
        {
            get
            {
                return this.hasErrors;
            }
        }
        /// <summary>
        /// The workbook passed to the constructor, kept read-only for the life of the instance.
        /// </summary>
        public Workbook Workbook
        {
            get
            {
                return this._workbook;
            }
        }
    }
}
