/*
 * Extends ScrollInfo so that every ScrollTo offset first passes through the subclass's
 * VerifyRange, unless range changes are suspended. Suspend and resume calls nest through a counter
 * and must be paired. The first suspend records the pre-scroll value or the current Offset and
 * raises an IsRangeChangeSuspended change; the last resume clears that value, raises the change
 * again and runs VerifyRange on the current Offset.
 */
namespace Infragistics.Controls.Primitives
{
	internal abstract class ExtendedRangeScrollInfo : ScrollInfo
	{
		private int _suspendRangeChangeCount;
		private double? _suspendRangeOffset;

		protected abstract double VerifyRange(double newOffset);

		internal override void ScrollTo(double newOffset)
		{
			if (!this.IsRangeChangeSuspended)
				newOffset = this.VerifyRange(newOffset);

			base.ScrollTo(newOffset);
		}

		public bool IsRangeChangeSuspended
		{
			get { return this._suspendRangeChangeCount > 0; }
		}

        internal double? SuspendRangeOffset
		{
            get { return this._suspendRangeOffset; }
		}

		internal void ResumeRangeChange()
		{
			this._suspendRangeChangeCount--;

			if (this._suspendRangeChangeCount == 0)
			{
				this._suspendRangeOffset = null;
				this.OnPropertyChanged("IsRangeChangeSuspended");
				this.VerifyRange(this.Offset);
			}
		}

		protected internal virtual void SetTouchScrollOffet(double newOffset)
		{
			this.Offset = newOffset;
		}

		internal void SuspendRangeChange(double? preScrollValue = null)
		{
			this._suspendRangeChangeCount++;

			if (this._suspendRangeChangeCount == 1)
			{
				this._suspendRangeOffset = preScrollValue.HasValue ? preScrollValue.Value : this.Offset;
				this.OnPropertyChanged("IsRangeChangeSuspended");
			}
		}
	}
}
