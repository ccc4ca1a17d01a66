/*
 * A header view receives a CPList of editor properties, plus write-only callbacks for a
 * credentials click and for a value change given as a string key and an object.
 */
using System;

namespace Infragistics
{
    public interface IDataSourceEditorView: IBaseHeaderView
    {
        void SetProperties(CPList editorProperties);
        Action CredentialsClicked { set; }
        Action<string, object> ValueChangedHandler { set; }
        
    }
}
