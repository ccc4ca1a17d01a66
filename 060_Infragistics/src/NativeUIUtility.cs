/*
 * Shared WPF helper reached through the lazily created Utility() instance, covering zoom scaling,
 * cached font lookup, overlay roots built from adorners, URL and Office launching, clipboard
 * export, screenshots and file saving. GetRootParent(startView, acceptsInput) creates a
 * CPWindowAdorner over the topmost CPViewBase and records it under a generated id in both _layers
 * and _layerIds. That id is stored in the container's Tag, which CleanUpRoot and RestoreRoot read
 * back, and TakeScreenshot draws the recorded layers over the root. Font and typeface lookups fill
 * their caches on first use and reuse those entries afterwards.
 */
using System;
using System.Collections.Generic;

using System.Linq;

using System.Runtime.CompilerServices;

using System.Text;

using System.Windows;

using System.Windows.Shapes;

using System.Windows.Media;

using System.Windows.Media.Effects;

using System.IO;

using System.Windows.Media.Imaging;


using System.Windows.Documents;

using System.Windows.Input;

using System.Windows.Media.Animation;

using Microsoft.Win32;




namespace Infragistics

{
    public class NativeUIUtility

    {
        #region Fields

        private Dictionary<string, Typeface> _typefaces = new Dictionary<string, Typeface>();

        private Dictionary<string, FontFamily> _nativeFonts = new Dictionary<string, FontFamily>();

        /// <summary>
        /// Maps each overlay id to its CPWindowAdorner. _layerIds keeps the same ids in the order
        /// they were created, and screenshots draw the layers in that order.
        /// </summary>
        CPDictionary _layers = new CPDictionary();


        CPList _layerIds = new CPList();

        #endregion


        #region Methods

        private static NativeUIUtility _utility = null;

        /// <summary>
        /// Created on first call and shared by every later caller.
        /// </summary>
        public static NativeUIUtility Utility()

        {

            if (_utility == null)

            {

                _utility = new NativeUIUtility();

            }

            return _utility;

        }

        public bool Equals(object obj1, object obj2)

        {

            // obj1 must not be null, since Equals is called on it.
            return obj1.Equals(obj2);

        }

        public double Densify(double val)

        {

            // Converts to zoomed units. Example: 10 at zoom 1.5 gives 15. Dedensify divides by the
            // same zoom to reverse it.
            return val * ThemeManager.ZoomLevel();

        }

        public double Dedensify(double val)

        {

            return val / ThemeManager.ZoomLevel();

        }
        #endregion

        #region Fonts

        public int DensifyFont(int fontSize)
        {

            // The product is truncated, not rounded. Example: 11 at zoom 1.5 gives 16.5, which
            // becomes 16.
            return (int)(fontSize * ThemeManager.ZoomLevel());

        }
        public double DensifyDontScale(double val)

        {

            return val;

        }

        public char[] GetChartArrayFromString(string val)

        {

            return val.ToCharArray();

        }

        public string AddCharToString(string val, char c)

        {

            return val + c;

        }

        public object CreateImageElementFromBase64(string image)

        {

            using (MemoryStream m = new MemoryStream(Convert.FromBase64String(image)))

            {

                // OnLoad decodes the whole image before returning, which lets the memory stream be
                // disposed as the using block ends.
                return BitmapFrame.Create(m, BitmapCreateOptions.None, BitmapCacheOption.OnLoad);

            }

        }

        public FontFamily ResolveNativeFont(string fontName)
        {

            // Revert the - for spaces missing in 
            // some iOS native fonts names
            fontName = fontName.Replace("-", " ");

            if (!_nativeFonts.ContainsKey(fontName))
            {
                // Unregistered names load from the Fonts folder of the UI.WPF assembly, where
                // "./#Name" selects the family by name.
                FontFamily font = new FontFamily(new Uri("pack://application:,,,/UI.WPF;component/Fonts/"),
                    "./#" + fontName);

                _nativeFonts[fontName] = font;
            }
            return _nativeFonts[fontName];
        }

        public void RegisterNativeFont(string fontName, FontFamily font)
        {

            // Stores under the exact name given, without the hyphen replacement that
            // ResolveNativeFont applies.
            _nativeFonts[fontName] = font;

        }

        public bool IsFontRegistered(string fontName)
        {

            return _nativeFonts.ContainsKey(fontName);

        }

        public Typeface ResolveNativeTypeface(string fontName)

        {

            // Typefaces are cached under the raw name passed in, while the font family inside
            // comes from ResolveNativeFont's normalized cache.
            if (!_typefaces.ContainsKey(fontName))

            {

                Typeface typeface = new Typeface(ResolveNativeFont(fontName), FontStyles.Normal, FontWeights.Regular, FontStretches.Normal);

                _typefaces[fontName] = typeface;

            }

            return _typefaces[fontName];

        }

        public string ResolveNativeDrawingFont(string fontName)

        {

            return fontName;

        }
        #endregion

        #region Misc

        public bool IsPhone()

        {

            return false;

        }

        public CPViewBase GetRootParent(CPViewBase startView)

        {

            // Climbs through parents while they are CPViewBase, so the result is the topmost
            // CPViewBase ancestor, or startView itself when its parent is not one.
            CPViewBase v = startView;

            UIElement parent = v.GetParent();

            while (parent != null && parent is CPViewBase)

            {

                v = parent as CPViewBase;

                parent = v.GetParent();

            }

            return v;

        }

        public CPViewBase GetRootParent(CPViewBase startView, bool acceptsInput)

        {

            FrameworkElement parent = GetRootParent(startView);
            

            // The adorner layer can be null when the root is not under an AdornerDecorator. The
            // overlay is still created and registered, but it is not shown.
            AdornerLayer l = AdornerLayer.GetAdornerLayer(parent);
            

            CPWindowAdorner sub = new CPWindowAdorner(startView.ContextId, parent as FrameworkElement);

            if (l != null)

            {

                l.Add(sub);

            }

            string index = NativeStringUtility.GenerateUID();

            _layerIds.Add(index);

            _layers[index] = sub;

            // The Tag holds the id so that CleanUpRoot and RestoreRoot can find this adorner from
            // the returned container.
            sub.Container.Tag = index;

            return sub.Container;

        }

        public CPViewBase GetRootParentAndRegisterViewController(CPViewBase startView, ViewController viewController, bool acceptsInput)

        {

            return GetRootParent(startView, acceptsInput);

        }

        public void CleanUpRoot(CPViewBase root)

        {

            string uid = root.Tag as string;

            // The root must be a container returned by GetRootParent(startView, acceptsInput), so
            // that its Tag holds a registered id.
            CPWindowAdorner a = (CPWindowAdorner)_layers[uid];

            // Removes the id from both collections before detaching, so screenshots stop including
            // this layer.
            NativeDictionaryUtility.RemoveValue(_layers, uid);

            _layerIds.Remove(uid);

            AdornerLayer l = AdornerLayer.GetAdornerLayer(a.AdornedElement);

            if (l != null)

            {

                l.Remove(a);

            }

        }

        public void RestoreRoot(CPViewBase root)

        {

            string uid = root.Tag as string;

            // Keeps the registration and re-attaches the adorner to the current adorner layer of
            // its adorned element.
            CPWindowAdorner a = (CPWindowAdorner)_layers[uid];

            AdornerLayer l = AdornerLayer.GetAdornerLayer(a.AdornedElement);

            if (l != null)

            {

                // If the adorner is still attached to an adorner layer, it is detached first. It
                // is added only when it is left with no parent.
                if (a.Parent is AdornerLayer)

                {

                    ((AdornerLayer)a.Parent).Remove(a);

                }

                if (a.Parent == null)

                {

                    l.Add(a);

                }

            }

        }

        public double ScrollingTouchSlop

        {

            get

            {

                return 32.0;

            }

        }

        public bool CanOpenUrl(string url)

        {

            if (url == null)

            {

                return false;

            }

            // Checks only whether the Office application's COM ProgID is registered, picked by the
            // URL prefix. Any other URL returns false.
            Type comType = null;

            if (url.StartsWith("ms-excel"))

            {

                comType = Type.GetTypeFromProgID("Excel.Application");

            }

            else if (url.StartsWith("ms-word"))

            {

                comType = Type.GetTypeFromProgID("Word.Application");

            }

            else if (url.StartsWith("ms-powerpoint"))

            {

                comType = Type.GetTypeFromProgID("Powerpoint.Application");

            }

            else if (url.StartsWith("onenote"))

            {

                comType = Type.GetTypeFromProgID("OneNote.Application");

            }

            return comType != null;
        }

        public void OpenUrl(string url)
        {
            try
            {
                WPFBrowserAutomationUtility.launchTestBrowser(url);
            }
            catch (Exception e)
            {
                if (NativeStringUtility.StartsWith(url, "http"))
                {
                    Console.Out.WriteLine("Could not start " + url + " because: " + e);
                }
                else
                {
                    OpenUrl("http://" + url);
                }
            }
        }

        public void OpenFileUrl(string url)

        {

            OpenUrl(url);

        }

        public void OpenProtocolUrl(string protocol, string content)

        {

            // Joins the parts as protocol:content. Example: "mailto" and "a@b" become
            // "mailto:a@b".
            OpenUrl(protocol + ":" + content);

        }

        public bool OpenFileInApp(string openInAppUrl)
        {
            // Opens the URL only when CanOpenUrl finds the matching Office application, and
            // reports whether it did.
            if (CanOpenUrl(openInAppUrl))
            {
                OpenFileUrl(openInAppUrl);
                return true;
            }

            return false;
        }

        public double ScreenBottomInset

        {

            get

            {

                return 0.0;

            }

        }

        public double ScreenTopInset

        {

            get

            {

                return 0.0;

            }

        }

        public double ScreenRightInset
        {
            get
            {
                return 0.0;
            }
        }

        public double ScreenLeftInset
        {
            get
            {
                return 0.0;
            }
        }

        public void ClearFocus()

        {


            if (Application.Current != null)

            {

                foreach (Window w in Application.Current.Windows)

                {

                    // Setting each window as the focused element of its own focus scope moves
                    // logical focus away from any child control.
                    FocusManager.SetFocusedElement(FocusManager.GetFocusScope(w), w);

                }

            }

        }

        public void CopyTextToClipboard(string text)

        {

            Clipboard.SetText(text);

        }

        public void CopyToClipboard(CPClipboardData data)
        {
            var clipboardData = new DataObject();

            // HTML is added only when it holds more than whitespace. Plain text is always set, so
            // paste targets that do not read HTML still get text.
            if (!String.IsNullOrWhiteSpace(data.Html))
            {
                clipboardData.SetData(DataFormats.Html, GetHtmlStream(data.Html));
            }

            clipboardData.SetText(data.Text);
            Clipboard.SetDataObject(clipboardData);
        }

        /// <summary>
        /// Builds a clipboard HTML payload whose header gives byte offsets into the UTF-8 data.
        /// Each field is a fixed ten digits, so the placeholder header with zeros has the same
        /// length as the final one. Offsets measured after the placeholder therefore stay valid
        /// once the real header replaces it.
        /// </summary>
        public Stream GetHtmlStream(string html)
        {
            var encoding = Encoding.UTF8;
            var htmlBuilder = new StringBuilder();

            var newLine = Environment.NewLine;
            var templateString = "Version:1.0{4}StartHTML:{0:0000000000}{4}EndHTML:{1:0000000000}{4}StartFragment:{2:0000000000}{4}EndFragment:{3:0000000000}{4}";

            //setup the clipboard header - 
            //needed to support potential special characters and identify the required html sections
            var headerLengthPlaceholder = string.Format(templateString, 0, 0, 0, 0, newLine);

            htmlBuilder.Append(headerLengthPlaceholder);

            // Byte counts use UTF-8 because the header fields are byte offsets, not character
            // offsets.
            var startFragment = encoding.GetByteCount(htmlBuilder.ToString());

            //make the html data standards compliant
            htmlBuilder.AppendFormat("<html>{1}<head>{1}" +
                "<meta http-equiv=\"Content-Type\" content=\"text/html;charset={0}\" >{1}" +
                "</head>{1}", encoding.WebName, newLine);

            htmlBuilder.Append("<body>").Append(newLine);

            var endFragment = encoding.GetByteCount(htmlBuilder.ToString());
            htmlBuilder.Append("<!--StartFragment-->").Append(newLine);

            htmlBuilder.Append(html);

            htmlBuilder.Append("<!--EndFragment-->");

            var endHtml = encoding.GetByteCount(htmlBuilder.ToString());

            htmlBuilder.Append(newLine);
            htmlBuilder.Append("</body></html>").Append(newLine);

            var endFragmentHeader = encoding.GetByteCount(htmlBuilder.ToString());

            //insert the correct header information into the template
            var headerString = string.Format(templateString, startFragment, endFragmentHeader, endFragment, endHtml, newLine);

            // Replacement is limited to the header's own span, at the start of the text, so pasted
            // HTML that contains the same text is left alone.
            htmlBuilder.Replace(headerLengthPlaceholder, headerString, 0, headerLengthPlaceholder.Length);

            var html2 = htmlBuilder.ToString();

            byte[] bytes = encoding.GetBytes(html2);
            return new MemoryStream(bytes);
        }



        public void TakeAppScreenshot(CPViewBase rootView, ObjectBlock successHandler)

        {

            // Climbs to the topmost view first and always includes the overlay layers.
            CPViewBase root = GetRootParent(rootView);

            TakeScreenshotHelper(root, true, successHandler);


        }

        public void TakeScreenshot(CPViewBase rootView, bool includeLayers, ObjectBlock successHandler)

        {

            TakeScreenshotHelper(rootView, includeLayers, successHandler);

        }

        private void TakeScreenshotHelper(CPViewBase rootView, bool includeLayers, ObjectBlock successHandler)

        {

            FrameworkElement element = rootView;

            List<FrameworkElement> arr = new List<FrameworkElement>();

            arr.Add(element);

            if (includeLayers && _layerIds.Count > 0)

            {

                foreach (string k in _layerIds)

                {

                    CPWindowAdorner s = (CPWindowAdorner)_layers[k];

                    arr.Add(s);

                }

            }


            // The bitmap is twice the element's actual size at 96 dpi. Example: an element 400
            // wide and 300 high gives an 800 by 600 pixel bitmap.
            double width = element.ActualHeight;

            double height = element.ActualWidth;

            double dpiX = 96;

            double dpiY = 96;

            double factor = 2;


            RenderTargetBitmap rtb = new RenderTargetBitmap((int)(height * factor),

                (int)(width * factor), dpiX, dpiY, PixelFormats.Pbgra32);




            DrawingVisual visual = new DrawingVisual();

            using (DrawingContext context = visual.RenderOpen())

            {

                context.PushTransform(new ScaleTransform(factor, factor));

                // Each element is painted through a VisualBrush into the same rectangle at the
                // origin, so overlay layers cover the root in the order they were registered.
                foreach (FrameworkElement o in arr)

                {

                    VisualBrush vb = new VisualBrush(o);

                    context.DrawRectangle(vb, null, new Rect(new Point(0, 0), new Size(height, width)));

                }

            }


            rtb.Render(visual);

            // The handler is called synchronously with the finished RenderTargetBitmap.
            successHandler.Invoke(rtb);

        }

        public void TriggerHaptic(CPHapticType hapticType)

        {


        }

        public void PrepareHaptic(CPHapticType hapticType)

        {


        }

        public void EndHaptic()

        {


        }

        public void ShareUrl(CPViewBase relativeView, string url, string message, string actionTitle, string encodedMailTo)

        {

            // Only the encoded mail-to string is used. It is opened through OpenUrl.
            Utility().OpenUrl(encodedMailTo);


        }

        public void SaveOrShareFile(CPViewBase relativeView, object output, string name, string extension, string path, ExecutionBlock completedBlock, ExecutionBlock failedBlock, ExecutionBlock cancelledBlock)
        {
            // An empty name becomes "Download". When extension is null it is taken from the name,
            // leading dot included, so "report.pdf" gives ".pdf".
            if (CPStringUtility.IsNullOrEmpty(name))
            {
                name = "Download";
            }

            if (extension == null && name != null)
            {
                extension = System.IO.Path.GetExtension(name);
            }

            if (!NativeStringUtility.EndsWith(name, extension))
            {
                name += extension;
            }

            // Configure save file dialog box.
            Microsoft.Win32.SaveFileDialog dialog = new Microsoft.Win32.SaveFileDialog();
            // Builds a single-type filter. Example: ".png" gives ".png (*.png) |*.png".
            dialog.Filter = extension + " (*" + extension + ") |*" + extension;
            dialog.FileName = name; // Default name
            dialog.DefaultExt = extension; // Default file extension
            dialog.AddExtension = true;
            if (path != null)
            {
                dialog.InitialDirectory = path;
            }

            // Show save file dialog box.
            var result = dialog.ShowDialog();

            // Save document if the user clicked OK
            if (result == true)
            {
                string filename = dialog.FileName;
                // Bitmaps with an image extension are re-encoded in the format that extension
                // selects. All other output is written as raw bytes.
                if (CPImageUtility.IsImageExtension(extension) && output is BitmapSource)
                {
                    var bitmapSource = (BitmapSource)output;
                    BitmapEncoder bitmapEncoder = null;
                    if (extension == CPImageUtility.ExtensionPNG)
                    {
                        bitmapEncoder = new PngBitmapEncoder();
                    }
                    else if (extension == CPImageUtility.ExtensionGIF)
                    {
                        bitmapEncoder = new GifBitmapEncoder();
                    }
                    else if (extension == CPImageUtility.ExtensionJPG || extension == CPImageUtility.ExtensionJPEG)
                    {
                        bitmapEncoder = new JpegBitmapEncoder();
                    }

                    bitmapEncoder.Frames.Add(BitmapFrame.Create(bitmapSource));

                    using (var fileStream = new FileStream(filename, FileMode.Create))
                    {
                        try
                        {
                            bitmapEncoder.Save(fileStream);
                        }
                        catch (Exception e)
                        {
                            Console.Write(e.Message);
                            if(failedBlock != null)
                            {
                                NativeThreadUtility.ExecuteOnMainThread(failedBlock);
                            }

                            // After a failure the method returns here, so completedBlock never
                            // runs after failedBlock has been queued.
                            return;
                        }
                    }

                }
                else
                {

                    if (output is CPImage) // For Porting purposes
                    {
                        // A CPImage is unwrapped to its raw data. After that, output must be a
                        // byte array for the write to succeed.
                        output = ((CPImage)output).RawData;
                    }

                    try
                    {
                        File.WriteAllBytes(filename, (byte[])output);
                    }
                    catch(Exception e)
                    {
                        Console.Write(e.Message);
                        if (failedBlock != null)
                        {
                            NativeThreadUtility.ExecuteOnMainThread(failedBlock);
                        }

                        return;
                    }
                } 

                
                // Every callback is queued to the main thread, whichever thread called this
                // method.
                if(completedBlock != null)
                {
                    NativeThreadUtility.ExecuteOnMainThread(completedBlock);
                }
            }
            else if (cancelledBlock != null)
            {
                NativeThreadUtility.ExecuteOnMainThread(cancelledBlock);
            }
        }

        /// <summary>
        /// Walks the visual tree depth-first and invalidates the measure of every UIElement
        /// descendant, but not of the element passed in.
        /// </summary>
        public void InvalidateMeasureDescendents(System.Windows.UIElement element)
        {
            int count = VisualTreeHelper.GetChildrenCount(element);
            for (int i = 0; i < count; i++)
            {
                UIElement v = VisualTreeHelper.GetChild(element, i) as UIElement;
                if (v != null)
                {
                    v.InvalidateMeasure();
                    InvalidateMeasureDescendents(v);
                }
            }
        }
        #endregion

    }

}
