/*
 * Declares what a platform view must provide to an expansion panel model. The model is passed in
 * through InitializeModel, and the header, outer and inner content areas and content grid are
 * handed over as untyped objects. The view then builds key-frame animation effects for the
 * caption, description, header background and content areas.
 */
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal delegate void DrillDownRequestedEventHandler(object sender, DrillDownRequestedEventArgs e);

	internal interface IExpansionPanelView
	{
		/// <summary>
		/// Each Create...AnimationEffect method gets its timing from the caller, so the view only
		/// builds the effect and does not choose its duration.
		/// </summary>
		AnimationKeyFrameEffect CreateCaptionTextAnimationEffect(AnimationKeyFrameEffectTiming timing);
		
		void EnsureAnimationFactory();
		
		void ProvideHeader(object expansionPanelHeader);

		void VerifyUI();

		AnimationKeyFrameEffect CreateDescriptionTextAnimationEffect(AnimationKeyFrameEffectTiming timing);

		AnimationKeyFrameEffect CreateHeaderBackgroundAnimationEffect(AnimationKeyFrameEffectTiming timing);

		double GetInnerContentAreaHeight();

		AnimationKeyFrameEffect CreateInnerAnimationEffect(AnimationKeyFrameEffectTiming timing);

		AnimationKeyFrameEffect CreateOuterAnimationEffect(AnimationKeyFrameEffectTiming timing);

		void ProvideContentAreaOuter(object expansionPanelContentAreaOuter);

		void ProvideContentAreaInner(object expansionPanelContentAreaInner);

		void OnContainerProvided(object contentGrid);

		void InitializeModel(ExpansionPanel model);
	}
}
