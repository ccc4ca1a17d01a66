/*
 * Implements IDetectsCollisions with one shared instance whose TryAdd accepts every rectangle and
 * whose Clear does nothing, so callers never see a collision.
 */
using System.Collections.Generic;
using Infragistics.Reveal.Controls.Charts.Util;
using System.Windows;

namespace Infragistics.Reveal.Controls.Charts
{
	/// <summary>
	/// Provides no collision avoidance.
	/// </summary>
	internal class NonCollisionAvoider : IDetectsCollisions
	{
		private static NonCollisionAvoider _instance;

		#region Constructor

		private NonCollisionAvoider()
		{
		}

		#endregion // Constructor

		#region Instance

		/// <summary>
		/// Created on first read and reused afterwards.
		/// </summary>
		internal static NonCollisionAvoider Instance
		{
			get
			{
				if (_instance == null)
				{
					_instance = new NonCollisionAvoider();
				}
				return _instance;
			}
		}

		#endregion // Instance

		#region IDetectsCollisions Members

		void IDetectsCollisions.Clear()
		{
		}

		bool IDetectsCollisions.TryAdd(Rect rc)
		{
			// The rectangle is never recorded, so every later call also succeeds.
			return true;
		}

		#endregion
	}
}
