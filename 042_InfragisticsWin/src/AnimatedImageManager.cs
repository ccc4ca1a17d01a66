using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;

namespace Infragistics.Win
{
    /// <summary>
    /// Provides a means of animating animated gif images.
    /// </summary>
    public static class AnimatedImageManager
    {
        /// <summary>
        /// Every piece of state here is per thread, so elements and images registered on one UI
        /// thread are invisible to, and never invalidated by, another thread.
        /// </summary>
        [ThreadStatic]
        private static Dictionary<UIElement, Image> elementToImageMap;
        [ThreadStatic]
        private static Dictionary<UIElement, Image> elementToImageBackgroundMap;
        [ThreadStatic]
        private static Dictionary<Image, AnimationInfo> animationInfoDictionary;
        [ThreadStatic]
        private static bool disabled;
        [ThreadStatic]
        private static EventHandler frameChangedHandler;
        [ThreadStatic]
        private static WeakReferenceMulticastDelegate<EventArgs> animationResumedDelegate;
        [ThreadStatic]
        private static EventHandler<ImageFrameChangedEventArgs> imageFrameChangedDelegate;

        private static Dictionary<Image, AnimationInfo> AnimationInfoDictionary
        {
            get
            {
                if (animationInfoDictionary == null)
                    animationInfoDictionary = new Dictionary<Image, AnimationInfo>();

                return animationInfoDictionary;
            }
        }

        /// <summary>
        /// Determines whether or not animated images will be animated by Infragistics controls.
        /// </summary>
        /// <seealso cref="ResumeAnimation()"/>
        /// <seealso cref="SuspendAnimation()"/>
        public static bool Enabled
        {
            get { return !AnimatedImageManager.disabled; }
            set
            {
                AnimatedImageManager.disabled = !value;
                // Stopping drops each image's entry unless it is suspended; suspended images stay
                // known so they can be resumed later.
                if (AnimatedImageManager.disabled)
                {
                    IList<Image> images = AnimatedImageManager.GetImagesInternal();
                    if (images != null)
                    {
                        foreach (Image image in images)
                        {
                            AnimatedImageManager.StopAnimation(image);
                            if (elementToImageMap != null)
                            {
                                elementToImageMap.Clear();
                            }

                            if (elementToImageBackgroundMap != null)
                            {
                                elementToImageBackgroundMap.Clear();
                            }
                        }
                    }
                }
                else
                {
                    // Subscribers are told so they can redraw and register their animated images
                    // again.
                    AnimatedImageManager.NotifyAnimationResumed();
                }
            }
        }

        private static void AnimateHelper(Image image, UIElement owningElement, bool isBackgroundImage)
        {
            if (AnimatedImageManager.disabled)
                return;

            // Any different image the element showed before is detached first, so an element never
            // stays in two images' lists for the same role.
            AnimatedImageManager.UnhookHelper(image, owningElement, isBackgroundImage);

            if (!AnimatedImageManager.CanAnimate(image))
                return;

            Control control = owningElement.Control;

            // no use looking at GIFs from the designer
            ISite site;
            // Elements without a control, and controls hosted in the designer, are never animated.
            if (control == null || (site = control.Site) != null && site.DesignMode)
                return;

            Dictionary<UIElement, Image> map;
            // Created before the map is picked so the image is known to GetImages even if it is
            // only mapped later in this call.
            AnimatedImageManager.AnimationInfo info = AnimatedImageManager.GetAnimationInfo(image, true);

            if (isBackgroundImage)
            {
                if (elementToImageBackgroundMap == null)
                    elementToImageBackgroundMap = new Dictionary<UIElement, Image>();

                map = elementToImageBackgroundMap;
            }
            else
            {
                if (elementToImageMap == null)
                    elementToImageMap = new Dictionary<UIElement, Image>();

                map = elementToImageMap;
            }

            bool wasAlive = info.IsTargetAlive;

            // Same element already shown with a live animator entry: only the displayed frame is
            // refreshed, and the element is not added to the lists a second time.
            if (map.ContainsKey(owningElement) && wasAlive)
            {
                ImageAnimator.UpdateFrames(image);
            }
            else
            {
                map[owningElement] = image;

                // Animate is needed when nothing was mapped yet or when the animator's ImageInfo
                // has been collected; in every other case the animator is already ticking this
                // image.
                bool firstStart = !info.HasMappedElements(false) || !wasAlive;
                info.MapElement(owningElement, isBackgroundImage);

                // Only call the ImageAnimator's animate method if we have to, otherwise the call
                // amounts to a redundant public method call, and, it also causes a reset of the 
                // frame count ivar to 0 which causes a minor jerk in the animation.
                if (firstStart)
                {
                    ImageAnimator.Animate(image, AnimatedImageManager.FrameChangedHandler);
                    // The ImageInfo is created by ImageAnimator.Animate, so this lookup only
                    // succeeds after the call above.
                    info.VerifyInitialized(image);
                }
            }
        }

        /// <summary>
        /// Animate the specific image over the owning element
        /// </summary>
        /// <param name="image">The over image.</param>
        /// <param name="owningElement">The element over which the image will be animated.</param>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static void AnimateImage(Image image, UIElement owningElement)
        {
            AnimatedImageManager.AnimateHelper(image, owningElement, false);
        }

        /// <summary>
        /// Animate the specific image as a background over the owning element
        /// </summary>
        /// <param name="image">The over background image.</param>
        /// <param name="owningElement">The element over which the background image will be animated.</param>
        [EditorBrowsable(EditorBrowsableState.Never)]
        public static void AnimateImageBackground(Image image, UIElement owningElement)
        {
            AnimatedImageManager.AnimateHelper(image, owningElement, true);
        }

        private static bool CanAnimate(Image image)
        {
            if (image == null)
                return false;

            // a suspended image is not animated
            if (AnimatedImageManager.IsImageAnimationSuspended(image))
                return false;

            // if the image can still be animated...
            return ImageAnimator.CanAnimate(image);
        }

        private static EventHandler FrameChangedHandler
        {
            get
            {
                if (AnimatedImageManager.frameChangedHandler == null)
                {
                    // One synchronizer per thread, cached so that StopAnimate later receives the
                    // same delegate that Animate was given; a different delegate instance would
                    // not unhook the animation.
                    AnimatedImageManager.frameChangedHandler = new AnimatedImageThreadSynchronizer()
                        .OnFrameChanged;
                }
                return AnimatedImageManager.frameChangedHandler;
            }
        }

        private static AnimationInfo GetAnimationInfo(Image image, bool createIfNecessary)
        {
            AnimationInfo result;
            if (!AnimatedImageManager.AnimationInfoDictionary.TryGetValue(image, out result))
            {
                if (!createIfNecessary)
                    return null;

                result = new AnimationInfo();
                animationInfoDictionary.Add(image, result);                
            }

            return result;
        }

        /// <summary>
        /// Returns a collection of all animated images currently known to the <see cref="AnimatedImageManager"/>.
        /// </summary>
        public static IList<Image> GetImages()
        {
            IList<Image> images = AnimatedImageManager.GetImagesInternal();
            if (images == null)
                return new List<Image>();

            return images;
        }

        private static IList<Image> GetImagesInternal()
        {
            if (animationInfoDictionary != null)
                return animationInfoDictionary.Keys.ToList();

            return null;
        }

        /// <summary>
        /// Returns a collection of all animated images currently known to the <see cref="AnimatedImageManager"/> and suspended.
        /// </summary>
        public static IList<Image> GetSuspendedImages()
        {
            if (animationInfoDictionary == null)
                return new List<Image>();
            
            return animationInfoDictionary.Where( x => x.Value.IsSuspended )
                .Select( x => x.Key ).ToList();
        }

        internal static bool HasAnimatingDecendantElement(UIElement element)
        {
            if (AnimatedImageManager.disabled)
                return false;

            if (AnimatedImageManager.IsElementMapped(element))
                return true;

            // An element counts as animating when it or any descendant is mapped, in either the
            // foreground or the background map.
            Dictionary<UIElement, Image>[] dictionaries = new Dictionary<UIElement, Image>[] { elementToImageMap, elementToImageBackgroundMap };
            foreach (Dictionary<UIElement, Image> dictionary in dictionaries)
            {
                if (dictionary != null)
                {
                    foreach(UIElement mappedElement in dictionary.Keys )
                    {
                        if ( mappedElement.IsDescendantOf(element) )
                            return true;
                    }
                }
            }

            return false;
        }

        internal static bool IsElementMapped(UIElement element)
        {
            if (AnimatedImageManager.elementToImageMap != null && AnimatedImageManager.elementToImageMap.ContainsKey(element))
                return true;

            if (AnimatedImageManager.elementToImageBackgroundMap != null && AnimatedImageManager.elementToImageBackgroundMap.ContainsKey(element))
                return true;

            return false;
        }

        private static bool IsImageMapped(Image image)
        {
            AnimatedImageManager.AnimationInfo info;
            if (!AnimatedImageManager.AnimationInfoDictionary.TryGetValue(image, out info))
                return false;

            return info.HasMappedElements(false);
        }

        /// <summary>
        /// Returns true if the animation for a specific image has been suspended.
        /// </summary>
        /// <param name="image">The image to check.</param>
        public static bool IsImageAnimationSuspended(Image image)
        {
            if (AnimatedImageManager.animationInfoDictionary == null)
                return false;

            AnimationInfo info;
            // Also true when the info exists but none of its mapped elements are enabled; false
            // for images never seen.
            return AnimatedImageManager.animationInfoDictionary.TryGetValue(image, out info) && info.IsSuspendedResolved;
        }

        private static void NotifyAnimationResumed()
        {
            AnimatedImageManager.OnAnimationResumed(EventArgs.Empty);
        }

        private static void OnFrameChanged(object sender, EventArgs e)
        {
            Image image = (Image)sender;
            AnimationInfo info = AnimatedImageManager.GetAnimationInfo(image, false);

            // if the image is no longer mapped to any elements or suspended, stop animating
            if (info == null || ! info.HasMappedElements(false) && ! info.IsSuspended)
            {
                AnimatedImageManager.StopAnimation(image);
                return;
            }

            // Resolved suspension also covers an image whose mapped elements are all disabled, so
            // those elements are not redrawn.
            if (info.IsSuspendedResolved)
                return;

            // if the image has yet to be mapped to an internal ImageInfo, do so as part of this
            // process if possible
            if (!info.VerifyInitialized(image))
            {
                AnimatedImageManager.StopAnimation(image);
                return;
            }

            // bump the frame tracker and invalidate the elements
            info.BumpFrameAndInvalidateElements();
            AnimatedImageManager.OnImageFrameChanged(image);
        }

        /// <summary>
        /// Resumes animation.
        /// </summary>
        /// <seealso cref="ResumeAnimation(Image)"/>
        public static void ResumeAnimation()
        {
            foreach (Image image in AnimatedImageManager.GetSuspendedImages())
            {
                AnimatedImageManager.ResumeAnimationHelper(image, false);
            }

            AnimatedImageManager.NotifyAnimationResumed();
        }

        /// <summary>
        /// Resumes animation for a specific image.
        /// </summary>
        /// <param name="image">The animated image that should no longer be suspended.</param>
        /// <seealso cref="ResumeAnimation()"/>
        public static void ResumeAnimation(Image image)
        {
            AnimatedImageManager.ResumeAnimationHelper(image, true);
        }

        private static void ResumeAnimationHelper(Image image, bool invalidate)
        {
            if (!AnimatedImageManager.IsImageAnimationSuspended(image))
                return;

            // The indexer is safe here because IsImageAnimationSuspended just found this key.
            AnimationInfo info = AnimatedImageManager.animationInfoDictionary[image];
            bool isResumed = info.Resume();
            // Resume fails when the animator's ImageInfo is gone; the stale entry is dropped so
            // that a later AnimateImage builds a new one.
            if (!isResumed)
            {
                AnimatedImageManager.animationInfoDictionary.Remove(image);
            }

            // Only a single-image resume raises the event here; the parameterless overload raises
            // it once after the whole loop.
            if (invalidate)
            {
                AnimatedImageManager.NotifyAnimationResumed();
            }
        }

        private static void StopAnimation(Image image)
        {
            ImageAnimator.StopAnimate(image, AnimatedImageManager.FrameChangedHandler);

            AnimationInfo info;
            if (AnimatedImageManager.AnimationInfoDictionary.TryGetValue(image, out info))
            {
                // Suspended entries are kept so that the suspended state and frame outlive the
                // stop and remain visible to GetSuspendedImages.
                if (!info.IsSuspended)
                    AnimatedImageManager.AnimationInfoDictionary.Remove(image);
            }
        }

        /// <summary>
        /// Suspends animation.
        /// </summary>
        /// <seealso cref="SuspendAnimation(Image)"/>
        public static void SuspendAnimation()
        {
            IList<Image> images = AnimatedImageManager.GetImagesInternal();
            if (images == null)
                return;

            foreach (Image image in images)
                AnimatedImageManager.SuspendAnimation(image);
        }

        /// <summary>
        /// Suspends animation for a specific image.
        /// </summary>
        /// <param name="image">The animated image who's animation should be suspended.</param>
        /// <seealso cref="SuspendAnimation()"/>
        public static void SuspendAnimation(Image image)
        {
            // Images that are null, not animatable, or already resolved as suspended are ignored.
            if (!AnimatedImageManager.CanAnimate(image))
                return;
            
            AnimatedImageManager.AnimationInfo info = AnimatedImageManager.GetAnimationInfo(image, true);
            if ( info.IsSuspended )
                return;

            // the image animation is already in progress, the call to UpdateFrames will 
            // ensure that the image shows the current frame
            ImageAnimator.UpdateFrames(image);

            info.IsSuspended = true;
        }

        private static void UnhookHelper(Image image, UIElement owningElement, bool isBackgroundImage)
        {
            Dictionary<UIElement, Image> map = isBackgroundImage ? AnimatedImageManager.elementToImageBackgroundMap : AnimatedImageManager.elementToImageMap;

            if (map == null)
                return;

            Image oldImage;
            if (!map.TryGetValue(owningElement, out oldImage))
                return;

            // if the image is not the same as we if it were explicitly unmapped
            if (oldImage != image)
            {
                map.Remove(owningElement);

                AnimationInfo info = AnimatedImageManager.GetAnimationInfo(oldImage, false);

                if (info == null)
                    return;

                info.UnmapElement(owningElement, isBackgroundImage);

                // if the image has not other elements mapped to it and it is not suspended, unmap it
                if (!info.HasMappedElements(false) && !info.IsSuspended)
                    AnimatedImageManager.StopAnimation(oldImage);
            }
        }

        internal static void UnhookImageIfNecessary(Image image, UIElement owningElement)
        {
            AnimatedImageManager.UnhookHelper(image, owningElement, false);
        }

        internal static void UnhookImageBackgroundIfNecessary(Image image, UIElement owningElement)
        {
            AnimatedImageManager.UnhookHelper(image, owningElement, true);
        }

        #region Event Helpers

        #region AnimationResumed
        internal static event EventHandler AnimationResumed
        {
            add
            {
                if (AnimatedImageManager.animationResumedDelegate == null)
                    AnimatedImageManager.animationResumedDelegate = new WeakReferenceMulticastDelegate<EventArgs>(typeof(EventHandler));
                AnimatedImageManager.animationResumedDelegate.AddHandler((EventHandler)value);
            }
            remove
            {
                if (AnimatedImageManager.animationResumedDelegate != null)
                    AnimatedImageManager.animationResumedDelegate.RemoveHandler((EventHandler)value);
            }
        }

        private static void OnAnimationResumed(EventArgs e)
        {
            if (AnimatedImageManager.animationResumedDelegate != null)
                AnimatedImageManager.animationResumedDelegate.Invoke(null, e);
        }
        #endregion //AnimationResumed

        public static event EventHandler<ImageFrameChangedEventArgs> ImageFrameChanged
        {
            add
            {
                // Plain multicast delegate, so subscribers here are held strongly, unlike
                // AnimationResumed, which uses weak references.
                if (AnimatedImageManager.imageFrameChangedDelegate == null)
                    AnimatedImageManager.imageFrameChangedDelegate = (EventHandler<ImageFrameChangedEventArgs>)value;
                else
                    AnimatedImageManager.imageFrameChangedDelegate += value; 
            }
            remove 
            {
                if ( AnimatedImageManager.imageFrameChangedDelegate != null )
                    AnimatedImageManager.imageFrameChangedDelegate -= value;
            }
        }

        private static void OnImageFrameChanged(Image image)
        {
            AnimatedImageManager.AnimationInfo info;
            // The handler can suspend the image or replace CurrentFrame; both are applied after it
            // returns, and SetFrame then makes the following bump be skipped.
            if (imageFrameChangedDelegate != null && AnimatedImageManager.AnimationInfoDictionary.TryGetValue(image, out info))
            {
                ImageFrameChangedEventArgs e = new ImageFrameChangedEventArgs(image, info);
                AnimatedImageManager.imageFrameChangedDelegate(image, e);

                if (e.SuspendAnimation)
                    AnimatedImageManager.SuspendAnimation(image);

                // Example: ActiveFrame 2 of 5 and the handler sets CurrentFrame to 0, so the
                // animator is moved to frame 0 and the next tick leaves ActiveFrame at 0 instead
                // of moving it to 1.
                if (info.ActiveFrame != e.CurrentFrame)
                    info.SetFrame(e.CurrentFrame);
            }
        }

        #endregion //Event Helpers

        #region Nested Types

        /// <summary>
        /// <see cref="EventArgs"/> for the <see cref="AnimatedImageManager.ImageFrameChanged"/> event.
        /// </summary>
        public class ImageFrameChangedEventArgs : EventArgs
        {
            internal ImageFrameChangedEventArgs(Image image, AnimationInfo info)
            {
                this.Image = image;
                this.CurrentFrame = info.ActiveFrame;
                this.FrameCount = info.FrameCount;
            }

            /// <summary>
            /// Returns the image for which the frame was changed.
            /// </summary>
            public Image Image { get; private set; }

            /// <summary>
            /// Returns or sets the current frame.
            /// </summary>
            /// <remarks>
            /// <para class="body">
            /// Determines the current frame of the animation of the <see cref="Image"/>. Changing the value 
            /// will set the frame for the next invocation of the associated element's drawing.
            /// </para>
            /// <para class="note">
            /// <b>Note:</b> In order for the image to continue to animation, the active frame must either be 
            /// incremented or reset back to 0.
            /// </para>
            /// </remarks>
            public int CurrentFrame { get; set; }

            /// <summary>
            /// Returns the total number of frames in the <see cref="Image"/>.
            /// </summary>
            public int FrameCount { get; private set; }

            /// <summary>
            /// Returns a boolean indicating whether the current frame is the last frame in the animation.
            /// </summary>
            public bool IsLastFrame { get { return this.CurrentFrame + 1 == this.FrameCount; } }

            /// <summary>
            /// Determines whether or not the animation should be suspended for the <see cref="Image"/>.
            /// </summary>
            public bool SuspendAnimation { get; set; }
        }

        /// <summary>
        /// Tracks, per image, the elements showing it and a weak link to the animator's internal
        /// ImageInfo. The info is read and written by reflection to learn frame count and position
        /// and to set the frame.
        /// </summary>
        internal class AnimationInfo
        {
            // Since the ImageAnimator which handles ticking the frames of the animated images
            // uses internal logic to determine if the images should be animated and does not
            // check whether the element it is calling Invalidate on is not currently disabled.
            // As such, it uses a different mechanism for mapping/unmapping elements via the
            // elementImageMap/elementImageBackgroundMap and checking if the image is still
            // alive by checking the status of the weakly-referenced ImageInfo used by the
            // ImageAnimator class.

            private static Type s_imageInfoType;
            private static FieldInfo s_imageInfoListField;
            private static FieldInfo s_imageField;
            private static FieldInfo s_frameCountField;
            private static FieldInfo s_frameField;

            private WeakReference imageInfoRef;
            /// <summary>
            /// Set by SetFrame so that the frame explicitly chosen is not advanced by the next
            /// frame-change tick.
            /// </summary>
            private bool ignoreNextBump;
            
            // The same image may appear in multiple elements
            private List<UIElement> imageElements;
            private List<UIElement> imageBackgroundElements;

            #region Constructor
            internal AnimationInfo()
            {
            }
            #endregion //Constructor

            #region Properties

            #region FrameCount
            /// <summary>
            /// Determines the number of frames in the animated image
            /// </summary>
            internal int FrameCount { get; private set; }
            #endregion //FrameCount

            #region ActiveFrame

            /// <summary>
            /// Determines the zero-based frame number being displayed for the image.
            /// </summary>
            internal int ActiveFrame { get; private set; }
            #endregion //ActiveFrame

            #region IsSuspended

            internal bool IsSuspended { get; set; }
            #endregion //IsSuspended

            #region IsTargetAlive
            internal bool IsTargetAlive
            {
                get
                {
                    return this.imageInfoRef != null && this.imageInfoRef.IsAlive;
                }
            }
            #endregion //IsTargetAlive

            #region IsSuspendedResolved

            /// <summary>
            /// Determines if an Animated image is suspended based on the IsSuspended and the number of elements that are mapped.
            /// </summary>
            internal bool IsSuspendedResolved
            {
                get { return this.IsSuspended || !this.HasMappedElements(true); }
            }
            #endregion //IsSuspendedResolved

            #region Reflection Stuff

            #region ImageAnimatorType
            private static Type ImageAnimatorType
            {
                get { return typeof( ImageAnimator ); }
            }
            #endregion //ImageAnimatorType

            #region ImageInfoType
            private static Type ImageInfoType
            {
                get
                {
                    // Get the nested type called ImageInfo on the ImageAnimator
                    // class. Since this is an internal class, we have to look 
                    // it up by name and use the appropriate binding flags to
                    // make sure we don't depend on building publib.
                    if (s_imageInfoType == null)
                    { 
                        s_imageInfoType = AnimatedImageManager.AnimationInfo.ImageAnimatorType.GetNestedType("ImageInfo", BindingFlags.Instance | BindingFlags.NonPublic);
                    }

                    return s_imageInfoType;
                }
            }
            #endregion //ImageInfoType

            #region ImageInfoListField
            private static FieldInfo ImageInfoListField
            {
                get
                {
                    // Get the static field used to maintain the private internal
                    // collection of weak references for all images with the 
                    // ImageAnimator's status. Since this is an internal static
                    // field, we have to look it up by name and use the appropriate 
                    // binding flags to make sure we don't depend on building publib. 
                    // Depending on the runtime the field name may or may not carry
                    // a prefix so we need to account for that.
                    if ( s_imageInfoListField == null )
                        s_imageInfoListField = FindFieldInfo( ImageAnimatorType, new string[] { "imageInfoList", "_imageInfoList", "s_imageInfoList" }, BindingFlags.Static | BindingFlags.NonPublic, "imageInfoList" );

                    return s_imageInfoListField;
                }
            }
            #endregion //ImageInfoListField

            #region ImageField
            private static FieldInfo ImageField
            {
                get
                {
                    // Get the internal ImageInfo.Image field - we need to look
                    // it up by name as we do the other internal fields because 
                    // the ImageInfo class is internal.
                    if (s_imageField == null)
                        s_imageField = FindFieldInfo(ImageInfoType, new string[] { "image", "_image" }, BindingFlags.Instance | BindingFlags.NonPublic, "mage");

                    return s_imageField;
                }
            }
            #endregion //ImageField

            #region FrameCountField
            private static FieldInfo FrameCountField
            {
                get
                {
                    // Get the internal ImageInfo.FrameCount field - we need to look
                    // it up by name as we do the other internal fields because 
                    // the ImageInfo class is internal.
                    if ( s_frameCountField == null )
                        s_frameCountField = FindFieldInfo( ImageInfoType, new string[] { "frameCount", "_frameCount" }, BindingFlags.Instance | BindingFlags.NonPublic, "rameCount" );

                    return s_frameCountField;
                }
            }
            #endregion //FrameCountField

            #region FrameField
            private static FieldInfo FrameField
            {
                get
                {
                    // Get the internal ImageInfo.Frame field - we need to look
                    // it up by name as we do the other internal fields because 
                    // the ImageInfo class is internal.
                    if ( s_frameField == null )
                        s_frameField = FindFieldInfo( ImageInfoType, new string[] { "frame", "_frame" }, BindingFlags.Instance | BindingFlags.NonPublic, "rame" );

                    return s_frameField;
                }
            }
            #endregion //FrameField

            #endregion //Reflection Stuff
            
            #endregion //Properties

            #region Methods

            #region BumpActiveFrame
            /// <summary>
            /// Increments the frame index (ActiveFrame)
            /// </summary>
            private void BumpActiveFrame()
            {
                // One tick is swallowed right after an explicit SetFrame, so the frame that was
                // set is the one drawn.
                if (this.ignoreNextBump)
                {
                    this.ignoreNextBump = false;
                    return;
                }

                // Wraps around; for example, frame 4 of 5 goes to 0. A zero FrameCount leaves the
                // frame where it is.
                if (this.FrameCount != 0)
                    this.ActiveFrame = (this.ActiveFrame + 1) % this.FrameCount;
            }
            #endregion //BumpActiveFrame

            #region BumpFrameAndInvalidateElements
            internal void BumpFrameAndInvalidateElements()
            {
                this.BumpActiveFrame();
                this.InvalidateElements(false);
                this.InvalidateElements(true);
            }
            #endregion //BumpFrameAndInvalidateElements

            #region FindFieldInfo
            /// <summary>
            /// Exact names are tried first; then the first field whose name ends with the fallback
            /// suffix is used. A null or empty suffix turns the fallback off, and null is returned
            /// when nothing matches.
            /// </summary>
            private static FieldInfo FindFieldInfo(Type type, string[] fieldNames, BindingFlags bindingAttr, string fallbackEndWithString)
            {
                foreach (string fieldName in fieldNames)
                {
                    FieldInfo info = type.GetField(fieldName, bindingAttr);
                    if (info != null)
                        return info;
                }

                if (!string.IsNullOrEmpty(fallbackEndWithString))
                {
                    FieldInfo[] allFields = type.GetFields(bindingAttr);
                    
                    foreach (FieldInfo allField in allFields)
                    {
                        if (allField.Name.EndsWith(fallbackEndWithString))
                            return allField;
                    }
                }

                return null;
            }
            #endregion //FindFieldInfo

            #region HasMappedElements
            /// <summary>
            /// Returns true if any of the elements have been mapped to the image.
            /// </summary>
            /// <param name="enabledElementsOnly">If true only enabled elements will be counted</param>
            internal bool HasMappedElements(bool enabledElementsOnly = false)
            {
                return this.HasMappedElementsHelper(false, enabledElementsOnly)
                    || this.HasMappedElementsHelper(true, enabledElementsOnly);
            }

            private bool HasMappedElementsHelper(bool backgroundImage, bool enabledElementsOnly)
            {
                List<UIElement> list = backgroundImage ? this.imageBackgroundElements : this.imageElements;

                if (null == list)
                    return false;

                if (enabledElementsOnly)
                    return list.Where(element => element.Enabled).Any();

                return list.Count > 0;
            }
            #endregion //HasMappedElements

            #region InvalidateElements

            private void InvalidateElements(bool isBackground)
            {
                List<UIElement> toUnmap = null;

                List<UIElement> list = isBackground ? this.imageBackgroundElements : this.imageElements;

                if (list == null)
                    return;

                foreach (UIElement element in list)
                {
                    /* Because AnimatedImageSynchronizationElements and AppStyling UIE's (ControlUIE and up) 
                     * are not parented in order to support pseduo styling, they need to be tracked explicitly.
                     * That is, if they are enabled, have a control context and the control is not dispoesed of
                     * they are valid AnimatedImageSynchronizationElements, otherwise they should be unmapped. */
                    if (!(element is ControlUIElementBase)
                        && !(element is AnimatedImageManager.AnimatedImageSynchronizationElement)
                        && element.Parent == null
                        || (element.Control == null || element.Control.IsDisposed))
                    {
                        if (toUnmap == null)
                            toUnmap = new List<UIElement> { element };
                        else
                            toUnmap.Add(element);
                    }
                    else
                    {
                        element.Invalidate();
                    }
                }

                // Removed after the loop, because UnhookHelper changes the list being enumerated.
                if (toUnmap != null)
                {
                    foreach (UIElement element in toUnmap)
                        AnimatedImageManager.UnhookHelper(null, element, isBackground);
                }
            }
            #endregion //InvalidateElements

            #region IsElementMapped
            internal bool IsElementMapped(UIElement element, bool isBackgroundImage)
            {
                var list = isBackgroundImage
                    ? this.imageBackgroundElements
                    : this.imageElements;

                return list != null && list.Contains(element);
            }
            #endregion //IsElementMapped

            #region MapElement
            internal void MapElement(UIElement element, bool isBackgroundImage)
            {
                List<UIElement> list = null;
                if (isBackgroundImage)
                {
                    if (this.imageBackgroundElements == null)
                    {
                        this.imageBackgroundElements = new List<UIElement>();
                    }
                    list = this.imageBackgroundElements;
                }
                else
                {
                    if (this.imageElements == null)
                    {
                        this.imageElements = new List<UIElement>();
                    }
                    list = this.imageElements;
                }

                // Never true after the branches above; the list always exists by this point.
                if (list == null)
                    list = new List<UIElement>();

                // Duplicate adds are ignored, so each element appears at most once per role.
                if (!list.Contains( element ) )
                    list.Add(element);
            }
            #endregion //MapElement

            #region UnmapElement
            internal void UnmapElement(UIElement element, bool isBackgroundImage)
            {
                var list = isBackgroundImage
                    ? this.imageBackgroundElements
                    : this.imageElements;

                if (null == list)
                    return;

                list.Remove(element);
            }
            #endregion //UnmapElement

            #region Resume
            internal bool Resume()
            {
                if (this.IsSuspended)
                {
                    this.IsSuspended = false;
                    // The frame moves one step past where it was suspended, and the animator is
                    // then moved to it; this returns false if the ImageInfo is gone.
                    this.BumpActiveFrame();
                    return this.SetFrame(this.ActiveFrame);
                }

                return true;
            }
            #endregion //Resume

            #region SetFrame
            /// <summary>
            /// Attempts to set the current frame of the animation.
            /// </summary>
            /// <param name="frameNumber">The frame to set.</param>
            /// <returns>False if the Image animation has been disposed.</returns>
            internal bool SetFrame(int frameNumber)
            {
                if (imageInfoRef == null || !this.imageInfoRef.IsAlive)
                    return false;

                // Clamped into range; for example, 7 with 5 frames becomes 4, and a frame count of
                // 0 gives 0.
                if (frameNumber < 0)
                    frameNumber = 0;
                else if (frameNumber >= this.FrameCount)
                    frameNumber = Math.Max(0, this.FrameCount - 1);

                this.ignoreNextBump = true;

                // Writes through the ImageInfo's public Frame property rather than the raw field
                // found above.
                PropertyInfo pi = AnimatedImageManager.AnimationInfo.ImageInfoType.GetProperty("Frame", BindingFlags.Instance | BindingFlags.Public);
                pi.SetValue(this.imageInfoRef.Target, frameNumber, null);

                this.ActiveFrame = frameNumber;
                return true;
            }
            #endregion //SetFrame

            #region VerifyInitialized
            internal bool VerifyInitialized(Image image)
            {
                if (this.IsTargetAlive)
                    return true;

                FieldInfo imageInfoListField = ImageInfoListField;
                FieldInfo imageField = ImageField;
                FieldInfo frameCountField = FrameCountField;
                FieldInfo frameField = FrameField;

                if (imageInfoListField == null || imageField == null || frameCountField == null || frameField == null )
                    return false;

                // The ImageInfo class uses a weak reference wrapper to keep track of its image and  
                // is used internally to determine whether a GIF should be animated. It's 
                // "FrameDimensionList.Time" returns a private variable called _imageInfoList
                // that is a runtime list that contains all the ImageInfo's and we have to iterate 
                // it to find the ImageInfo associated with this particular GIF.
                IEnumerable imageInfoList = imageInfoListField.GetValue(null) as IEnumerable;

                // Since the list is simply a write only List<WeakReference> and there are only
                // add operations, we can safetly get the list of current items as a T[] array
                // in order to enumerute it without locking the ImagesLock
                FieldInfo itemsField = FindFieldInfo(imageInfoList.GetType(), new string[] { "_items", "items" }, BindingFlags.Instance | BindingFlags.NonPublic, null);
                IEnumerable imageInfoArray = itemsField.GetValue(imageInfoList) as IEnumerable;

                // Defaults are one frame at index 0 if no match is found.
                this.FrameCount = 1;
                this.ActiveFrame = 0;

                // walk thru the ImageInfo objects and see if any ImageInfo that has  
                // a weak reference to us (we will never match if we are using System.Drawing)
                // and is not null
                foreach (object imageInfo in imageInfoArray)
                {
                    
                    // Compares by reference, so only the exact Image instance passed to Animate
                    // will match.
                    if (imageInfo != null && imageField.GetValue(imageInfo) == image )
                    {
                        // Get the FrameCount and ActiveFrame from each match. Actually this is a hack sine the 
                        // spec sort of allows multiple images of different dimensions to be in the same image. 
                        // We're keeping it simple here. Keeping track of the frame counter is necessary because 
                        // after creating the smaller graphics that are based upoin the region of the original, 
                        // we will no longer be in sync with the original image. The large image may call the
                        // handler and when it is invalidated, it will paint with the smaller image possible not
                        // caught up and vice-versa (if we are suspended and not animating)
                        this.FrameCount = (int)frameCountField.GetValue(imageInfo);
                        this.ActiveFrame = (int)frameField.GetValue(imageInfo);

                        // Held weakly so the animator can still release its entry; IsTargetAlive
                        // then reports false and the info is looked up again.
                        this.imageInfoRef = new WeakReference(imageInfo);
                        return true;
                    }
                }

                return false;
            }
            #endregion //VerifyInitialized
            #endregion //Methods
        }

        /// <summary>
        /// Used just when there is no owning element
        /// </summary>
        internal class AnimatedImageSynchronizationElement : UIElement
        {
            #region Constructor
            public AnimatedImageSynchronizationElement(Control owner)
            {
                this.PrimaryContext = owner;
            }
            #endregion //Constructor

            #region Base Class Overrides

            #region Control
            public override Control Control
            {
                get
                {
                    return this.GetContext() as Control;
                }
            }
            #endregion //Control

            #region Dispose

            public override void Dispose()
            {
                base.Dispose();

                // unhook from the control
                this.PrimaryContext = null;
            }
            #endregion //Dispose

            #region Invalidate
            /// <summary>
            /// Redraws the whole owning control, and only once its handle exists.
            /// </summary>
            public override void Invalidate()
            {
                Control control = this.Control;

                // if we're running, invalidate the control
                if (null != control && control.IsHandleCreated)
                    control.Invalidate();
            }
            #endregion //Invalidate

            #endregion //Base Class Overrides
        }

        private class AnimatedImageThreadSynchronizer
        {
            private SynchronizationContext synchronizationContext;

            internal AnimatedImageThreadSynchronizer()
            {
                this.synchronizationContext = SynchronizationContext.Current;
            }

            public void OnFrameChanged(object sender, EventArgs e)
            {
                // ImageAnimator raises frame changes on its own worker thread; posting to the
                // context captured at construction moves the handling onto the thread that owns
                // these thread-static maps and the UI elements. The context is read once, when the
                // handler is first built on this thread, so the first animation must start on a
                // thread that has a synchronization context.
                this.synchronizationContext.Post(delegate(object originalSender)
                {
                    AnimatedImageManager.OnFrameChanged(originalSender, EventArgs.Empty);
                },
                sender);
            }
        }

        #endregion //Nested Types
    }
}
