/*
 * Shows a data source's editable properties as rows of one grid and reports edits back through two
 * callbacks. LoadSubviews builds the grid and the RPEditorSettingsDSH instance that serves as its
 * data source, so it has to run before SetProperties. SetProperties rebuilds that data from a list
 * of editor properties, turning each property into one settings row whose handler closes over the
 * property. Text, numeric and dropdown rows call ValueChangedHandler with the property's Name,
 * while a credential row calls CredentialsClicked instead.
 */
using System;
using Infragistics.Reveal;
using System.Windows;
using System.Windows.Controls;

namespace Infragistics
{
	public class DataSourceEditorView : RPHeaderViewControllerBase, IDataSourceEditorView
	{
		/// <summary>
		/// Assigned in LoadSubviews and null until then, so SetProperties and LayoutSubviews depend
		/// on it having run.
		/// </summary>
		protected CPGridView _grid;
		protected RPEditorSettingsDSH _dsh; 

		/// <summary>
		/// Called with no arguments when a credential row is activated, so it must be set before
		/// any such row is used.
		/// </summary>
		public Action CredentialsClicked { private get; set; }
		/// <summary>
		/// Receives the property Name and the new value: a string for text and dropdown rows, the
		/// row's DisplayNumeric for integer rows.
		/// </summary>
		public Action<string,object> ValueChangedHandler { private get; set; }

		public DataSourceEditorView (string contextId) : base (contextId)
		{
		}

		/// <summary>
		/// Replaces all rows at once, keeping the order of editorProperties. Every element must be
		/// an EditorBaseProperty, and any property that is not a dropdown, credential or int
		/// property is cast to EditorStringProperty.
		/// </summary>
		public void SetProperties (CPList editorProperties)
		{
			var editorInfos = new CPList();
			for (int i = 0; i < editorProperties.Count; i++) {
				var p = (EditorBaseProperty)editorProperties [i];
				RPEditorSettingsInfo info = null;
				if (p is EditorDropdownProperty) {
					var dd = (EditorDropdownProperty)p;
					info = RPEditorSettingsInfo.CreateDropdownProperty (ContextId, dd.Label, dd.Values, dd.SelectedValue, CreateDropDownActionHandler(dd));
					info.IsDisabled = dd.Disabled;
					info.DisplayString = dd.SelectedValue;
				} else if (p is EditorCredentialProperty) {
					// A credential row shows the credential's Label, or no text when no credential
					// is set; the empty ObjectBlock passed last does nothing.
					info = RPEditorSettingsInfo.CreateProperty (p.Label, "", RPEditorSettingsDisplayValueType.Credential, CreateCredentialsActionHandler(p), new ObjectBlock((o)=>{ }));
					var cred = ((EditorCredentialProperty)p).Value;
					if (cred != null)
						info.DisplayString = cred.Label;
				} else if (p is EditorIntProperty) {
					info = RPEditorSettingsInfo.CreateProperty (p.Label, "", RPEditorSettingsDisplayValueType.Numeric, CreateIntPropertyActionHandler(p), new ObjectBlock((o)=>{ }));
					info.DisplayNumeric = ((EditorIntProperty)p).Value;
				}
				else {
					info = RPEditorSettingsInfo.CreateProperty (p.Label, "", RPEditorSettingsDisplayValueType.TextInput, CreateTextPropertyActionHandler(p), new ObjectBlock((o)=>{ }));
					info.DisplayString = ((EditorStringProperty)p).Value;
				}
				// Applied to every row kind, after the kind-specific setup above.
				info.IsRequired = p.Required;
				editorInfos.Add (info);
			}
			// The new rows reach the grid only after InvalidateData and UpdateData(true) follow
			// the assignment.
			_dsh.Data = editorInfos;
			_dsh.InvalidateData ();
			_grid.UpdateData (true);
		}

		/// <summary>
		/// The value is read from the row's DisplayString when the handler fires, not from the
		/// property, so the text sent is the edited text.
		/// </summary>
		ObjectBlock CreateTextPropertyActionHandler(EditorBaseProperty editorProperty)
		{
			return new ObjectBlock ((i) => {
				ValueChangedHandler(editorProperty.Name, ((RPEditorSettingsInfo)i).DisplayString);
			});
		}
		ObjectBlock CreateIntPropertyActionHandler(EditorBaseProperty editorProperty)
		{
			return new ObjectBlock ((i) => {
				ValueChangedHandler(editorProperty.Name, ((RPEditorSettingsInfo)i).DisplayNumeric);
			});
		}
		ObjectBlock CreateCredentialsActionHandler(EditorBaseProperty editorProperty)
		{
			return new ObjectBlock ((i) => {
				CredentialsClicked ();
			});
		}
		/// <summary>
		/// Returning true accepts the choice, and the chosen object o is passed on as the new
		/// string value.
		/// </summary>
		CancellableObjectBlock CreateDropDownActionHandler(EditorBaseProperty dropdownProperty)
		{
			return new CancellableObjectBlock ((o) => {
				ValueChangedHandler (dropdownProperty.Name, (string)o);
				return true;
			});
		}

		protected override CPViewBase InitialFocusElement {
			get {
				return _grid;
			}
		}

		protected override bool HasTitleIcon {
			get {
				return true;
			}
		}

		public override void LoadSubviews ()
		{
			base.LoadSubviews ();

			_grid = new CPGridView (ContextId);
			_grid.HeaderHeight = 0;
			// A separator of one unit, scaled by Densify for the current display.
			_grid.RowSeparatorHeight = NativeUIUtility.Utility ().Densify (1);
			_grid.SelectionType = CPGridViewSelectionType.None;
			_grid.SetScrollBarVisiblitity (false, true);
			UIUtility.SetAccessibilityName (_grid, "grid_NewDataSourceDialog");

			InnerView.AddSubview (_grid);

			_dsh = new RPEditorSettingsDSH (ContextId);
			_grid.SetDataSource (_dsh);
		}

		public override void LayoutSubviews (double w, double h)
		{
			base.LayoutSubviews (w, h);
			// The grid fills the whole InnerView on every layout.
			InnerView.MeasureView (_grid, 0, 0, InnerView.CurrentWidth, InnerView.CurrentHeight);
		}

		protected override bool BackspaceCausesPop { get { return true; } }

	}
}
