/*
 * Creates WPF-backed NativeUI components and registers itself as a factory for them. Each create
 * method builds the WPF element, a matching bridge and a NativeUI wrapper, links them through
 * NativeElement and Bridge, and hands the wrapper to the onCreated callback before it returns.
 * Access goes through a lazily created shared instance whose first use also installs the WPF
 * window bridge. Register adds that instance to NativeUIComponent's factories, optionally with a
 * flavor. SupportsComponent and CreateComponent cover the same eleven component types.
 */
namespace Infragistics.Reveal.Controls.Inputs
{
    using System;
    using Infragistics.Reveal;

    /// <summary>
    /// A helper class to create native implementations of the NativeUI elements based on standard WPF.
    /// </summary>
    public class NativeUIInputsFactory : INativeUIElementFactory
    {
        /// <summary>
        /// Flavor reported through the interface; it is IG unless Register(flavor) replaces it.
        /// </summary>
        private NativeUIElementFactoryFlavor _flavor = NativeUIElementFactoryFlavor.IG;
        private static NativeUIInputsFactory _instance;

        public static NativeUIInputsFactory Instance
        {
            get
            {
                // The first access creates the instance and sets NativeUIWindow.Bridge to a new
                // WPFWindowBridge; later accesses return the same instance and leave the window
                // bridge alone.
                if (_instance == null)
                {
                    _instance = new NativeUIInputsFactory();
                    NativeUIWindow.Bridge = new WPFWindowBridge();
                }
                    
                return _instance;
            }
        }

        #region INativeUIElementFactory Implementation

        NativeUIElementFactoryFlavor INativeUIElementFactory.Flavor
        {
            get { return _flavor; }
        }

        public static void Register()
        {
            // Going through Instance also installs the window bridge if the shared instance was
            // not created yet.
            NativeUIComponent.AddFactory(Instance);
            
        }

        public static void Register(NativeUIElementFactoryFlavor flavor)
        {
            // The flavor is set before the instance is added, so the factory list sees the chosen
            // flavor from the start.
            Instance._flavor = flavor;
            NativeUIComponent.AddFactory(Instance);
        }

        bool INativeUIElementFactory.SupportsComponent(NativeUIComponentBuiltInType type)
        {
            // Returns true for exactly the types CreateComponent builds; for any other type
            // CreateComponent does nothing and onCreated is never called.
            switch (type)
            {                
                case NativeUIComponentBuiltInType.Absolute:
                case NativeUIComponentBuiltInType.Button:
                case NativeUIComponentBuiltInType.IconButton:
                case NativeUIComponentBuiltInType.Input:
                case NativeUIComponentBuiltInType.Label:
                case NativeUIComponentBuiltInType.DropDown:
                case NativeUIComponentBuiltInType.Slider:
                case NativeUIComponentBuiltInType.Checkbox:
                case NativeUIComponentBuiltInType.Grid:
                case NativeUIComponentBuiltInType.Container:
                case NativeUIComponentBuiltInType.Icon:
                    return true;
                default:
                    return false;
            }
        }

        /// <summary>
        /// Every create method calls onCreated before returning, so delegating to CreateComponent
        /// already completes synchronously.
        /// </summary>
        void INativeUIElementFactory.CreateComponentSync(object context, NativeUIComponentBuiltInType type, Action<object> onCreated)
        {
            ((INativeUIElementFactory)this).CreateComponent(context, type, onCreated);
        }

        void INativeUIElementFactory.CreateComponent(object context, NativeUIComponentBuiltInType type, Action<object> onCreated)
        {
            switch (type)
            {
                case NativeUIComponentBuiltInType.Container:
                    this.CreateContent(onCreated);
                    break;
                case NativeUIComponentBuiltInType.Button:
                    this.CreateButton(onCreated);
                    break;
                case NativeUIComponentBuiltInType.IconButton:
                    this.CreateIconButton(onCreated);
                    break;
                case NativeUIComponentBuiltInType.Input:
                    this.CreateInput(onCreated);
                    break;
                case NativeUIComponentBuiltInType.Label:
                    this.CreateLabel(onCreated);
                    break;
                case NativeUIComponentBuiltInType.DropDown:
                    this.CreateDropDown(onCreated);
                    break;
                case NativeUIComponentBuiltInType.Slider:
                    this.CreateSlider(onCreated);
                    break;
                case NativeUIComponentBuiltInType.Checkbox:
                    this.CreateCheckbox(onCreated);
                    break;
                case NativeUIComponentBuiltInType.Grid:
                    this.CreateGrid(onCreated);
                    break;
                case NativeUIComponentBuiltInType.Absolute:
                    this.CreateAbsolutePanel(onCreated);
                    break;
                case NativeUIComponentBuiltInType.Icon:
                    this.CreateIcon(onCreated);
                    break;
            }
        }

        #region Factory Methods

        /// <summary>
        /// The Grid sits inside a Border and the Border is the NativeElement, so PanelBridge sends
        /// box properties to the Border and method calls to the Grid; the bridge keeps the Border
        /// so it can adjust the Grid's margin for BoxSizing.
        /// </summary>
        private void CreateGrid(Action<object> onCreated)
        {
            System.Windows.Controls.Grid grid = new System.Windows.Controls.Grid();
            System.Windows.Controls.Border border = new System.Windows.Controls.Border();
            GridBridge bridge = new GridBridge( border );

            NativeUIGrid nativeGrid = new NativeUIGrid();
            nativeGrid.NativeElement = border;
            border.Child = grid;

            nativeGrid.Bridge = bridge;
            onCreated(nativeGrid);
        }

        /// <summary>
        /// A Canvas is the inner panel, so the Canvas.Left and Canvas.Top values set through
        /// AbsolutePanelBridge position the children.
        /// </summary>
        private void CreateAbsolutePanel(Action<object> onCreated)
        {
            System.Windows.Controls.Border border= new System.Windows.Controls.Border();
            System.Windows.Controls.Canvas panel = new System.Windows.Controls.Canvas();
            border.Child = panel;
            AbsolutePanelBridge bridge = new AbsolutePanelBridge();

            NativeUIAbsolutePanel nativeAbsolute = new NativeUIAbsolutePanel();
            nativeAbsolute.NativeElement = border;

            nativeAbsolute.Bridge = bridge;
            onCreated(nativeAbsolute);
        }

        /// <summary>
        /// Checkbox, slider, drop-down and label each pair one native control with its own bridge
        /// in the same build, link and callback pattern.
        /// </summary>
        private void CreateCheckbox(Action<object> onCreated)
        {
            XamCheckbox checkbox = new XamCheckbox();
            XamCheckboxBridge bridge = new XamCheckboxBridge();

            NativeUICheckbox nativeCheckbox = new NativeUICheckbox();
            nativeCheckbox.NativeElement = checkbox;

            nativeCheckbox.Bridge = bridge;
            onCreated(nativeCheckbox);
        }

        private void CreateSlider(Action<object> onCreated)
        {
            System.Windows.Controls.Slider slider = new System.Windows.Controls.Slider();
            SliderBridge bridge = new SliderBridge();

            NativeUISlider nativeSlider = new NativeUISlider();
            nativeSlider.NativeElement = slider;

            nativeSlider.Bridge = bridge;
            onCreated(nativeSlider);
        }

        private void CreateDropDown(Action<object> onCreated)
        {
            System.Windows.Controls.ComboBox combobox = new System.Windows.Controls.ComboBox();
            ComboBoxBridge bridge = new ComboBoxBridge();
            
            NativeUIDropDown nativeDropdown = new NativeUIDropDown();
            nativeDropdown.NativeElement = combobox;
            
            nativeDropdown.Bridge = bridge;
            onCreated(nativeDropdown);
        }

        private void CreateLabel(Action<object> onCreated)
        {
            System.Windows.Controls.TextBlock textblock = new System.Windows.Controls.TextBlock();
            TextblockBridge bridge = new TextblockBridge();
            
            NativeUILabel nativeLabel = new NativeUILabel();
            nativeLabel.NativeElement = textblock;
            
            nativeLabel.Bridge = bridge;
            onCreated(nativeLabel);
        }

        /// <summary>
        /// The input is an XamInputGroup holding one XamInput; the group, not the input, becomes
        /// the NativeElement that XamInputGroupBridge works on.
        /// </summary>
        private void CreateInput(Action<object> onCreated)
        {
            XamInputGroup group = new XamInputGroup();
            XamInput input = new XamInput();
            group.Inputs.Add(input);
            XamInputGroupBridge bridge = new XamInputGroupBridge();

            NativeUIInput nativeInput = new NativeUIInput();
            nativeInput.NativeElement = group;

            nativeInput.Bridge = bridge;
            onCreated(nativeInput);
        }

        private void CreateButton(Action<object> onCreated)
        {
            XamButton button = new XamButton();
            XamButtonBridge bridge = new XamButtonBridge();

            NativeUIButton nativeButton = new NativeUIButton();
            nativeButton.NativeElement = button;

            nativeButton.Bridge = bridge;
            onCreated(nativeButton);
        }


        /// <summary>
        /// Builds two wrapped components: an icon with its own XamIconBridge becomes the Content of
        /// an icon-style button, and only the button wrapper is passed to onCreated.
        /// </summary>
        private void CreateIconButton(Action<object> onCreated)
        {
            XamIcon icon = new XamIcon();
            NativeUIIcon nativeIcon = new NativeUIIcon();
            nativeIcon.Bridge = new XamIconBridge();
            nativeIcon.NativeElement = icon;

            XamButton button = new XamButton();
            button.DisplayType = ButtonDisplayStyle.Icon;
            NativeUIButton nativeButton = new NativeUIButton();
            nativeButton.Bridge = new XamButtonBridge();
            nativeButton.NativeElement = button;
            nativeButton.Content = nativeIcon;

            onCreated(nativeButton);
        }

        /// <summary>
        /// A container maps to a plain WPF ContentControl served by ContentControlBridge.
        /// </summary>
        private void CreateContent(Action<object> onCreated)
        {
            System.Windows.Controls.ContentControl nativeContent = new System.Windows.Controls.ContentControl();
            ContentControlBridge bridge = new ContentControlBridge();

            NativeUIContent nui = new NativeUIContent();
            nui.NativeElement = nativeContent;

            nui.Bridge = bridge;
            onCreated(nui);
        }

        private void CreateIcon(Action<object> onCreated)
        {
            XamIcon nativeIcon = new XamIcon();
            XamIconBridge bridge = new XamIconBridge();

            NativeUIIcon nui = new NativeUIIcon();
            nui.NativeElement = nativeIcon;

            nui.Bridge = bridge;
            onCreated(nui);
        }

        #endregion
        /// <summary>
        /// An instance built here keeps the IG flavor and does not set the window bridge; only the
        /// Instance getter does that.
        /// </summary>
        public NativeUIInputsFactory()
        {
        }

        #endregion
    }
}
