/*
 * Declares how a Popup model talks to its platform view. The model is passed in through
 * InitializeModel, and content is appended to or removed from the view. The view builds key-frame
 * effects for the popup, its content, its container and the inner and outer areas, and exposes the
 * property ids used for top and left. Placement starts from a rect computed by the view from a
 * direction and an alignment.
 */
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal interface IPopupView
	{
		Size ContentAreaSize { get; }

		AnimationKeyFrameEffect CreateInnerAnimationEffect(AnimationKeyFrameEffectTiming timing);

		void RemovePopupFomPage();

		void VerifyUI();

		void AnimationStarted(double targetHeight);

		AnimationKeyFrameEffect CreateOuterAnimationEffect(AnimationKeyFrameEffectTiming timing);

		AnimationKeyFrameEffect CreateEffectForPopup(AnimationKeyFrameEffectTiming timing);
		
		AnimationKeyFrameEffect CreateEffectForContent(AnimationKeyFrameEffectTiming timing);
		
		AnimationKeyFrameEffect CreateEffectForContainer(AnimationKeyFrameEffectTiming timing);
		
		UIElementPropertyId GetPopupTopProperty();

		UIElementPropertyId GetPopupLeftProperty();

		void PrepareForShowAnimation();

		/// <summary>
		/// This overload places the popup around an exclusion rect; the next one places it from a
		/// target object.
		/// </summary>
		Rect InitializePopupRect(Rect exclusionRect, PopupDirection popupDirection, PopupAlignment popupAlignment);

		Rect InitializePopupRect(object target, PopupDirection popupDirection, PopupAlignment popupAlignment);

		/// <summary>
		/// Both animation info structs are passed by ref, so the view can write its
		/// end-of-animation values back into the caller's copies.
		/// </summary>
		void AnimationEnded(ref Popup.OuterAnimationInfo outerAnimationInfo, ref Popup.InnerAnimationInfo innerAnimationInfo);

		void AppendPopupContent(object content);

		void EnsureAnimationFactory();

		void NotifyContentSizeChanged();

		void InitializeModel(Popup model);

		void RemovePopupContent(object content);

		void SetIsHitTestVisible(bool visible);
		
		void SetIsFocusable(bool focusable);

		bool Contains(object element);

		void OnContainerProvided(object contentGrid);

	}
}
