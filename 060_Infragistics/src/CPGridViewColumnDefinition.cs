namespace Infragistics
{
#if NETFX_CORE
    using Windows.UI.Xaml;
    using Windows.UI.Xaml.Controls;
#else
	using System.Windows;
#endif
    public class CPGridViewColumnDefinition
    {
        public string headerText;
        private CPColumnWidth _width;
        [Weak]
        private CPGridViewCellSetupDelegate _setupCellDelegate;
        private CreateNewCellBlock _createNewCellBlock;
        public ResolveCellIdentifierForPathBlock ResolveIdentifierBlock;
        public ObjectForObjectBlock PrepareDataForCellBlock;
        private string _key;
        private bool _haskey;
        private bool _emptyCol;
        private string _contextId;

        public CPGridViewColumnDefinition(string contextId, string key)
        {
            _contextId = contextId;
            _key = key;
            _haskey = true;
            SetDefaults();
        }

        public CPGridViewColumnDefinition(string contextId, string key, bool emptyColumn)
        {
            _contextId = contextId;
            _key = key;
            _emptyCol = emptyColumn;
            SetDefaults();
        }

        public CPGridViewColumnDefinition(string contextId)
        {
            _contextId = contextId;
            _key = "self";
            SetDefaults();
        }

        public CPGridViewColumnDefinition(string contextId, CPGridViewCellSetupDelegate setupCellDelegate, CreateNewCellBlock createNewCellBlock) :
            this(contextId, "self", setupCellDelegate, createNewCellBlock)
        {
        }

        public CPGridViewColumnDefinition(string contextId, string key, CPGridViewCellSetupDelegate setupCellDelegate, CreateNewCellBlock createNewCellBlock)
        {
            _contextId = contextId;
            _key = key;
            _haskey = _key != null && !CPStringUtility.AreStringsEqual(_key, "self");
            _setupCellDelegate = setupCellDelegate;
            _createNewCellBlock = createNewCellBlock;
            SetDefaults();
        }

        public string ContextId
        {
            get
            {
                return _contextId;
            }
        }

        public CPTheme CurrentTheme
        {
            get
            {
                return ThemeManager.Theme(_contextId);
            }
        }

        private void SetDefaults()
        {
            this.TextAlignment = TextAlignment.Left;
        }

        public bool DataIsListOfCells { get; set; }
        public CreateCellBlock CreateHeaderBlock;

        public TextAlignment TextAlignment { get; set; }

        public string Key
        {
            get { return _key; }
            set
            {
                _key = value; _haskey = _key != null;
            }
        }

        /* CPGridViewColumnDefinition */

        public void SetCreateNewCellBlock(CreateNewCellBlock block)
        {
            _createNewCellBlock = block;
        }

        /* virtual protected CPGridViewCellBase */
        protected virtual CPGridViewCellBase CreateCell(string identifier)
        {
            if (_createNewCellBlock != null)
            {
                return _createNewCellBlock(identifier);
            }
            else
            {
                return new CPGridViewCellBase(this.ContextId, identifier);
            }
        }

        /* virtual protected string */
        protected virtual string ResolveIdentifier(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            string key = null;
            if (ResolveIdentifierBlock != null)
            {
                key = ResolveIdentifierBlock(gridView, path);
            }

            if (key == null)
            {
                if (_haskey)
                {
                    return _key;
                }
                else
                {
                    if (path.FixedColumnDirection != CPFixedColumnDirection.None)
                    {
                        return "fixedCell";
                    }
                    else
                    {
                        return "cell";
                    }
                }
            }
            else
            {
                return key;
            }
        }

        /* virtual protected */
        protected virtual void BeforeDataSet(CPGridViewCellBase cell, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
        }

        /* virtual protected Object */
        protected virtual object PretreatCellData(object cellData)
        {
            if (PrepareDataForCellBlock != null)
            {
                return PrepareDataForCellBlock(cellData);
            }
            else
            {
                return cellData;
            }
        }

        /* virtual CPGridViewCellBase */
        public virtual CPGridViewCellBase GetCell(CPGridView gridView, CPCellPath path, CPGridViewDatasourceHelper dsh)
        {
            if (_emptyCol)
            {
                return null;
            }

            object cellData = dsh.ResolveDataObjectForRow(path);
            if (DataIsListOfCells)
            {
                CPGridViewCellBase result = (CPGridViewCellBase)cellData;
                result.IsHidden = false;
                return result;
            }
            else
            {
                CPGridViewCellBase cell = null;
                if (cellData != null || !this.TreatNullDataAsNullCell)
                {
                    string identifier = ResolveIdentifier(gridView, path, dsh);
                    cell = gridView.DequeueReusableCellWithIdentifier(identifier);
                    if (cell == null)
                    {
                        cell = CreateCell(identifier);
                    }

                    if (cell != null)
                    {
                        cell.SetupCellDelegate = _setupCellDelegate;
                        BeforeDataSet(cell, path, dsh);
                        cell.Data = PretreatCellData(cellData);
                    }
                }
                return cell;
            }
        }

        /* virtual CPGridViewCellBase */
        public virtual CPGridViewCellBase GetHeaderCell(CPGridView gridView, CPCellPath path)
        {
            if (CreateHeaderBlock != null)
            {
                return CreateHeaderBlock(gridView, path);
            }

            string identifier = path.FixedColumnDirection == CPFixedColumnDirection.None ? "headerCell" : "fixedHeaderCell";
            CPGridViewItemCell cell = (CPGridViewItemCell)gridView.DequeueReusableCellWithIdentifier(identifier);

            if (cell == null)
            {
                cell = new CPGridViewItemCell(this.ContextId, CPTheme.ItemGuideStyleLarge, identifier);
                cell.SetBackgroundColor(CurrentTheme.MainBackgroundColor.Native);
                cell.TextLabel.SetTextAlignment(TextAlignment);
            }
            cell.TextLabel.SetText(this.headerText);

            return cell;
        }

        /* public CPColumnWidth */
        public CPColumnWidth Width
        {
            get
            {
                return _width;
            }
            set
            {
                _width = value;
            }
        }

        /* public CPGridViewCellSetupDelegate */
        public CPGridViewCellSetupDelegate SetupCellDelegate
        {
            get
            {
                return _setupCellDelegate;
            }
            set
            {
                _setupCellDelegate = value;
            }
        }

        /* public virtual string */
        public virtual string ResolveValueForObject(object obj, CPGridViewDatasourceHelper dsh)
        {
            object value = null;
            if (obj != null)
            {
                value = NativeReflectorUtility.GetPropertyValue(this.Key, obj);
                if (value != null)
                {
                    return NativeStringUtility.ToString(value);
                }
            }
            return null;
        }


        public bool TreatNullDataAsNullCell { get; set; }

    }
}
