/*
 * Base for the animators the grid layout engine installs during inserts, removals and row updates;
 * the engine calls these hooks while laying out and calls Finished when the animation ends. By
 * default new cells appear at their target frame and removed cells are collected for the engine to
 * recycle afterwards. Scroll positions follow the grid unless DontAjustScrollPositions keeps the
 * previous offset.
 */
using System;

namespace Infragistics
{

	public abstract class CPGridViewCellAnimator
	{
		// MEMBERS
		public ExecutionBlock CompletionBlock;
		public bool DontAjustScrollPositions { get; set; }
		public bool RefreshVisibleCellsAfterAnimation;
		public CPList CellsBeingRemoved;
		public double DifferenceInVerticalScrollPosition;
		public double DifferenceInHorizontalScrollPosition;
		protected CPList PathsBeingAdded;
		/// <summary>
		/// -1 lets the engine use the theme's animation duration.
		/// </summary>
		private double _duration = -1;

		/// <summary>
		/// The engine stores the previous offset minus the returned one in
		/// DifferenceInVerticalScrollPosition.
		/// </summary>
		public virtual double AdjustVerticalScrollPosition( CPGridViewLayoutEngine engine, CPGridView grid, double prevContentOffsetY )
		{
			if ( this.DontAjustScrollPositions )
			{
				return prevContentOffsetY;
			}

			return grid.GetContentOffsetY();
		}

		public virtual double AdjustHorizontalScrollPosition( CPGridViewLayoutEngine engine,
															  CPGridView grid,
															  double prevContentOffsetX )
		{
			if ( this.DontAjustScrollPositions )
			{
				return prevContentOffsetX;
			}

			return grid.GetContentOffsetX();
		}

		public double Duration
		{
			get { return _duration; }
			set { _duration = value; }
		}

		public virtual void MeasureNewCellToLocation( CPGridViewLayoutEngine engine, CPGridViewCellBase cell )
		{
			engine.MeasureCell( cell, (Double)( cell.FrameX ), (Double)( cell.FrameY ), (Double)( cell.FrameW ), (Double)( cell.FrameH ) );
		}

		public virtual void AddCellBeingRemoved( CPGridViewLayoutEngine engine, CPGridViewCellBase cell )
		{
			if ( this.CellsBeingRemoved == null )
			{
				this.CellsBeingRemoved = new CPList();
			}

			this.CellsBeingRemoved.Add( cell );
		}

		public virtual void AddPathBeingInserted( CPGridViewLayoutEngine engine, CPRowPath path )
		{
			if ( this.PathsBeingAdded == null )
			{
				this.PathsBeingAdded = new CPList();
			}

			this.PathsBeingAdded.Add( path );
		}

		/// <summary>
		/// Empty by default, so existing cells keep their old on-screen frame and animate to the
		/// frame the engine stored.
		/// </summary>
		public virtual void AdjustExistingCellBeingLayedOut( CPGridViewLayoutEngine engine, CPGridViewCellBase cell, double prevX, double prevY, double prevW, double prevH )
		{
		}

		public virtual void Finished()
		{
			if ( this.CompletionBlock != null )
			{
				this.CompletionBlock();
			}
		}

	}

}
