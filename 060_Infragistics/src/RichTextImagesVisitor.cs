/*
 * Collects the image JSON dictionaries from a `RichTextEditorDocument` and reads or writes the id
 * and src entries of an image dictionary. `GetImages` reuses one static visitor, handing it a
 * fresh list for the duration of a single `VisitDocument` call. The get and set helpers borrow one
 * static `CPJSONObject`. They point it at the caller's dictionary for a single lookup or write,
 * then restore whatever JSON it held before.
 */
using System.Collections.Generic;

using Core.NetStandard;

namespace Infragistics
{
    internal class RichTextImagesVisitor : RichTextEditorDocumentVisitor
    {
        private static RichTextImagesVisitor _visitor;
        private CPList _images;
        private static CPJSONObject _tempBlock;

        private RichTextImagesVisitor() : base(false)
        {
            
        }

        /// <summary>
        /// A null document yields an empty list. `_images` is cleared after the visit so the cached
        /// visitor does not keep a reference to the returned list.
        /// </summary>
        public static CPList GetImages(RichTextEditorDocument document)
        {
            CPList images = new CPList();
            if(document != null)
            {
                RichTextImagesVisitor visitor = _visitor;
                if(visitor == null)
                {
                    visitor = new RichTextImagesVisitor();
                }
                visitor._images = images;
                visitor.VisitDocument(document);
                visitor._images = null;
                _visitor = visitor;
            }
            return images;
        }

        public static string GetImageId(Dictionary<string, object> imageJson)
        {
            return GetImageString(imageJson, RichTextEditorDocument.ImageIdKey);
        }

        public static string GetImageSrc(Dictionary<string, object> imageJson)
        {
            return GetImageString(imageJson, RichTextEditorDocument.ImageSrcKey);
        }

        public static void SetImageId(Dictionary<string, object> imageJson, string id)
        {
            // A null or empty id removes the id key rather than storing an empty value.
            if(CPStringUtility.IsNullOrEmpty(id))
            {
                if (NativeJSONUtility.ContainsKey(imageJson, RichTextEditorDocument.ImageIdKey))
                {
                    DeleteJsonEntry(imageJson, RichTextEditorDocument.ImageIdKey);
                }
                return;
            }
            
            SetImageString(imageJson, RichTextEditorDocument.ImageIdKey, id);
        }

        private static void DeleteJsonEntry(Dictionary<string, object> json, string key)
        {
            json.Remove(key);
        }

        public static void SetImageSrc(Dictionary<string, object> imageJson, string src)
        {
            SetImageString(imageJson, RichTextEditorDocument.ImageSrcKey, src);
        }

        private static string GetImageString(Dictionary<string, object> imageJson, string prop)
        {
            if(_tempBlock == null)
            {
                _tempBlock = new CPJSONObject();
            }
            // The previous JSON is restored after the lookup, so the shared block is left as it
            // was found.
            Dictionary<string, object> origJson = _tempBlock.JSONObject; 
            _tempBlock.SetJSON(imageJson);
            string val = _tempBlock.ResolveStringForKey(prop);
            _tempBlock.SetJSON(origJson);
            return val;
        }

        private static void SetImageString(Dictionary<string, object> imageJson, string prop, string value)
        {
            if (_tempBlock == null)
            {
                _tempBlock = new CPJSONObject();
            }
            Dictionary<string, object> origJson = _tempBlock.JSONObject;
            _tempBlock.SetJSON(imageJson);
            _tempBlock.SetValueForKey(prop, value);
            _tempBlock.SetJSON(origJson);
        }

        public override void VisitImage(CPJSONObject i)
        {

            // Adds the underlying dictionary, not the wrapper, so the `GetImageId` and
            // `SetImageId` helpers can be used directly on the returned items.
            _images.Add(i.JSONObject);
        }
    }
}
