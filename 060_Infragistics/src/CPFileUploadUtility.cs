/*
 * Wraps CPFilePicker so the user can choose files, take a camera photo or pick gallery images, and
 * hands the result to caller-supplied blocks. Each method builds a fresh picker per call and
 * passes errorBlock and cancelBlock straight through. Only the success path is adapted: it either
 * reads the first chosen file into an image (optionally shrunk to a square thumbnail), casts the
 * result to a list, or unwraps the camera result to one CPFile.
 */
namespace Infragistics
{
	/**
		@class		CPFileUploadUtility
		Utility class to launch the file upload UI.
		*/
	public class CPFileUploadUtility
	{
		/**
		@method		uploadImageFile
		Let the user pick a png or jpeg image file and read it.
		*/
		public static void UploadImageFile(CPViewBase relativeView, DoubleObjectBlock successBlock, ObjectBlock errorBlock, ExecutionBlock cancelBlock)
		{
			// This extension filter goes to ReadImageFile, so success receives the decoded image
			// and the file name.
			CPList extensions = new CPList();
			extensions.Add(".png");
			extensions.Add(".jpg");
			extensions.Add(".jpeg");
			ReadImageFile(relativeView, extensions, successBlock, errorBlock, cancelBlock);
		}

        public static void OpenImageFileAsThumbnail(CPViewBase relativeView, CPList extensions, int thumbnailSize, ObjectBlock successBlock, ObjectBlock errorBlock, ExecutionBlock cancelBlock)
        {
            // Single selection; the success lambda reads only entry 0 of the returned list.
            CPFilePicker picker = new CPFilePicker(false, extensions);
            picker.OpenFileDialog(relativeView, new ObjectBlock((object o) =>
            {
                var bitMap = NativeImageUtility.GetImageFromData(NativeFileUtility.ReadFile(((CPFile)((CPList)o)[0]).Path));
                // The image is scaled to a thumbnailSize square; if decoding gives null, the
                // success block still runs, with null.
                successBlock(bitMap != null ? NativeImageUtility.CreateThumbnail(bitMap, thumbnailSize, thumbnailSize) : null);
            }), errorBlock, cancelBlock);
        }

		public static void OpenFilePicker(CPViewBase relativeView, bool multiSelect, CPList extensions, ListBlock successBlock, ObjectBlock errorBlock, ExecutionBlock cancelBlock)
		{
			CPFilePicker picker = new CPFilePicker(multiSelect, extensions);
            picker.OpenFileDialog(relativeView, new ObjectBlock((object o) =>
			{
				successBlock((CPList)o);
			}), errorBlock, cancelBlock);
		}

		public static void ReadImageFile(CPViewBase relativeView, CPList extensions, DoubleObjectBlock successBlock, ObjectBlock errorBlock, ExecutionBlock cancelBlock)
		{
			CPFilePicker picker = new CPFilePicker(false, extensions);
            picker.OpenFileDialog(relativeView, new ObjectBlock((object o) =>
			{
				CPFile file = (CPFile)((CPList)o)[0];
				var bitMap = NativeImageUtility.GetImageFromData(NativeFileUtility.ReadFile(file.Path));
				// The second argument is the file name, not its path.
				successBlock(bitMap, file.Name);
			}), errorBlock, cancelBlock);
		}

		public static void ReadImageFromCamera(CPViewBase relativeView, DoubleObjectBlock successBlock, ObjectBlock errorBlock, ExecutionBlock cancelBlock)
		{
			CPFilePicker picker = new CPFilePicker(false, null);
            picker.OpenCamera(relativeView, new ObjectBlock((object o) =>
			{
				// The camera result may be a read-only list or a bare CPFile; an empty list leaves
				// file null. The file is passed unread, with null as the second argument.
				CPFile file = null;
				if (o is CPReadOnlyList)
				{
					CPReadOnlyList list = (CPReadOnlyList)o;
					if (list.Count > 0)
					{
						file = (CPFile)list[0];
					}
				}
				else
				{
					file = (CPFile)o;
				}
                
				successBlock(file, null);
			}), errorBlock, cancelBlock);
		}

        public static void ReadImageFromGallery(CPViewBase relativeView, bool multiSelect, bool editable, ObjectBlock successBlock, ObjectBlock errorBlock, ExecutionBlock cancelBlock)
        {
            // Gallery results go straight to successBlock without any reading or decoding.
            CPFilePicker picker = new CPFilePicker(multiSelect, null);
            picker.OpenGallery(relativeView, editable, successBlock, errorBlock, cancelBlock);
        }
    }
}
