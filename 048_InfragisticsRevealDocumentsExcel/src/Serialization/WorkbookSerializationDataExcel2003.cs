using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Excel.Serialization.BIFF8;
using Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords;

namespace Infragistics.Reveal.Documents.Excel.Serialization
{
	/// <summary>
	/// Default workbook save data
	/// </summary>
	internal struct WorkbookSerializationDataExcel2003
	{
		#region constants

		// set to true for a simple trace output to the console window
		public const bool DebugWriteLoadedCellValues = false;

		// write the records to the console window
		public const bool DebugWriteRecords = false;

		// write the full records to the console window
		public const bool DebugWriteFullRecords = false;

		public const int DefaultCellFormatXfId = 15;

		#endregion // constants

		#region Fields

		/// <summary>
		/// These are created once per workbook so frequent cell records do not allocate a new
		/// object each time.
		/// </summary>
		private readonly BOOLERRRecord _boolerrRecord;
		private readonly BLANKRecord _blankRecord;
		private readonly LABELSSTRecord _labelsstRecord;
		private readonly FORMULARecord _formulaRecord;
		private readonly NUMBERRecord _numberRecord;
		private readonly RKRecord _rkRecord;
		private readonly ROWRecord _rowRecord;

		public readonly ContextStack ContextStack;
		public Biff8RecordStream CurrentRecordStream;
		public readonly List<WorksheetCellFormatData> Formats;
		public readonly List<ImageHolder> Images;

		public readonly SeekableBufferedStream WorkbookStream;
		public byte[] XfRecordData;

		public WorkbookSerializationDataExcel2003(Stream workbookStream)
		{
			this.ContextStack = new ContextStack();
			this.CurrentRecordStream = null;
			this.Formats = new List<WorksheetCellFormatData>();
			this.Images = new List<ImageHolder>();
			// Wraps the incoming stream so that the position can be moved back when XF data is
			// cached.
			this.WorkbookStream = new SeekableBufferedStream(workbookStream);
			this.XfRecordData = null;

			this._boolerrRecord = new BOOLERRRecord();
			this._blankRecord = new BLANKRecord();
			this._labelsstRecord = new LABELSSTRecord();
			this._formulaRecord = new FORMULARecord();
			this._numberRecord = new NUMBERRecord();
			this._rkRecord = new RKRecord();
			this._rowRecord = new ROWRecord();
		}

		#endregion // Fields

		#region Methods

		/// <summary>
		/// Copies the body of every XF record between the given start and the current position into
		/// one contiguous array of 20 byte entries, with headers stripped.
		/// </summary>
		public void CacheXFRecordData( long xfRecordsStart )
		{
			long lastPosition = this.WorkbookStream.Position;

			try
			{
				// The XF records must be the last thing read, so that the current position marks
				// their end. If the position is before the start, the size is negative and the
				// array allocation throws.
				int totalXFDataSize = ( int ) ( this.WorkbookStream.Position - xfRecordsStart );
				byte[] xfRecordsData = new byte[ totalXFDataSize ];

				this.WorkbookStream.Position = xfRecordsStart;
				this.WorkbookStream.Read( xfRecordsData, 0, xfRecordsData.Length );

				// Each raw XF record is taken as 24 bytes: a 4 byte header plus 20 bytes of data.
				// For example, 48 bytes read give 2 items and a 40 byte cache; leftover bytes
				// short of 24 are dropped.
				int xfItemsCount = xfRecordsData.Length / 24;
				this.XfRecordData = new byte[ xfItemsCount * 20 ];

				for ( int i = 0; i < xfItemsCount; i++ )
				{
					// +4 since we skip the 4 byte record header
					int sourceIndex = i * 24 + 4;
					int destinationIndex = i * 20;

					Buffer.BlockCopy( xfRecordsData, sourceIndex, this.XfRecordData, destinationIndex, 20 );
				}
			}
			finally
			{
				// Restores the read position even if the copy throws, so record parsing resumes
				// where it left off.
				this.WorkbookStream.Position = lastPosition;
			}
		}

		/// <summary>
		/// Cell and row records come from one instance each that is reused for every occurrence, so
		/// a returned record must not be kept past the handling of the current record. Other types
		/// go to the shared record lookup.
		/// </summary>
		public Biff8RecordBase GetBiffRecord( BIFF8RecordType type )
		{
			switch ( type )
			{
				case BIFF8RecordType.BOOLERR:
					return this._boolerrRecord;

				case BIFF8RecordType.BLANK:
					return this._blankRecord;

				case BIFF8RecordType.LABELSST:
					return this._labelsstRecord;

				case BIFF8RecordType.FORMULA:
					return this._formulaRecord;

				case BIFF8RecordType.NUMBER:
					return this._numberRecord;

				case BIFF8RecordType.RK:
					return this._rkRecord;

				case BIFF8RecordType.ROW:
					return this._rowRecord;

				default:
					return ( Biff8RecordBase )BiffRecordBase<BIFF8RecordType, WorkbookLoadManagerExcel2003, WorkbookSaveManagerExcel2003>.GetBiffRecord( type, Biff8RecordBase.CreateBiffRecordCallback );
			}
		}
		#endregion // Methods

		#region Inner classes

		/// <summary>
		/// Encapsulates the drawing and the reference count
		/// </summary>
		public class ImageHolder
		{
			#region Constructor
			/// <summary>
			/// Creates a new instance of the <see cref="ImageHolder"/> class
			/// </summary>
			/// <param name="image"></param>
			/// <param name="referenceCount"></param>
			public ImageHolder( Image image, uint referenceCount = 1 )
			{
				this.Image = image;
				// Defaults to one, counting the reference that created the holder.
				this.ReferenceCount = referenceCount;
			}
			#endregion // Constructor

			#region Base class overrides

			#region Equals
			/// <summary>
			/// Deferred to the image
			/// </summary>
			/// <param name="obj"></param>
			/// <returns></returns>
			public override bool Equals( object obj )
			{
				// Two holders are equal when their images are equal, regardless of reference
				// count, so a list lookup can find an existing holder for the same image.
				ImageHolder holder = obj as ImageHolder;
				return holder != null && this.Image.Equals( holder.Image );
			}
			#endregion // Equals

			#region GetHashCode
			/// <summary>
			/// Deferred to the image
			/// </summary>
			/// <returns></returns>
			public override int GetHashCode()
			{
				return this.Image.GetHashCode();
			}
			#endregion // GetHashCode
			#endregion // Base class overrides

			#region Properties
			/// <summary>
			/// Gets the image of this holder
			/// </summary>
			public Image Image
			{
				get;
				private set;
			}

			/// <summary>
			/// Gets/sets the image reference count for this image holder
			/// </summary>
			public uint ReferenceCount
			{
				get;
				set;
			}
			#endregion // Properties
		}
		#endregion // Inner classes

	}
}
