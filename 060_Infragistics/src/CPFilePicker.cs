/*
 * Shows a Windows Forms open-file dialog, reads each chosen file into a CPFile, and reports the
 * outcome through the caller's callbacks. OpenFileDialog builds the dialog with
 * CreateOpenFileDialog, turns the chosen paths into CPFile objects with GetSelectedFiles, and
 * reports open failures through CreateFileAccessError. The error texts are static, so every picker
 * shares them. RegisterFilePickerStrings has to run before CreateFileAccessError, or the error
 * title and messages stay null.
 */
using System;
using System.IO;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Forms;

namespace Infragistics
{
	public class CPFilePicker
	{
		/// <summary>
		/// The multiple flag becomes the dialog's Multiselect setting, and the extensions become
		/// its file-type filter.
		/// </summary>
		public CPFilePicker( bool multiple, CPList fileExtensions )
		{
			_multiple     = multiple;
			_extensions   = fileExtensions;
		}

		public static void RegisterFilePickerStrings( string stringFileAccessError, 
			string stringOpenFileErrorMessageSingular, string stringOpenFileErrorMessagePlural )
		{
			_stringFileAccessError              = stringFileAccessError;
			_stringOpenFileErrorMessageSingular = stringOpenFileErrorMessageSingular;
			_stringOpenFileErrorMessagePlural   = stringOpenFileErrorMessagePlural;
		}
		private static string _stringFileAccessError;
		private static string _stringOpenFileErrorMessageSingular;
		private static string _stringOpenFileErrorMessagePlural;

		public void OpenFileDialog( CPViewBase relativeView, ObjectBlock success, ObjectBlock error, ExecutionBlock cancel )
		{
			OpenFileDialog odg = CreateOpenFileDialog();
			if( odg.ShowDialog() == System.Windows.Forms.DialogResult.OK )
			{
				CPList fileAccessErrors = null;
				CPList selectedFiles = GetSelectedFiles( odg.FileNames, out fileAccessErrors );
				// The error callback takes priority: if any file failed and an error callback
				// exists, success is not called at all. With no error callback, success still gets
				// the files that did open.
				if( error != null && fileAccessErrors != null )
				{
					CPError cpError = CreateFileAccessError( fileAccessErrors );
					error( cpError );
				}
				else if( success != null )
				{
					success( selectedFiles );
				}
			}
			else if( cancel != null )
			{
				cancel();
			}
		}

		public static CPError CreateFileAccessError( CPList filenames )
		{
			string errorTitle   = _stringFileAccessError;
			string errorMessage = null;
			// A null or empty list yields a CPError whose message is null.
			if( filenames != null && filenames.Count > 0 )
			{
				if( filenames.Count == 1 )
				{
					errorMessage = _stringOpenFileErrorMessageSingular;
					// With one failure, "%1" is replaced by that file's name.
					errorMessage = NativeStringUtility.Replace( errorMessage, "%1", (string)filenames[0] );
				}
				else 
				{
					string newline = NativeStringUtility.PlatformNewLine();
					errorMessage = _stringOpenFileErrorMessagePlural;
					// With several failures, "%1" gets the count, followed by a blank line and one
					// name per line. For example, failures a.txt and b.txt give the plural text
					// with 2, two newlines, "a.txt", a newline, then "b.txt".
					errorMessage = NativeStringUtility.Replace( errorMessage, "%1", filenames.Count.ToString() );
					errorMessage += newline;
					errorMessage += newline;
					for( int i = 0; i < filenames.Count; i++ )
					{
						if( i > 0 )
							errorMessage += newline;
						errorMessage += (string)filenames[i];
					}
				}
			}
			return new CPError( errorTitle, errorMessage );
		}
			
		private CPList GetSelectedFiles( string[] paths, out CPList errors )
		{
			errors = null;
			CPList selectedFiles = new CPList();
			foreach( string path in paths )
			{
				FileInfo info = new FileInfo( path );
				CPFile newFile = new CPFile();
				newFile.Path = path;
				newFile.Size = info.Length;
				newFile.Name = info.Name;
				// The MIME type is looked up from the file name's extension alone.
				newFile.MimeType = System.Web.MimeMapping.GetMimeMapping( info.Name );
				IOException exception;
				byte[] data = NativeFileUtility.TryOpenFile(info, out exception);
				if( data != null )
				{
					newFile.Data = data;
					selectedFiles.Add( newFile );
				}
				else if( exception != null )
				{
					if( errors == null )
						errors = new CPList();
					// Only the bare file name is recorded, not the full path, so error messages
					// show names only.
					errors.Add( info.Name );
				}
			}
			return selectedFiles;
		}

		private OpenFileDialog CreateOpenFileDialog()
		{
			OpenFileDialog openFileDialog = new OpenFileDialog();
			openFileDialog.Title = "Select files for upload";
			openFileDialog.Multiselect = _multiple;

			if( _extensions != null )
			{
				int extensionCount = _extensions.Count;

				if( extensionCount > 0 )
				{
					// Each extension is used exactly as given, and the same pattern serves as both
					// the label and the filter. For example, ".jpg" and ".png" give "(*.jpg;
					// *.png;)|*.jpg; *.png;".
					string filter      = "(";
					string allowedText = ")|";
					for( int i = 0; i < _extensions.Count; i++ )
					{
						string ext      = (string)_extensions[i];
						string someExts = "*" + ext + ";";
						if( i != extensionCount-1 ) // delimiter for all but last
							someExts += " ";

						filter      += someExts;
						allowedText += someExts;
					}
					openFileDialog.Filter = filter + allowedText;
				}
			}

			return openFileDialog;
		}

		public void OpenCamera( CPViewBase relativeView, ObjectBlock success, ObjectBlock error, ExecutionBlock cancel )
		{
		}
		public void OpenGallery( CPViewBase relativeView, bool editable, ObjectBlock success, ObjectBlock error, ExecutionBlock cancel )
		{
		}

		private bool _multiple;
		private CPList _extensions;
	}
}
