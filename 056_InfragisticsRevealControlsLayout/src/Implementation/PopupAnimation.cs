/*
 * Groups several key-frame animations so they play, cancel, reverse and commit styles as one. Play
 * clears the cancel flag and the finish counter, then starts each animation and attaches a
 * continuation to its Finished task. When the finish count equals the list size, InProgress is
 * cleared and the callback receives whether Cancel was called.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows;
using System.Windows.Automation.Peers;
using System.Windows.Controls;
using System.Windows.Controls.Primitives;

namespace Infragistics.Reveal.Controls.Layouts.Implementation
{
	internal class PopupAnimation
	{
		private int _completedCount = 0;
		private bool _isCanceled = false;

		public bool InProgress { get; set; }
		public System.Collections.Generic.List<IKeyFrameAnimation> Animations { get; private set; }
		
		public PopupAnimation()
		{
			this.Animations = new List<IKeyFrameAnimation>();
		}

		/// <summary>
		/// Writes each frame's values straight to the target through the accessor whose effect
		/// property matches. Later frames overwrite earlier ones, so the last frame's values
		/// remain. Every entry must be a KeyFrameAnimationDirect or the cast throws.
		/// </summary>
		private void CommitFinalStyles()
		{
			for (int i = 0; i < this.Animations.Count; i++)
			{
				var animation = (KeyFrameAnimationDirect)this.Animations[i];

				for (int j = 0; j < animation.Effect.Frames.Length; j++)
				{
					for (int k = 0; k < animation.Effect.Frames[j].Properties.Length; k++)
					{
						UIElementPropertyId pId = animation.Effect.Frames[j].Properties[k].PropertyId;

						for (int l = 0; l < animation.Effect.EffectProperties.Length; l++)
						{
							if (animation.Effect.EffectProperties[l] == pId)
							{
								animation.Effect.EffectPropertyAccessors[l].SetValue(animation.Effect.Target, animation.Effect.Frames[j].Properties[k].Value);
							}
						}
					}
				}
			}
		}

		public void Play(Action<bool> completedAction)
		{
			_isCanceled = false;
			_completedCount = 0;
			this.InProgress = true;

			for (int i = 0; i < this.Animations.Count; i++)
			{
				this.Animations[i].Play();
				// Continuations are scheduled on the caller's synchronization context, so the
				// counter is updated there. FromCurrentSynchronizationContext throws if no context
				// is present.
				this.Animations[i].Finished.ContinueWith(t =>
				{
					_completedCount++;
					// With an empty list no continuation is attached, so the callback is never
					// invoked and InProgress stays true.
					if (_completedCount == this.Animations.Count && completedAction != null)
					{
						this.InProgress = false;
						completedAction(_isCanceled);
					}
				}, System.Threading.Tasks.TaskScheduler.FromCurrentSynchronizationContext());
			}
		}

		public void Cancel()
		{
			// The flag is set before cancelling so that Play's callback reports true once the
			// remaining animations finish.
			_isCanceled = true;
		    for (int i = 0; i < this.Animations.Count; i++)
		    {
		        // Only animations still playing are cancelled; the others are left in their
		        // current state.
		        if (this.Animations[i].PlayState == KeyFrameAnimationPlayState.Playing)
		        {
		            this.Animations[i].Cancel();
		        }
		    }
		}

		public void Reverse()
		{
		    for (int i = 0; i < this.Animations.Count; i++)
		    {
		        this.Animations[i].Reverse();
		    }
		}

		public void CommitStyles()
		{
			for (int i = 0; i < this.Animations.Count; i++)
			{
				this.Animations[i].CommitStyles();
			}
		}       
	}
}
