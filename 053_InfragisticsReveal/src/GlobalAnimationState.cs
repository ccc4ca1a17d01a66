using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;
using Infragistics.Reveal.Controls;

namespace Infragistics.Reveal
{
	public class GlobalAnimationState
	{
		/// <summary>
		/// ThreadStatic gives each thread its own state, so counts and queued actions never cross
		/// threads.
		/// </summary>
		[ThreadStatic] private static GlobalAnimationState _instance;
		private VersionQueueHelper _animationIdleQueue = new VersionQueueHelper();
		private int _runningAnimationCount;
		private IExecutionContext _executionContext;
		private bool _idleCheckQueued;

		private GlobalAnimationState()
		{
		}

		/// <summary>
		/// Returns the singleton instance for the current thread.
		/// </summary>
		public static GlobalAnimationState Instance
		{
			get
			{
				if (_instance == null)
					_instance = new GlobalAnimationState();

				return _instance;
			}
		}
		public void SetExecutionContext(IExecutionContext executionContext)
		{
			_executionContext = executionContext;
			_animationIdleQueue.SetExecutionContext(executionContext);
		}
		private IExecutionContext GetExecutionContext()
		{
			if (_executionContext != null)
				return _executionContext;
			else
				return null;
		}
		public void NotifyAnimationStart()
		{
			this._runningAnimationCount++;
		}
		public void NotifyAnimationEnd()
		{
			// Surplus end notifications are ignored, and the count never drops below zero.
			if (this._runningAnimationCount > 0)
				this._runningAnimationCount--;
			if (this._runningAnimationCount <= 0)
			{
				this._runningAnimationCount = 0;
				QueueIdleCheck();
			}
		}
		private void QueueIdleCheck()
		{
			// At most one idle check is pending at a time.
			if (_idleCheckQueued)
				return;
            var executionContext = GetExecutionContext();
			// Without an execution context, the queue is advanced at once instead of deferred.
			if (executionContext == null)
			{
				_animationIdleQueue.Increment();
				return;
			}
			// The check runs later and rechecks the count, so an animation started in the meantime
			// keeps queued work waiting.
			executionContext.ExecuteDelayed(IdleCheck, 0);
			_idleCheckQueued = true;
		}

		[Weak]
		private void IdleCheck()
		{
			if (this._runningAnimationCount <= 0)
			{
				this._runningAnimationCount = 0;
				_animationIdleQueue.Increment();
			}
			// This is cleared even when animations restarted, so the next end notification can
			// queue a fresh check.
			_idleCheckQueued = false;
		}

		/// <summary>
		/// Queues the supplied Action so that it only occurs once the running animations (if any) have completed.
		/// </summary>
		/// <param name="action">Action to be executed after the running animations are complete.</param>
		/// <param name="version">The version that this queue item should be associated with.</param>
		[BlazorSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		public void QueueForAnimationIdle(Action action, int version)
		{
			_animationIdleQueue.Queue(action, version);
		}
		/// <summary>
		/// Queues the supplied Action so that it only occurs once the running animations (if any) have completed.
		/// </summary>
		/// <param name="action">Action to be executed after the running animations are complete.</param>
		/// <param name="version">The version that this queue item should be associated with.</param>
		/// <param name="timeout">The timeout for this queue item.</param>
		[BlazorSuppressWidgetMember]
		[JAVASuppressWidgetMember]
		[SwiftSuppressWidgetMember]
		public void QueueForAnimationIdleWithTimeout(Action<bool> action, int version, int timeout)
		{
			_animationIdleQueue.Queue(action, version, timeout);
		}
		/// <summary>
		/// Gets the animation-idle version number.
		/// </summary>
		/// <returns>The animation-idle version number.</returns>
		public int GetAnimationIdleVersionNumber()
		{
			return _animationIdleQueue.GetVersion();
		}
		/// <summary>
		/// Returns true iff an animation is running.
		/// </summary>
		/// <returns><c>true</c> iff an animation is currently running.</returns>
		public bool IsAnimationActive()
		{
			return _runningAnimationCount > 0;
		}
	}
}
