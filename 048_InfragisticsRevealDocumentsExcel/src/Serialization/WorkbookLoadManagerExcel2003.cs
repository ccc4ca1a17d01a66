/*
 * Reads a legacy binary (BIFF8) workbook out of a compound storage file into a Workbook, one
 * record at a time. The static constructor registers LoadBIFF8File as the workbook's BIFF8 loader.
 * LoadBIFF8File opens the storage, reads the summary streams, finds the workbook stream and runs
 * an instance of this manager over it; LoadAllRecords then hands each record to its handler,
 * chaining asynchronous handlers recursively, and resolves shape ids and conditional formats at
 * the end. Formula bytes become postfix tokens through per-thread visitor instances, and name
 * tokens are resolved at once or cached until OnAfterLoadGlobalSettings marks every name as
 * loaded. Font, XF and style records are queued and replayed in a fixed order by
 * VerifyFormatsLoaded, which then loads any deferred shared-string records.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows;
using Infragistics;
using Infragistics.Reveal.Documents.Core;
using Infragistics.Reveal.Documents.Core.MsoCrypto;
using Infragistics.Reveal.Documents.Core.Packaging;
using Infragistics.Reveal.Documents.Core.StructuredStorage;
using Infragistics.Reveal.Documents.Core.StructuredStorage.FileTypes;
using Infragistics.Reveal.Documents.Excel;
using Infragistics.Reveal.Documents.Excel.CalcEngine;
using Infragistics.Reveal.Documents.Excel.ConditionalFormatting;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Constants;
using Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens;
using Infragistics.Reveal.Documents.Excel.Serialization.BIFF8;
using Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords;
using Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.OBJRecords;

namespace Infragistics.Reveal.Documents.Excel.Serialization
{
  internal partial class WorkbookLoadManagerExcel2003 : WorkbookLoadManager
  {
    /// <summary>
    /// Stays false until OnAfterLoadGlobalSettings. While it is false, name tokens only record
    /// their name-record index in _indexToNameRecordByNameToken, and FinalizeNamedReference queues
    /// its arguments instead of applying them.
    /// </summary>
    private bool _areAllNamedReferencesLoaded;
    // BUGFIX 33654 - Cache the bounds of shapes within group shapes as WorksheetShape.Bounds setter
    // assumes they are in EMUs. 
    private readonly Dictionary<WorksheetShapeGroup, Rect> _childBoundsInEmusByGroupShape;
    /// <summary>
    /// Style index mapped to the cell formats that belong to that style. It is only handed out
    /// through ChildrenXfsByStyleId and is filled by the record handlers.
    /// </summary>
    private readonly Dictionary<int, List<WorksheetCellFormatData>> _childrenXfsByStyleId;
    /// <summary>
    /// Shared loading state: the workbook stream, the current record stream, the loaded formats,
    /// the images and the cached XF record bytes.
    /// </summary>
    private WorkbookSerializationDataExcel2003 _commonData;
    /// <summary>
    /// Set by PrepareForDataFromExternalWorkbook. PrepareForDataFromExternalWorksheetIndex uses it
    /// to resolve sheet indexes in the records that follow.
    /// </summary>
    private WorkbookReferenceBase _currentExternalWorkbookReference;
    private WorksheetReference _currentExternalWorksheetReference;
    /// <summary>
    /// Single-entry cache used by GetRow. Only the fallback lookup through worksheet.Rows writes to
    /// it.
    /// </summary>
    private WorksheetRow _currentRowForLoadingCellValues;
    /// <summary>
    /// The deferred lists start as null, are created on first access through their public
    /// properties, and are set back to null once VerifyFormatsLoaded has replayed them.
    /// </summary>
    private List<DXFRecordInfo> _deferredDXFRecords;
    /// <summary>
    /// Absolute stream offset of a record whose loading was postponed. VerifyFormatsLoaded loads
    /// the record at that offset and then clears the value.
    /// </summary>
    private long? _deferredExtSstRecordPosition;
    private List<FONTRecordInfo> _deferredFONTRecords;
    private long? _deferredSstRecordPosition;
    private List<STYLEEXTRecordInfo> _deferredSTYLEEXTRecords;
    private List<STYLERecordInfo> _deferredSTYLERecords;
    private List<XFEXTRecordInfo> _deferredXFEXTRecords;
    private List<XFRecordInfo> _deferredXFRecords;
    /// <summary>
    /// Zero-based name-record index for each name token read before all names existed.
    /// ResolveCachedNamedRecordIndexes consumes it, and OnAfterLoadGlobalSettings empties it.
    /// </summary>
    private readonly Dictionary<NameToken, int> _indexToNameRecordByNameToken;
    /// <summary>
    /// Guards VerifyFormatsLoaded against re-entry while its asynchronous tail is still running.
    /// </summary>
    private bool _isVerifyingFormatsLoaded;
    private List<WorksheetCellComment> _loadedComments;
    private List<WorkbookStyle> _loadedStyles;
    private readonly ResolveNamedReferenceVisitor _nameReferenceResolver;
    private readonly IPackageFactory _packageFactory;
    // BUGFIX 33655: The named reference references another named reference
    // whose data is not yet loaded. This list holds all the named references
    // that need to be finalized after all named data has been loaded.
    private List<Tuple<NamedReference, SingleTargetFormula, bool>> _pendingNamedReferencesToBeFinalized;
    /// <summary>
    /// Exposed through PendingSharedFormulaRoots and filled by the record handlers; the same
    /// applies to _sharedFormulasInCurrentWorksheet.
    /// </summary>
    private readonly Dictionary<WorksheetCellAddress, ExcelCalcValue> _pendingSharedFormulaRoots;
    /// <summary>
    /// Window of up to 32 rows anchored at the first row loaded after a clear. Slot i holds the row
    /// whose index is the first row's index plus i.
    /// </summary>
    private WorksheetRow[] _rowsInLoadingBlock;
    private readonly Dictionary<WorksheetCellAddress, Formula> _sharedFormulasInCurrentWorksheet;
    private readonly BinaryReader _workbookStreamReader;
    /// <summary>
    /// Exposed as WorksheetIdsByIndex for the record handlers.
    /// </summary>
    private readonly Dictionary<int, ushort> _worksheetIdsByIndex;
    /// <summary>
    /// Stream offset of the first XF record. LoadCore sets it to -1, and LoadAllRecords sets it
    /// when it meets the first XF record.
    /// </summary>
    private long _xfRecordsStart;
    /// <summary>
    /// Created lazily by GetCFInfo. If it is still null after loading, no conditional-format data
    /// was collected and ProcessLoadedConditionalFormats does nothing.
    /// </summary>
    private Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.WorkbookCFInfo _cfInfo;

    /// <summary>
    /// Get the password for the workbook to use in the encryption stream
    /// </summary>
    public byte[] GetOpenPasswordUnicode()
    {
      // A password set on the workbook takes precedence over the fixed password below.
      if (this.Workbook.HasOpenPassword)
      {
        var openPasswordUnicode = this.Workbook.GetOpenPasswordUnicode();
        return openPasswordUnicode;
      }
      // With no open password, a fixed built-in password string is returned, encoded as UTF-16
      // little-endian bytes.
      return System.Text.Encoding.Unicode.GetBytes( "VelvetSweatshop" );
    }

    #region Constructors

    /// <summary>
    /// Runs when this type is first accessed. Only then is the workbook's BIFF8 load delegate
    /// pointed at LoadBIFF8File.
    /// </summary>
    static WorkbookLoadManagerExcel2003()
    {
      Workbook._LoadBIFF8Func = LoadBIFF8File;
    }

    /// <summary>
    /// The BinaryReader wraps the same stream that _commonData holds, so reads through either one
    /// move the same position.
    /// </summary>
    public WorkbookLoadManagerExcel2003( Workbook workbook, Stream workbookStream, string filePath, WorkbookLoadOptions loadOptions )
      : base( workbook, filePath )
    {
      // PackageFactoryResolved is captured once here and exposed later through PackageFactory.
      _packageFactory = loadOptions.PackageFactoryResolved;
      _childBoundsInEmusByGroupShape = new Dictionary<WorksheetShapeGroup, Rect>();
      _childrenXfsByStyleId = new Dictionary<int, List<WorksheetCellFormatData>>();
      _indexToNameRecordByNameToken = new Dictionary<NameToken, int>();
      _nameReferenceResolver = new ResolveNamedReferenceVisitor( this );
      _pendingSharedFormulaRoots = new Dictionary<WorksheetCellAddress, ExcelCalcValue>();
      _sharedFormulasInCurrentWorksheet = new Dictionary<WorksheetCellAddress, Formula>();
      _worksheetIdsByIndex = new Dictionary<int, ushort>();
      _commonData = new WorkbookSerializationDataExcel2003( workbookStream );
      _workbookStreamReader = new BinaryReader( _commonData.WorkbookStream );
    }

    #endregion // Constructors

    #region Base class member overrides

    /// <summary>
    /// Releases the current record stream first and then the reader. A BinaryReader closes the
    /// stream it wraps by default, and the workbook stream is disposed explicitly afterwards.
    /// </summary>
    protected override void Dispose( bool disposing )
    {
      if ( disposing )
      {
        if ( this.CurrentRecordStream != null )
        {
          this.CurrentRecordStream.Dispose();
          this.CurrentRecordStream = null;
        }
        if ( _workbookStreamReader != null )
          _workbookStreamReader.Close();
        this.WorkbookStream.Dispose();
      }
      base.Dispose( disposing );
    }

    /// <summary>
    /// If fewer than 16 formats have been loaded, for example 10, there is no entry at that index
    /// and the method returns null.
    /// </summary>
    public override WorksheetCellFormatData GetLoadedDefaultCellFormat()
    {
      // Default format is the value at index 15
      if (this.Formats.Count > 15)
        return this.Formats[15];
      return null;
    }

    #endregion // Base class member overrides

    #region Methods

    #region Public methods

    /// <summary>
    /// Called before OnAfterLoadGlobalSettings, it only queues the triple.
    /// OnAfterLoadGlobalSettings sets the flag and then calls this method again for each queued
    /// entry, so the replayed calls take the first branch.
    /// </summary>
    public void FinalizeNamedReference( NamedReference reference, SingleTargetFormula formula, bool hidden )
    {
      if ( _areAllNamedReferencesLoaded )
      {
        // Name tokens inside the formula may still carry cached indexes from before all names were
        // known, so they are resolved before the formula is attached.
        if ( formula != null )
          this.ResolveCachedNamedRecordIndexes( formula );
        reference.SetFormulaInternal( formula, false );
        this.AddInternalNamedReference( reference, hidden );
      }
      else
      {
        if ( _pendingNamedReferencesToBeFinalized == null )
          _pendingNamedReferencesToBeFinalized = new List<Tuple<NamedReference, SingleTargetFormula, bool>>();
        _pendingNamedReferencesToBeFinalized.Add( Tuple.Create( reference, formula, hidden ) );
      }
    }

    /// <summary>
    /// _xfRecordsStart is reset so that LoadAllRecords looks for the first XF record again.
    /// </summary>
    protected override WorkItem LoadCore()
    {
      _xfRecordsStart = -1;
      // Shape ids and conditional formats are processed only after the whole record chain,
      // including every asynchronous record, has completed.
      return LoadAllRecords().Then( () =>
      {
        this.ProcessLoadedShapeIds();
        this.ProcessLoadedConditionalFormats();
      } );
    }

    public override void OnAfterLoadGlobalSettings()
    {
      base.OnAfterLoadGlobalSettings();

      // The flag is set before anything else so that the FinalizeNamedReference replays below, and
      // any later name tokens, resolve immediately instead of being cached.
      _areAllNamedReferencesLoaded = true;

      // Resolve all cached named records refs first

      foreach ( NamedReferenceBase namedReference in this.Workbook.CurrentWorkbookReference.NamedReferences )
      {
        // Formulas of names in the current workbook may contain name tokens that were read before
        // their target names existed.
        if ( namedReference.FormulaInternal != null )
          this.ResolveCachedNamedRecordIndexes( namedReference.FormulaInternal );
      }

      // Process deferred references that reference other references
      if ( _pendingNamedReferencesToBeFinalized != null )
      {
        // Each queued reference is now finalized directly, because the flag is already true. Its
        // formula's cached name indexes are resolved first.
        foreach ( var t in _pendingNamedReferencesToBeFinalized )
          this.FinalizeNamedReference( t.Item1, t.Item2, t.Item3 );
        // Dropping the list means a second call to this method cannot finalize the same references
        // again.
        _pendingNamedReferencesToBeFinalized = null;
      }

      // external workbooks
      if ( this.Workbook.ExternalWorkbooks != null )
      {
        // Names defined for external workbooks may also hold formulas with cached name-token
        // indexes.
        foreach ( WorkbookReferenceBase externalWb in this.Workbook.ExternalWorkbooks.Values )
        {
          foreach ( NamedReferenceBase namedReference in externalWb.NamedReferences )
          {
            if ( namedReference.FormulaInternal != null )
              this.ResolveCachedNamedRecordIndexes( namedReference.FormulaInternal );
          }
        }
      }

      // Once the flag is true, LoadTokenVisitor resolves name tokens directly, so the cached
      // indexes are no longer needed.
      _indexToNameRecordByNameToken.Clear();
    }

    /// <summary>
    /// A group with no stored bounds yields the default Rect value, because TryGetValue leaves
    /// result at its default.
    /// </summary>
    public Rect GetGroupShapeChildBoundsInEmus( WorksheetShapeGroup group )
    {
      Rect result;
      _childBoundsInEmusByGroupShape.TryGetValue( group, out result );
      return result;
    }

    /// <summary>
    /// An index of -1 means no style and returns null, as does any index outside the loaded list.
    /// </summary>
    public WorkbookStyle GetLoadedStyle( int styleIndex )
    {
      if ( styleIndex == -1 )
        return null;

      if ( 0 <= styleIndex && styleIndex < this.LoadedStyles.Count )
        return this.LoadedStyles[styleIndex];
      return null;
    }

    /// <summary>
    /// Looks in three places. First comes the single cached row, then the 32-row loading window
    /// filled by OnRowLoaded, and finally the worksheet's row collection. Only a row fetched from
    /// the worksheet replaces the cached row.
    /// </summary>
    public WorksheetRow GetRow( Worksheet worksheet, int rowIndex )
    {
      // This is just a cache to access the same row for
      // consecutive values (e.g. in RK or MulRK records)
      WorksheetRow row = _currentRowForLoadingCellValues;
      if ( row != null && row.Index == rowIndex && row.Worksheet == worksheet )
        return row;

      // The row isn't cached, so see if we can get
      // at it using the loading data available.
      row = null;
      // The window is copied to a local before it is checked for null.
      WorksheetRow[] rowsInLoadingBlock = _rowsInLoadingBlock;
      if ( rowsInLoadingBlock != null )
      {
        // The block of rows being used in the loading process. This
        // is set in OnRowLoaded.
        WorksheetRow firstRow = rowsInLoadingBlock[0];
        if ( firstRow != null )
        {
          // For example, if the window's first row has index 100 and row 105 is requested, the
          // slot is 5. For row 140 the slot is 40, which is out of range, so the lookup falls
          // through to the worksheet.
          int loadingBlockIndex = rowIndex - firstRow.Index;
          if ( 0 <= loadingBlockIndex && loadingBlockIndex < rowsInLoadingBlock.Length )
            row = rowsInLoadingBlock[loadingBlockIndex];
        }
      }

      // A row can be missing from the window either because it is outside the range or because its
      // slot was never filled.
      if ( row == null )
      {
        row = worksheet.Rows[rowIndex];
        _currentRowForLoadingCellValues = row;
      }
      return row;
    }

    /// <summary>
    /// The 16-bit token-array size is read from the buffer first, by the LoadFormula overload.
    /// </summary>
    public ArrayFormula LoadArrayFormula( ref byte[] data, ref int dataIndex )
    {
      return ( ArrayFormula )this.LoadFormula( FormulaType.ArrayFormula, ref data, ref dataIndex );
    }

    /// <summary>
    /// Looks up the handler for the current record's type. If no handler is registered, null is
    /// returned, which LoadAllRecords treats as a finished record and moves on.
    /// </summary>
    public WorkItem LoadCurrentRecord()
    {
      Biff8RecordStream recordStream = this.CurrentRecordStream;
      Biff8RecordBase record = _commonData.GetBiffRecord( recordStream.RecordType );
      if ( record == null )
        return null;

      return LoadRecordHelper( record );
    }

    public void LoadRC4CryptoAPIEncryptionStream( Stream encryptionStream, DocumentSummaryInformation documentSummaryInformation, SummaryInformation summaryInformation )
    {
      // The public entry point used by LoadBIFF8File after the records have loaded.
      LoadRC4CryptoAPIEncryptionStreamHelper( encryptionStream, documentSummaryInformation, summaryInformation );
    }

    /// <summary>
    /// Decrypts the encryption storage stream and sends its entries to the summary objects or to
    /// the workbook's cache of extra storage files. The same transform decrypts every piece in
    /// place; only the block index passed to it changes.
    /// </summary>
    void LoadRC4CryptoAPIEncryptionStreamHelper( Stream encryptionStream, DocumentSummaryInformation documentSummaryInformation, SummaryInformation summaryInformation )
    {
      if ( encryptionStream == null )
      {
        return;
      }

      // ReadRecordTransform is assigned elsewhere during record loading. If it is not the RC4
      // CryptoAPI transform, nothing here can be decrypted and the method returns.
      var transform = this.ReadRecordTransform as InPlaceRC4CryptoAPIEncryptionTransform;
      if ( transform == null )
      {
        return;
      }

      using ( var reader = new BinaryReader( encryptionStream ) )
      {
        //////////////////////////////////////////////////////////////////////////
        // [MS-OFFCRYPTO]:
        //////////////////////////////////////////////////////////////////////////
        // The encryption stream holds summary information streams and custom
        // storages encrypted with the document password.
        // Stream: \x05DocumentSummaryInformation
        // Stream: \x05SummaryInformation
        // All data in this structure is encrypted by using the RC4 encryption algorithm.
        var header = reader.ReadBytes( 8 );
        // The header is decrypted with block 0 before its two 32-bit fields are read.
        transform.Transform( header, 0 );

        //////////////////////////////////////////////////////////////
        // The 8-byte header holds two unsigned integers:
        //    StreamDescriptorArrayOffset (4 bytes): The offset of the
        //        descriptor array of the encrypted streams.
        //    StreamDescriptorArraySize (4 bytes): The size of that array.
        var streamDescriptorArrayOffset = BitConverter.ToUInt32( header, 0 );
        // The array size is read but not used below. The descriptor buffer extends to the end of
        // the stream instead.
        var streamDescriptorArraySize = BitConverter.ToUInt32( header, 4 );

        // Skip to the descriptor array
        encryptionStream.Position = streamDescriptorArrayOffset;

        //////////////////////////////////////////////////////////////
        // The descriptors of the encrypted streams and custom storages.
        var encryptedPackages = reader.ReadBytes( (int)( encryptionStream.Length - encryptionStream.Position ) );
        // The whole descriptor region, from the descriptor offset to the end of the stream, is
        // decrypted as one buffer starting at block 0.
        transform.Transform( encryptedPackages, 0 );

        int packageIndex = 0; // tracks the byte index 
        // The first 32-bit value of the decrypted region gives the number of descriptors that
        // follow.
        var encryptedPackageCount = Utilities.GetUInt32( encryptedPackages, ref packageIndex );
        for ( long counter = 0; counter < encryptedPackageCount; counter++ )
        {
          // EncryptionOffset (UInt32) - Contains the absolute offset, in bytes, of the
          // encrypted data from the beginning of the stream.
          var encryptionOffset = Utilities.GetUInt32( encryptedPackages, ref packageIndex );

          //////////////////////////////////////////////////////////////
          // EncryptionLength (UInt32) - Contains the size, in bytes, 
          // of the encrypted data.
          var encryptionLength = Utilities.GetUInt32( encryptedPackages, ref packageIndex );

          //////////////////////////////////////////////////////////////
          // BlockOffset (UInt16) - Specifies the block used to calculate the encryption key
          var blockOffset = Utilities.GetUInt16( encryptedPackages, ref packageIndex );

          //////////////////////////////////////////////////////////////
          // Reserved1 (1 byte)
          var placeHolderByte = Utilities.GetByte( encryptedPackages, ref packageIndex );

          //////////////////////////////////////////////////////////////
          // Flags (1 byte) - A byte that specifies common attributes of an encrypted package.
          var flags = Utilities.GetByte( encryptedPackages, ref packageIndex );

          //////////////////////////////////////////////////////////////
          // fStream (1 bit) - Specifies whether the entry is a stream (1) or a storage (0).
          var isStream = ( flags & 1 ) == 1;

          //////////////////////////////////////////////////////////////
          // Reserved (4 bytes) - ignored.
          var ignoredBytes = Utilities.GetUInt32( encryptedPackages, ref packageIndex );

          //////////////////////////////////////////////////////////////
          // FileName (variable) - An array of Unicode characters terminated
          // by 0x0000, that specifies the name of the encrypted stream or custom storage.
          int startIndex = packageIndex;
          // All descriptor fields are read from the decrypted buffer in sequence, with
          // packageIndex moving past each one.
          int length;
          string fileName;
          byte data;

          byte extraData;

          // Reads the name as two-byte units until a zero unit appears. For example, the bytes 41
          // 00 42 00 00 00 move packageIndex forward by 6, so length becomes 6 - 2 = 4 and the
          // name decodes to two characters.
          do
          {
            data = Utilities.GetByte( encryptedPackages, ref packageIndex );
            extraData = Utilities.GetByte( encryptedPackages, ref packageIndex );
          } while ( data != 0x00 || extraData != 0x00 );

          // The number of bytes in the filename excluding the length of the NULL terminator
          length = packageIndex - startIndex - 2;

          // The name bytes are decoded as UTF-16 little-endian.
          fileName = System.Text.Encoding.Unicode.GetString( encryptedPackages, startIndex, length );

          //////////////////////////////////////////////////////////////
          // EncryptedStreamOrStorage (variable) - A stream or custom storage 
          // (including all substorages and streams) that has been encrypted
          reader.BaseStream.Position = encryptionOffset;
          // The reader shares encryptionStream, so setting the position above moves where these
          // bytes come from. Each entry's content is read from its absolute offset in the stream.
          var content = reader.ReadBytes( (int)encryptionLength );
          // The content is decrypted in place with the entry's own block offset, not block 0.
          transform.Transform( content, blockOffset );

          using ( var contentStream = new MemoryStream( content ) )
          {
            // Only entries flagged as streams are handed on; storage entries go nowhere.
            if ( isStream )
            {
              // Stream: \x05DocumentSummaryInformation or \x05SummaryInformation
              switch ( fileName )
              {
                // The case labels match names that begin with the 0x0005 control character.
                case "\x0005SummaryInformation":
                  {
                    summaryInformation.Load( contentStream );
                    break;
                  }
                case "\x0005DocumentSummaryInformation":
                  {
                    documentSummaryInformation.Load( contentStream );
                    break;
                  }
                default:
                  {
                    // Other streams get cached so that they can be written out again.
                    this.Workbook.CacheAdditionalStructuredStorageFile( fileName, contentStream );
                    break;
                  }
              }
            }
          }

        }
      }
    }

    /// <summary>
    /// The token-array size comes from the buffer. A size of zero still returns a formula object,
    /// but LoadFormulaData gives it no tokens.
    /// </summary>
    public Formula LoadFormula( FormulaType type, ref byte[] data, ref int dataIndex )
    {
      ushort rpnTokenArraySize = this.CurrentRecordStream.ReadUInt16FromBuffer( ref data, ref dataIndex );
      Formula formula = Formula.CreateFormula( this.Workbook.CellReferenceMode, type );
      this.LoadFormulaData( formula, rpnTokenArraySize, ref data, ref dataIndex );
      return formula;
    }

    /// <summary>
    /// Unlike the overload above, this one receives the size from its caller and returns null when
    /// the size is zero.
    /// </summary>
    public Formula LoadFormula( FormulaType type, ushort rpnTokenArraySize, ref byte[] data, ref int dataIndex )
    {
      if ( rpnTokenArraySize == 0 )
        return null;

      Formula formula = Formula.CreateFormula( this.Workbook.CellReferenceMode, type );
      this.LoadFormulaData( formula, rpnTokenArraySize, ref data, ref dataIndex );
      return formula;
    }

    /// <summary>
    /// Clearing the window ends the current row block. The next OnRowLoaded call then starts a new
    /// window anchored at its row.
    /// </summary>
    public void OnDBCellRecordLoaded()
    {
      // Clear the rows used to load cell values
      _rowsInLoadingBlock = null;
    }

    /// <summary>
    /// Pops the nesting that OnRecordLoading pushed by making the parent stream current again. Each
    /// OnRecordLoading call needs one matching call here.
    /// </summary>
    public void OnRecordLoaded( Biff8RecordStream stream )
    {
      this.CurrentRecordStream = stream.ParentStream;
    }

    /// <summary>
    /// Pushes a nested record stream by attaching it to the current stream as a sub-stream and then
    /// making it current.
    /// </summary>
    public void OnRecordLoading( Biff8RecordStream stream )
    {
      if ( this.CurrentRecordStream != null )
        this.CurrentRecordStream.AddSubStream( stream );
      this.CurrentRecordStream = stream;
    }

    /// <summary>
    /// Fills the 32-row window used by GetRow. For example, with row 64 as the anchor, row 70 goes
    /// to slot 6, while row 100 gives index 36 and is not stored, so GetRow later reaches it
    /// through the worksheet.
    /// </summary>
    public void OnRowLoaded( WorksheetRow row )
    {
      // A block of rows has to be kept around so that data
      // can be loaded into the correct rows.
      WorksheetRow[] rowsInLoadingBlock = _rowsInLoadingBlock;
      if ( rowsInLoadingBlock == null )
      {
        // The array is created on demand after OnDBCellRecordLoaded has cleared the previous one.
        _rowsInLoadingBlock = rowsInLoadingBlock = new WorksheetRow[32];
      }

      // See if the new row is in the current block being used for loading.
      WorksheetRow firstRow = rowsInLoadingBlock[0];
      // An empty first slot means this row becomes the anchor for the whole window.
      if ( firstRow == null )
      {
        // This is the first row loaded for this block.
        rowsInLoadingBlock[0] = row;
      }
      else
      {
        int index = row.Index - firstRow.Index;
        // Rows with an index below the anchor, which gives a negative index, or 32 or more past it
        // are not stored.
        if ( 0 <= index && index < rowsInLoadingBlock.Length )
        {
          // The Dimensions record may store the rows in
          // any order inside a block, but this optimization
          // only works if they are in order.
          rowsInLoadingBlock[index] = row;
        }
      }
    }

    /// <summary>
    /// Starts a new external-workbook context and clears the worksheet selected for the previous
    /// one.
    /// </summary>
    public void PrepareForDataFromExternalWorkbook( WorkbookReferenceBase workbookReference )
    {
      _currentExternalWorkbookReference = workbookReference;
      _currentExternalWorksheetReference = null;
    }

    /// <summary>
    /// Resolves the sheet index against the current external workbook. With no external workbook
    /// set, the worksheet reference becomes null.
    /// </summary>
    public void PrepareForDataFromExternalWorksheetIndex( int index )
    {
      WorkbookReferenceBase workbookReference = _currentExternalWorkbookReference;
      if ( workbookReference != null )
        _currentExternalWorksheetReference = workbookReference.GetWorksheetReference( index );
      else
        _currentExternalWorksheetReference = null;
    }

    /// <summary>
    /// Overwrites any bounds stored earlier for the same group.
    /// </summary>
    public void SetGroupShapeChildBoundsInEmus( WorksheetShapeGroup group, Rect childBounds )
    {
      _childBoundsInEmusByGroupShape[group] = childBounds;
    }

    /// <summary>
    /// Only current-workbook references are updated; references to external workbooks are skipped.
    /// </summary>
    public void UpdateWorksheetReferenceInCurrentWorkbook( Worksheet worksheet )
    {
      foreach ( WorkbookReferenceBase wbRef in this.WorkbookReferences )
      {
        CurrentWorkbookReference currentWbRef = wbRef as CurrentWorkbookReference;
        if ( currentWbRef != null )
          currentWbRef.UpdateWorksheetReference( worksheet );
      }
    }

    /// <summary>
    /// Replays every queued font, XF, XFEXT, DXF, STYLE and STYLEEXT record in that fixed order,
    /// then loads any deferred SST and EXTSST records. A call made while an earlier call is still
    /// running returns null and does nothing.
    /// </summary>
    public WorkItem VerifyFormatsLoaded()
    {
      if ( _isVerifyingFormatsLoaded )
        return null;
      _isVerifyingFormatsLoaded = true;

      // Each list is set to null after it is replayed so that a later call does not replay it.
      // Records queued later go into new lists created by the Deferred properties.
      if ( _deferredFONTRecords != null )
      {
        for ( int i = 0; i < _deferredFONTRecords.Count; i++ )
        {
          FONTRecord.LoadHelper( this, _deferredFONTRecords[i] );
        }
        _deferredFONTRecords = null;
      }
      if ( _deferredXFRecords != null )
      {
        for ( int i = 0; i < _deferredXFRecords.Count; i++ )
        {
          XFRecord.LoadHelper( this, _deferredXFRecords[i] );
        }
        _deferredXFRecords = null;
      }
      if ( _deferredXFEXTRecords != null )
      {
        for ( int i = 0; i < _deferredXFEXTRecords.Count; i++ )
        {
          XFEXTRecord.LoadHelper( this, _deferredXFEXTRecords[i] );
        }
        _deferredXFEXTRecords = null;
      }
      if ( _deferredDXFRecords != null )
      {
        for ( int i = 0; i < _deferredDXFRecords.Count; i++ )
        {
          DXFRecord.LoadHelper( this, _deferredDXFRecords[i] );
        }
        _deferredDXFRecords = null;
      }
      if ( _deferredSTYLERecords != null )
      {
        for ( int i = 0; i < _deferredSTYLERecords.Count; i++ )
        {
          STYLERecord.LoadHelper( this, _deferredSTYLERecords[i] );
        }
        _deferredSTYLERecords = null;
      }
      if ( _deferredSTYLEEXTRecords != null )
      {
        for ( int i = 0; i < _deferredSTYLEEXTRecords.Count; i++ )
        {
          STYLEEXTRecord.LoadHelper( this, _deferredSTYLEEXTRecords[i] );
        }
        _deferredSTYLEEXTRecords = null;
      }

      // Because loading shared strings may require a lot of space,
      // it may have deferred loading the data for a SST record
      // until now. It is now loaded after all the data needed to
      // undo completely encoding the characters has been loaded.
      return Async.If( _deferredSstRecordPosition.HasValue, () =>
      {
        // LoadRecordDataAt seeks to the saved offset, loads the record there, and restores the
        // previous stream position.
        long positionOfRecordData = _deferredSstRecordPosition.Value;
        return LoadRecordDataAt( positionOfRecordData ).Then( () => _deferredSstRecordPosition = null );
      } ).Then( () => Async.If( _deferredExtSstRecordPosition.HasValue, () =>
      {
        long positionOfRecordData = _deferredExtSstRecordPosition.Value;
        return LoadRecordDataAt( positionOfRecordData ).Then( () => _deferredExtSstRecordPosition = null );
      } ) ).Then( () =>
      {
        // The guard is released only after both deferred records have finished loading.
        _isVerifyingFormatsLoaded = false;
      } );
    }

    #region CF

    /// <summary>
    /// Creates the workbook-level container on first use and returns the per-worksheet part for ws.
    /// </summary>
    internal Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.WorksheetCFInfo GetCFInfo( Worksheet ws )
    {
      if ( _cfInfo == null )
        _cfInfo = new Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.WorkbookCFInfo();
      return _cfInfo.GetWorksheetInfo( ws );
    }

    /// <summary>
    /// Turns the collected conditional-format records of each worksheet into condition objects,
    /// sorts them by priority and gives them to the worksheet's ConditionalFormats.
    /// </summary>
    private void ProcessLoadedConditionalFormats()
    {
      if (_cfInfo == null)
        return;

      foreach ( var worksheet in this.Workbook.Worksheets )
      {
        var info = GetCFInfo( worksheet );
        if ( info != null )
        {
          var allCondFmts = info.GetAllCondFmts();
          var conds = new List<Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.ConditionPriority>();
          foreach ( var condFmt in allCondFmts )
          {
            foreach ( var cf in condFmt.Cfs )
            {
              // The condition type depends on the record's type and, when common properties exist,
              // on their template.
              var resolvedType = Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.ConditionFactory_BIFF8.GetFormatConditionType( cf.Type, cf.CommonProps == null ? null : cf.CommonProps.Template );
              var cond = Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.ConditionFactory_BIFF8.Create( resolvedType, condFmt, cf, worksheet );
              // Priority comes from the record's own common properties if it has them, otherwise
              // from its NonCf12 part, and otherwise it is 0.
              var priority = cf.CommonProps == null ? ( cf.NonCf12 == null ? 0 : cf.NonCf12.CommonProps.Priority ) : cf.CommonProps.Priority;
              // Records for which the factory returns no condition are dropped.
              if ( cond != null )
                conds.Add( new Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.ConditionPriority() { Condition = cond, Priority = priority } );
            }
          }
          // The comparer decides the order from the Priority values gathered above.
          Core.Utilities.SortMergeGeneric( conds, new Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.ConditionPrioritySortComparer() );
          var resultConds = new List<ConditionBase>( conds.Count );
          for ( int i = 0; i < conds.Count; ++i )
            resultConds.Add( conds[i].Condition );
          // InitializeFrom receives the conditions stripped of their priority wrappers, in sorted
          // order.
          worksheet.ConditionalFormats.InitializeFrom( resultConds );
        }
      }
    }

    #endregion // CF
    #region Shape IDs

    /// <summary>
    /// Walks the shapes depth-first, entering each group's children before recording the group
    /// itself. When two shapes share a Cmo id, the one visited later replaces the earlier one in
    /// the map.
    /// </summary>
    private void GetShapeIdsAndRadioButtons( WorksheetShapeCollection shapes, Dictionary<ushort, WorksheetShape> shapeByObjIds, List<FtRboData> radioButtons )
    {
      foreach ( WorksheetShape shape in shapes )
      {
        var group = shape as WorksheetShapeGroup;
        if ( group != null )
          GetShapeIdsAndRadioButtons( group.Shapes, shapeByObjIds, radioButtons );
        if ( shape.Obj != null && shape.Obj.Cmo != null )
        {
          shapeByObjIds[shape.Obj.Cmo.Id] = shape;
          if ( shape.Obj.RadioButton != null )
            radioButtons.Add( shape.Obj.RadioButton );
        }
      }
    }

    /// <summary>
    /// Reads records from the current position. Records that load synchronously are handled in the
    /// loop. When a record returns a WorkItem, the method returns a chain that waits for it,
    /// disposes its record stream, rethrows any failure and then calls this method again to
    /// continue.
    /// </summary>
    private WorkItem LoadAllRecords()
    {
      // For example, with a stream length of 1000 a record may still start at offset 998.
      long finalRecordStartOffest = this.WorkbookStream.Length - 2; // 2 byte long workbook stream end offest is discarded
      while ( this.WorkbookStream.Position <= finalRecordStartOffest )
      {
        long recordStartOffset = this.WorkbookStream.Position;
        Biff8RecordStream recordStream = null;

        try
        {
          // The Biff8RecordStream is built at the current stream position, and the checks below go
          // through CurrentRecordStream.
          recordStream = new Biff8RecordStream( this );
          // A record type of zero ends the loading.
          if(this.CurrentRecordStream.RecordType == 0)
          {
            // Returning null here stops the loop with no further records read.
            return null;
          }

          // Remember where the XF records start and cache their
          // data once the first non-XF record follows them.
          if ( _xfRecordsStart < 0 )
          {
            // Only the offset of the first XF record is kept.
            if ( this.CurrentRecordStream.RecordType == BIFF8RecordType.XF )
            {
              _xfRecordsStart = recordStartOffset;
            }
          }
          else if ( _commonData.XfRecordData == null && this.CurrentRecordStream.RecordType != BIFF8RecordType.XF )
          {
            // At the first non-XF record after the XF run, the XF bytes are cached once starting
            // at the saved offset. The null check stops this from happening again.
            _commonData.CacheXFRecordData( _xfRecordsStart );
          }

          // A null WorkItem means the record was handled synchronously, or that no handler exists,
          // and the loop goes on to the next record.
          WorkItem loadWorkItem = this.LoadCurrentRecord();
          if ( loadWorkItem != null )
          {
            // Setting recordStream to null passes ownership to the continuation, so the finally
            // block does not dispose a stream that is still in use.
            Biff8RecordStream temp = recordStream;
            recordStream = null;

            // The record stream is disposed before any exception is rethrown, so it is released
            // even when the record fails.
            return loadWorkItem.Then( t =>
             {

               if ( temp != null )
                 temp.Dispose();
               t.RethrowIfExceptional();
             } ).Then( () => this.LoadAllRecords() );
          }
        }
        finally
        {
          if ( recordStream != null )
            recordStream.Dispose();
        }
      }

      //no more data, done.
      return null;
    }

    /// <summary>
    /// Runs the whole BIFF8 load. It opens the compound storage, reads the summary streams, runs a
    /// load manager over the workbook stream, decrypts the encryption stream, caches the remaining
    /// storage files and finally loads the document properties.
    /// </summary>
    internal static WorkItem LoadBIFF8File( Workbook workbook, Stream stream, string parameterName, WorkbookLoadOptions loadOptions )
    {
      // Now remove any styles but the automatic ones.  In Workbook.New, a Normal
      // style is added that is found to be needed by Excel.
      for ( int i = workbook.Styles.Count - 1; i >= 0; i-- )
      {
        // Walking backwards keeps the remaining indexes valid while styles are removed.
        var style = workbook.Styles[i];
        if ( !style.IsAutomatic )
          workbook.Styles.RemoveAt( i );
      }

      // Async.Using disposes the storage manager when the whole chain below finishes.
      return Async.Using( new StructuredStorageManager( stream, true ), ( structuredStorageManager ) =>
      {
        var documentSummaryInformation = new DocumentSummaryInformation();
        var summaryInformation = new SummaryInformation();
        // An absent or empty summary stream leaves the corresponding object unloaded.
        using ( var summaryInformationStream = structuredStorageManager.GetFileStream( "\x0005SummaryInformation" ) )
        {
          if ( summaryInformationStream != null && summaryInformationStream.Length != 0 )
          {
            summaryInformation.Load( summaryInformationStream );
          }
        }
        using ( var docSummaryInformationStream = structuredStorageManager.GetFileStream( "\x0005DocumentSummaryInformation" ) )
        {
          if ( docSummaryInformationStream != null && docSummaryInformationStream.Length != 0 )
          {
            documentSummaryInformation.Load( docSummaryInformationStream );
          }
        }

        // The stream named "Book" is tried when "Workbook" is missing. If neither exists, an
        // ArgumentException is raised against parameterName.
        System.IO.Stream workbookStream = structuredStorageManager.GetFileStream( "Workbook" );
        if ( workbookStream == null )
        {
          workbookStream = structuredStorageManager.GetFileStream( "Book" );
          if ( workbookStream == null )
            throw new ArgumentException( Utilities.GetString( "LE_ArgumentException_FileDoesntContainsWorkbookStream" ), parameterName );
        }

        // May be null. The encryption helper returns at once in that case.
        System.IO.Stream encryptionStream = structuredStorageManager.GetFileStream( "encryption" );
        // The second delegate closes the workbook and encryption streams whether or not loading
        // succeeded.
        return Async.Try( () =>
        {
          var filePath = Utilities.GetFileName( stream );
          return Async.Using( new WorkbookLoadManagerExcel2003( workbook, workbookStream, filePath, loadOptions ), ( loadManager ) =>
          {
            return loadManager.Load().Then( () =>
            {
              // This runs only after Load, so it sees whatever ReadRecordTransform the record
              // handlers assigned during loading.
              loadManager.LoadRC4CryptoAPIEncryptionStream( encryptionStream, documentSummaryInformation, summaryInformation );
            } );
          } ).Then( () =>
          {
            // Caches the storage's files starting from the root directory with an empty path
            // prefix.
            workbook.CacheAdditionalStructuredStorageFiles( structuredStorageManager, structuredStorageManager.RootDirectory, String.Empty );
          } );
        }, () =>
        {
          workbookStream.Close();
          if ( encryptionStream != null )
          {
            encryptionStream.Close();
          }
        } ).Then( () =>
        {
          // documentSummaryInformation maintains responsibility for disposing of cached streams 
          workbook.DocumentProperties.Load( summaryInformation, documentSummaryInformation );
        } );
      } );
    }

    /// <summary>
    /// Parses rpnTokenArraySize bytes of formula tokens and then reads the extra data that follows
    /// them. For example, with dataIndex 10 and size 7, tokens are read until the visitor's index
    /// reaches 17. The index is then forced to 17, and array or range data is read from there.
    /// </summary>
    private void LoadFormulaData( Formula formula, ushort rpnTokenArraySize, ref byte[] data, ref int dataIndex )
    {
      if ( rpnTokenArraySize == 0 )
        return;
      int tmpDataIndexMax = dataIndex + rpnTokenArraySize;

      bool containsAddInFunction = false;
      FormulaContext context = new FormulaContext( this.Workbook, formula );
      LoadTokenVisitor loadTokenVisitor =
           LoadTokenVisitor.Initialize( context, this, formula.Type == FormulaType.ExternalNamedReferenceFormula, data, dataIndex );
      List<FormulaToken> postfixTokens = new List<FormulaToken>();
      Biff8RecordStream recordStream = this.CurrentRecordStream;
      // Reading also stops early if a token cannot be created, through the break below.
      while ( loadTokenVisitor.DataIndex < tmpDataIndexMax )
      {
        // The reads take the buffer by ref and may replace it, so the visitor's Data and DataIndex
        // are used here rather than the locals.
        byte ptg = recordStream.ReadByteFromBuffer( ref loadTokenVisitor.Data, ref loadTokenVisitor.DataIndex );

        // The creation for complex tokens is different than simple tokens.
        // Although, complex tokens can be created by the simple token create route, 
        // doing this is less performant.  So handle each creation as needed.
        FormulaToken newToken;
        // A token code of 0x19 goes through the complex path, which reads further bytes from the
        // buffer to build the token.
        if ( ptg == 0x19 )
        {
          newToken = FormulaToken.CreateComplexToken( recordStream, ptg, ref loadTokenVisitor.Data, ref loadTokenVisitor.DataIndex );
        }
        else
        {
          newToken = FormulaToken.CreateSimpleToken( recordStream, ptg );
        }

        if ( newToken == null )
          break;
        // The visitor reads the token's own operand bytes and moves DataIndex past them.
        newToken.Accept( loadTokenVisitor );

        AttrTokenBase attrToken = newToken as AttrTokenBase;
        // A volatile attribute token marks the whole formula for recalculation on every pass.
        if ( attrToken != null && attrToken.Volatile )
          formula.RecalculateAlways = true;

        FunctionVOperator funcVToken = newToken as FunctionVOperator;
        if ( funcVToken != null )
        {
          // The function ID sets at most one flag per token, and the checks are made in this
          // order.
          if ( funcVToken.Function.ID == Infragistics.Reveal.Documents.Excel.FormulaUtilities.Function.AddInFunction.ID )
            containsAddInFunction = true;
          else if ( funcVToken.Function.ID == 359 ) // HYPERLINK
            formula.HasHyperlink = true;
          else if (funcVToken.Function.MayUseDynamicReferences)
            formula.MayUseDynamicReferences = true;
        }

        postfixTokens.Add( newToken );
      }
      // Tokens are kept in file order, which is postfix order.
      formula.PostfixTokenList = postfixTokens.ToArray();
      // The possibly replaced buffer and the advanced index are passed back to the caller through
      // the ref parameters.
      data = loadTokenVisitor.Data;
      dataIndex = loadTokenVisitor.DataIndex;
      // Reset clears the per-thread visitor's references, so the next formula starts from a clean
      // instance.
      loadTokenVisitor.Reset();

      // Forcing the index to the block end keeps the following read aligned with the record
      // layout, even when token parsing stopped early or overran.
      if ( dataIndex != tmpDataIndexMax )
      {
        // The token parsing did not exactly consume the max data index.
        dataIndex = tmpDataIndexMax;
      }

      // Process the other data for the tokens, like array data
      LoadAdditionalDataTokenVisitor loadVisitor =
          LoadAdditionalDataTokenVisitor.Initialize( context, this, data, dataIndex );
      // The second visitor goes through the tokens again and reads trailing data such as array
      // constants and memory-area ranges.
      loadVisitor.VisitAll();

      // Reference formulas skip add-in resolution.
      if ( !formula.IsReferenceFormula && containsAddInFunction )
      {
        // Resolve the Add-In functions early, since they are identified by Names.
        // Convert them from NameTokens to FunctionOperators
        AddInFunctionResolver resolver = AddInFunctionResolver.Initialize( context );
        // The resolver's result is not used here.
        EvaluationResult<FormulaToken> result = resolver.Evaluate();
      }
    }

    /// <summary>
    /// Loads one record at an absolute offset and then puts the stream position back. The temporary
    /// record stream is disposed by Async.Using.
    /// </summary>
    private WorkItem LoadRecordDataAt( long recordPosition )
    {
      long originalPosition = this.WorkbookStream.Position;
      this.WorkbookStream.Position = recordPosition;
      return Async.Using( new Biff8RecordStream( this ), ( Biff8RecordStream stream ) =>
      {
        return LoadRecordHelper( _commonData.GetBiffRecord( stream.RecordType ) );
      } ).Then( () => this.WorkbookStream.Position = originalPosition );
    }

    /// <summary>
    /// For records that may not be encrypted, the decryption transform is suspended for the load
    /// and resumed when it ends. Synchronous loads are wrapped so that both kinds return one
    /// WorkItem chain.
    /// </summary>
    private WorkItem LoadRecordHelper( Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.BiffRecords.Biff8RecordBase record )
    {
      if ( !record.CanBeEncrypted )
      {
        this.CurrentRecordStream.Transform.SuspendTransformations();
      }

      // Async.If chooses between the record's asynchronous and synchronous load.
      return Async.If( record.IsAsyncLoadingSupported, () => record.LoadAsync( this ), () =>
      {
        record.Load( this );
        return null; // We're not executing any work. We're just wrapping synchronous inside WorkItem.
      } ).Then( () =>
      {
        if ( !record.CanBeEncrypted )
        {
          this.CurrentRecordStream.Transform.ResumeTransformations();
        }
      } );
    }

    /// <summary>
    /// Collects every shape with an object id across all sheets, including shapes inside groups. It
    /// then registers the ids of OLE placeholder shapes as reserved and links each radio button to
    /// its next shape.
    /// </summary>
    private void ProcessLoadedShapeIds()
    {
      Dictionary<ushort, WorksheetShape> shapeByObjIds = new Dictionary<ushort, WorksheetShape>();
      List<FtRboData> radioButtons = new List<FtRboData>();
      foreach ( Sheet sheet in this.Workbook.Sheets )
        GetShapeIdsAndRadioButtons( sheet.ShapesInternal, shapeByObjIds, radioButtons );

      // BUGFIX-26816 Some OLE shapes that were serialized to BIFF8 had shape property with Id = 0
      // to work around it, our serializer stored those ids to WorkbookSerializationData here, and
      // the deserializer wrote them back so that MSO loader recognizes these shapes as OLE shapes.
      foreach ( KeyValuePair<ushort, WorksheetShape> keyValue in shapeByObjIds )
      {
        UnknownShape unknownShape = keyValue.Value as UnknownShape;
        // Only unknown shapes flagged as OLE shapes have their ids reserved.
        if ( unknownShape != null && unknownShape.IsOleShape )
          this.Workbook.ReservedObjIds.Add( keyValue.Key );
      }

      // Resolve radio buttons
      for ( int i = 0; i < radioButtons.Count; i++ )
      {
        FtRboData rboData = radioButtons[i];
        WorksheetShape shape;
        // A radio button whose next id matches no loaded shape keeps IdRadNextShape unset.
        if ( shapeByObjIds.TryGetValue( rboData.IdRadNext, out shape ) )
          rboData.IdRadNextShape = shape;
      }

    }

    /// <summary>
    /// Resolves name tokens whose indexes were cached during early parsing. Name tokens with no
    /// cached index are left unchanged. Add-in functions are resolved afterwards if any are found.
    /// </summary>
    private void ResolveCachedNamedRecordIndexes( Formula formula )
    {
      bool containsAddInFunction = false;
      foreach ( FormulaToken token in formula.PostfixTokenList )
      {
        NameToken nameToken = token as NameToken;
        if ( nameToken == null )
        {
          FunctionVOperator funcVToken = token as FunctionVOperator;
          // The function must match the add-in ID and also be the very same shared add-in function
          // object.
          if ( funcVToken != null && funcVToken.Function.ID == Infragistics.Reveal.Documents.Excel.FormulaUtilities.Function.AddInFunction.ID
              && object.ReferenceEquals( funcVToken.Function, Infragistics.Reveal.Documents.Excel.FormulaUtilities.Function.AddInFunction ) )
          {
            containsAddInFunction = true;
          }
        }
        else
        {
          int indexToNameRecord;
          if ( _indexToNameRecordByNameToken.TryGetValue( nameToken, out indexToNameRecord ) )
          {
            // The visitor attaches the named reference found at the cached index.
            nameToken.Accept( _nameReferenceResolver, indexToNameRecord );
          }
        }
      }

      if ( containsAddInFunction )
      {
        // Resolve the Add-In functions early, since they are identified by Names.
        // Convert them from NameTokens to FunctionOperators
        FormulaContext context = new FormulaContext( Workbook, formula );
        AddInFunctionResolver resolver = AddInFunctionResolver.Initialize( context );
        EvaluationResult<FormulaToken> result = resolver.Evaluate();
      }
    }

    #endregion // Shape IDs

    #endregion // Private methods

    #endregion // Methods

    #region Properties

    #region Public properties

    /// <summary>
    /// True when XF records are queued but no XFEXT records are, or STYLE records are queued
    /// without any STYLEEXT records.
    /// </summary>
    public bool AreRecordsWaitingForAssociatedExtRecords
    {
      get
      {
        if ( _deferredXFRecords != null && _deferredXFRecords.Count > 0
            && ( _deferredXFEXTRecords == null || _deferredXFEXTRecords.Count == 0 ) )
          return true;
        if ( _deferredSTYLERecords != null && _deferredSTYLERecords.Count > 0
            && ( _deferredSTYLEEXTRecords == null || _deferredSTYLEEXTRecords.Count == 0 ) )
          return true;
        return false;
      }
    }

    public Dictionary<int, List<WorksheetCellFormatData>> ChildrenXfsByStyleId
    {
      get
      {
        return _childrenXfsByStyleId;
      }
    }

    /// <summary>
    /// Passes through to the shared serialization data.
    /// </summary>
    public Core.ContextStack ContextStack
    {
      get
      {
        return _commonData.ContextStack;
      }
    }

    public WorkbookReferenceBase CurrentExternalWorkbookReference
    {
      get
      {
        return _currentExternalWorkbookReference;
      }
    }

    public WorksheetReference CurrentExternalWorksheetReference
    {
      get
      {
        return _currentExternalWorksheetReference;
      }
    }

    /// <summary>
    /// The value lives in the shared serialization data. The private setter means only the record
    /// nesting hooks and Dispose change it.
    /// </summary>
    public Biff8RecordStream CurrentRecordStream
    {
      get
      {
        return _commonData.CurrentRecordStream;
      }
      private set
      {
        _commonData.CurrentRecordStream = value;
      }
    }

    public WorksheetTableStyle CurrentTableStyle { get; set; }

    /// <summary>
    /// The Deferred list properties create their list on first access, so callers can add records
    /// without a null check.
    /// </summary>
    public List<DXFRecordInfo> DeferredDXFRecords
    {
      get
      {
        if ( _deferredDXFRecords == null )
          _deferredDXFRecords = new List<DXFRecordInfo>();
        return _deferredDXFRecords;
      }
    }

    /// <summary>
    /// Set by a record handler to postpone loading of the record at that offset.
    /// VerifyFormatsLoaded reads it and clears it.
    /// </summary>
    public long? DeferredExtSstRecordPosition
    {
      get
      {
        return _deferredExtSstRecordPosition;
      }
      set
      {
        _deferredExtSstRecordPosition = value;
      }
    }

    public List<FONTRecordInfo> DeferredFONTRecords
    {
      get
      {
        if ( _deferredFONTRecords == null )
          _deferredFONTRecords = new List<FONTRecordInfo>();
        return _deferredFONTRecords;
      }
    }

    /// <summary>
    /// Works the same way as DeferredExtSstRecordPosition and is loaded first by
    /// VerifyFormatsLoaded.
    /// </summary>
    public long? DeferredSstRecordPosition
    {
      get
      {
        return _deferredSstRecordPosition;
      }
      set
      {
        _deferredSstRecordPosition = value;
      }
    }

    public List<STYLEEXTRecordInfo> DeferredSTYLEEXTRecords
    {
      get
      {
        if ( _deferredSTYLEEXTRecords == null )
          _deferredSTYLEEXTRecords = new List<STYLEEXTRecordInfo>();
        return _deferredSTYLEEXTRecords;
      }
    }

    public List<STYLERecordInfo> DeferredSTYLERecords
    {
      get
      {
        if ( _deferredSTYLERecords == null )
          _deferredSTYLERecords = new List<STYLERecordInfo>();
        return _deferredSTYLERecords;
      }
    }

    public List<XFEXTRecordInfo> DeferredXFEXTRecords
    {
      get
      {
        if ( _deferredXFEXTRecords == null )
          _deferredXFEXTRecords = new List<XFEXTRecordInfo>();
        return _deferredXFEXTRecords;
      }
    }

    public List<XFRecordInfo> DeferredXFRecords
    {
      get
      {
        if ( _deferredXFRecords == null )
          _deferredXFRecords = new List<XFRecordInfo>();
        return _deferredXFRecords;
      }
    }

    /// <summary>
    /// The list of loaded cell formats. Index 15 is read by GetLoadedDefaultCellFormat.
    /// </summary>
    public List<WorksheetCellFormatData> Formats
    {
      get
      {
        return _commonData.Formats;
      }
    }

    public bool IgnoreXfExtData { get; set; }

    public List<WorkbookSerializationDataExcel2003.ImageHolder> Images
    {
      get
      {
        return _commonData.Images;
      }
    }

    /// <summary>
    /// Determines whether the spreadsheet is protected with a write-protection password.
    /// </summary>
    public bool IsWriteProtected { get; set; }

    /// <summary>
    /// Created on first access, like the deferred lists.
    /// </summary>
    public List<WorksheetCellComment> LoadedComments
    {
      get
      {
        if ( _loadedComments == null )
          _loadedComments = new List<WorksheetCellComment>();
        return _loadedComments;
      }
    }

    public List<WorkbookStyle> LoadedStyles
    {
      get
      {
        if ( _loadedStyles == null )
          _loadedStyles = new List<WorkbookStyle>();
        return _loadedStyles;
      }
    }

    public int NextWorksheetIndex
    {
      get;
      set;
    }

    public Core.Packaging.IPackageFactory PackageFactory
    {
      get
      {
        return _packageFactory;
      }
    }

    public Dictionary<WorksheetCellAddress, ExcelCalcValue> PendingSharedFormulaRoots
    {
      get
      {
        return _pendingSharedFormulaRoots;
      }
    }

    /// <summary>
    /// Assigned during record loading. LoadRecordHelper suspends and resumes the current record
    /// stream's transform, and the encryption-stream helper requires this transform to be the RC4
    /// CryptoAPI type.
    /// </summary>
    public Core.MsoCrypto.InPlaceTransform ReadRecordTransform { get; set; }

    public Dictionary<WorksheetCellAddress, Formula> SharedFormulasInCurrentWorksheet
    {
      get
      {
        return _sharedFormulasInCurrentWorksheet;
      }
    }

    public Stream WorkbookStream
    {
      get
      {
        return _commonData.WorkbookStream;
      }
    }

    public BinaryReader WorkbookStreamReader
    {
      get
      {
        return _workbookStreamReader;
      }
    }

    public Dictionary<int, ushort> WorksheetIdsByIndex
    {
      get
      {
        return _worksheetIdsByIndex;
      }
    }

    /// <summary>
    /// Null until LoadAllRecords reaches the first non-XF record after the XF run.
    /// </summary>
    public byte[] XfRecordData
    {
      get
      {
        return _commonData.XfRecordData;
      }
    }

    #endregion // Public properties

    #endregion // Properties

    #region Inner classes

    #region LoadAdditionalDataTokenVisitor

    /// <summary>
    /// Second pass over a parsed formula. It reads the data stored after the token block, namely
    /// array constants and the ranges of memory-area tokens, using the record stream that is
    /// current at the time.
    /// </summary>
    private class LoadAdditionalDataTokenVisitor : Infragistics.Reveal.Documents.Excel.FormulaUtilities.Tokens.FormulaTokenVisitor
    {
      /// <summary>
      /// One instance per thread, reused by every formula parsed on that thread.
      /// </summary>
      [ThreadStatic]
      private static LoadAdditionalDataTokenVisitor _instance;

      #region Data Fields

      public byte[] Data;
      public int DataIndex;
      private WorkbookLoadManagerExcel2003 _loadManager;

      #endregion // Data Fields

      #region Constructors

      private LoadAdditionalDataTokenVisitor()
        : base()
      { }

      #endregion // Constructors

      #region Methods

      #region Base class member overrides

      public override void Reset()
      {
        this.Data = null;
        this.DataIndex = 0;
        _loadManager = null;
        base.Reset();
      }

      /// <summary>
      /// Rows come from a byte and columns from a 16-bit value, each plus one. For example, 1 and 2
      /// give a 2 by 3 array. Its six constants fill (0,0), (1,0), (0,1), (1,1), (0,2) and (1,2),
      /// in that order.
      /// </summary>
      public override void VisitArrayToken( ArrayToken token )
      {
        Biff8RecordStream recordStream = _loadManager.CurrentRecordStream;

        int rows = recordStream.ReadByteFromBuffer( ref this.Data, ref this.DataIndex ) + 1;
        int columns = recordStream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex ) + 1;
        token.Values = new Constant[rows][];
        for ( int row = 0; row < rows; ++row )
          token.Values[row] = new Constant[columns];

        // Ordering of array constants is column-first.
        for ( int column = 0; column < columns; ++column )
        {
          for ( int row = 0; row < rows; ++row )
          {
            // Picks the constant type from the next bytes, after which Load reads its value.
            Constant constant = Constant.GetNextConstant( recordStream, ref this.Data, ref this.DataIndex );
            constant.Load( recordStream, ref this.Data, ref this.DataIndex );
            token.Values[row][column] = constant;
          }
        }
      }

      /// <summary>
      /// A 16-bit count is followed by that many cell-range addresses. A count of 0 leaves an empty
      /// array.
      /// </summary>
      public override void VisitMemAreaOperator( MemAreaOperator token )
      {
        Biff8RecordStream recordStream = _loadManager.CurrentRecordStream;
        ushort cRanges = recordStream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );

        token.Ranges = new CellAddressRange[cRanges];
        for ( int i = 0; i < cRanges; ++i )
          token.Ranges[i] = recordStream.ReadFormulaCellAddressRangeFromBuffer( ref this.Data, ref this.DataIndex );
      }

      #endregion // Base class member overrides

      #region Methods

      /// <summary>
      /// Returns this thread's single instance after overwriting its context, buffer, index and
      /// load manager.
      /// </summary>
      public static LoadAdditionalDataTokenVisitor Initialize( FormulaContext context, WorkbookLoadManagerExcel2003 loadManager, byte[] data, int dataIndex )
      {
        if ( _instance == null )
          _instance = new LoadAdditionalDataTokenVisitor();
        _instance.Context = context;
        _instance.Data = data;
        _instance.DataIndex = dataIndex;
        _instance._loadManager = loadManager;
        return _instance;
      }

      #endregion // Methods

      #endregion // Methods
    }

    #endregion // LoadAdditionalDataTokenVisitor

    #region LoadTokenVisitor

    /// <summary>
    /// First pass over formula bytes. It reads each token's fixed operands from the buffer.
    /// Operands that are not kept are still read so that DataIndex stays aligned, and name tokens
    /// are resolved or cached depending on how far loading has got.
    /// </summary>
    private class LoadTokenVisitor : FormulaTokenVisitor
    {
      [ThreadStatic]
      private static LoadTokenVisitor _instance;

      #region Data Fields

      public byte[] Data;
      public int DataIndex;
      private bool _isForExternalNamedReference;
      private WorkbookLoadManagerExcel2003 _loadManager;
      private BiffRecordStream _stream;

      #endregion // Data Fields

      #region Constructors

      private LoadTokenVisitor()
        : base()
      { }

      #endregion // Constructors

      #region Methods

      #region Base class member overrides

      /// <summary>
      /// Tokens without an override read no operand bytes.
      /// </summary>
      public override void DefaultVisit( FormulaToken token )
      {

      }

      public override void Reset()
      {
        this.Data = null;
        this.DataIndex = 0;
        _isForExternalNamedReference = false;
        _loadManager = null;
        _stream = null;
        base.Reset();
      }

      /// <summary>
      /// The sheet reference comes before the area in the data.
      /// </summary>
      public override void VisitArea3DToken( Area3DToken token )
      {
        token.WorksheetReference = Load3DData();
        this.VisitAreaToken( token );
      }

      /// <summary>
      /// An area error token's 8 operand bytes are skipped.
      /// </summary>
      public override void VisitAreaErrToken( AreaErrToken token )
      {
        _stream.ReadBytesFromBuffer( 8, ref this.Data, ref this.DataIndex );
      }

      public override void VisitAreaToken( AreaToken token )
      {
        token.CellAddressRange = _stream.ReadFormulaCellAddressRangeFromBuffer( ref this.Data, ref this.DataIndex );
      }

      /// <summary>
      /// Only the token's 7 fixed bytes are skipped here. Its values are read later by
      /// LoadAdditionalDataTokenVisitor.
      /// </summary>
      public override void VisitArrayToken( ArrayToken token )
      {
        _stream.ReadBytesFromBuffer( 7, ref this.Data, ref this.DataIndex );
      }

      /// <summary>
      /// Reads a count n, then n offsets and one more 16-bit value. For n = 3 that is 2 + 6 + 2 =
      /// 10 bytes, all of them discarded.
      /// </summary>
      public override void VisitAttrChooseToken( AttrChooseToken token )
      {
        int numberOfOffsets = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        for ( int i = 0; i < numberOfOffsets; ++i )
          _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      /// <summary>
      /// The operand of the next few attribute tokens is read and discarded.
      /// </summary>
      public override void VisitAttrIfToken( AttrIfToken token )
      {
        _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitAttrSkipToken( AttrSkipToken token )
      {
        _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitAttrSpaceToken( AttrSpaceToken token )
      {
        // The whitespace kind comes first and then the number of characters.
        token.WhitespaceType = ( WhitespaceType )_stream.ReadByteFromBuffer( ref this.Data, ref this.DataIndex );
        token.NumberOfWhitespaceChars = _stream.ReadByteFromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitAttrSumToken( AttrSumToken token )
      {
        _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitAttrVolatileToken( AttrVolatileToken token )
      {
        _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitBinaryOperatorToken( BinaryOperatorToken token )
      {
        // No additional data
      }

      /// <summary>
      /// Any nonzero byte reads as true.
      /// </summary>
      public override void VisitBoolToken( BoolToken token )
      {
        byte val = _stream.ReadByteFromBuffer( ref this.Data, ref this.DataIndex );
        token.Value = val > 0;
      }

      public override void VisitErrToken( ErrToken token )
      {
        token.Value = ErrorValue.FromValue( _stream.ReadByteFromBuffer( ref this.Data, ref this.DataIndex ) );
      }

      /// <summary>
      /// Reads a 16-bit row and a signed 16-bit column and builds an address with both parts marked
      /// as not relative.
      /// </summary>
      public override void VisitExpToken( ExpToken token )
      {
        int row = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        short col = _stream.ReadInt16FromBuffer( ref this.Data, ref this.DataIndex );
        token.CellAddress = new CellAddress( row, false, col, false );
      }

      /// <summary>
      /// Fixed-argument functions take their argument count from the function's minimum parameter
      /// count.
      /// </summary>
      public override void VisitFunctionOperator( FunctionOperator token )
      {
        token.Function = Infragistics.Reveal.Documents.Excel.FormulaUtilities.Function.GetFunction( _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex ) );
        token.ArgumentCount = token.Function.MinParams;
      }

      public override void VisitFunctionVOperator( FunctionVOperator token )
      {
        // For example, a byte of 0x83 gives 3 arguments once the top bit is cleared.
        byte numOfArgs = _stream.ReadByteFromBuffer( ref this.Data, ref this.DataIndex );
        numOfArgs &= 0x7F;  // Clear out reserved space

        ushort index = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        index &= 0x7FFF; // Clear out reserved space

        token.ArgumentCount = numOfArgs;
        token.Function = Infragistics.Reveal.Documents.Excel.FormulaUtilities.Function.GetFunction( index );

        // Add-in functions carry their name as an extra argument, which is not counted.
        if ( token.Function.IsAddIn )
          --token.ArgumentCount;
      }

      public override void VisitIntToken( IntToken token )
      {
        token.Value = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      /// <summary>
      /// Reads a 32-bit value, which is discarded, and then the size of the sub-expression.
      /// </summary>
      public override void VisitMemAreaOperator( MemAreaOperator token )
      {
        // Load IME Handle
        _stream.ReadUInt32FromBuffer( ref this.Data, ref this.DataIndex );
        // Load # of extra bytes used for an array subexpression 
        token.SizeOfRefSubExpression = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitMemErrOperator( MemErrOperator token )
      {
        // Load IME Handle
        _stream.ReadUInt32FromBuffer( ref this.Data, ref this.DataIndex );
        // Load # of extra bytes used for an array subexpression 
        token.SizeOfRefSubExpression = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      /// <summary>
      /// Has no 32-bit prefix, unlike the other memory operators.
      /// </summary>
      public override void VisitMemFuncOperator( MemFuncOperator token )
      {
        // (2 bytes) Number of extra bytes used for an array subexpression
        token.SizeOfRefSubExpression = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitMemNoMemOperator( MemNoMemOperator token )
      {
        // Load IME Handle
        _stream.ReadUInt32FromBuffer( ref this.Data, ref this.DataIndex );
        // Load # of extra bytes used for an array subexpression 
        token.SizeOfRefSubExpression = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitMissArgToken( MissArgToken token )
      {
        // No additional data
      }

      /// <summary>
      /// The stored name index is one-based and is converted to zero-based, so 5 becomes 4. The
      /// 16-bit value after it is skipped.
      /// </summary>
      public override void VisitNameToken( NameToken token )
      {
        ushort indexOfNameRecord = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        ResolveNamedReference( token, indexOfNameRecord - 1 );
      }

      /// <summary>
      /// Reads the sheet reference first and then the name index. If the reference is an unresolved
      /// external one for a sheet-scoped name, it is replaced by a matching internal sheet
      /// reference.
      /// </summary>
      public override void VisitNameXToken( NameXToken token )
      {
        token.WorksheetReference = Load3DData();
        ushort indexOfNameRecord = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        ResolveNamedReference( token, indexOfNameRecord - 1 );

        // [BUGFIX-26630] Unlike Excel and we, Spreadsheet Server writes named references as extern book names rather than named names, 
        // even when they refer to only a single worksheet. If the token cannot be resolved as an external book name, it tries workbook 
        // as the reference scope.
        if ( !_isForExternalNamedReference && token.WorksheetReference.FirstWorksheetIndex == -2 && token.NamedReference.ScopeInternal is Worksheet )
        {
          {
            // The first internal reference with a non-negative sheet index whose name scope
            // matches the name's scope is used.
            List<WorksheetReference> wsRefs = _loadManager.WorksheetReferences;
            for ( int i = 0, count = wsRefs.Count; i < count; i++ )
            {
              WorksheetReference wsRef = wsRefs[i];
              if ( !wsRef.IsExternal && wsRef.FirstWorksheetIndex >= 0 && wsRef.NamedReferenceScope == token.NamedReference.ScopeInternal )
              {
                token.WorksheetReference = wsRef;
                return;
              }
            }
          }
        }
      }

      /// <summary>
      /// Reads an 8-byte floating-point value.
      /// </summary>
      public override void VisitNumberToken( NumberToken token )
      {
        token.Value = _stream.ReadDoubleFromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitParenToken( ParenToken token )
      {
        // No additional data
      }

      public override void VisitRef3DToken( Ref3DToken token )
      {
        token.WorksheetReference = Load3DData();
        this.VisitRefToken( token );
      }

      /// <summary>
      /// The 4 operand bytes of a reference error token are skipped.
      /// </summary>
      public override void VisitRefErrToken( RefErrToken token )
      {
        _stream.ReadUInt32FromBuffer( ref this.Data, ref this.DataIndex );
      }

      public override void VisitRefToken( RefToken token )
      {
        token.CellAddress = _stream.ReadFormulaCellAddressFromBuffer( ref this.Data, ref this.DataIndex );
      }

      /// <summary>
      /// The string has an 8-bit length prefix, and its formatting is dropped.
      /// </summary>
      public override void VisitStrToken( StrToken token )
      {
        // The length and format flags
        token.Value = _stream.ReadFormattedStringFromBuffer( LengthType.EightBit, ref this.Data, ref this.DataIndex ).UnformattedString;
      }

      public override void VisitStructuredTableReference( StructuredTableReference token )
      {
      }

      /// <summary>
      /// Reads the same layout as VisitExpToken.
      /// </summary>
      public override void VisitTblToken( TblToken token )
      {
        int row = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
        short col = _stream.ReadInt16FromBuffer( ref this.Data, ref this.DataIndex );
        token.CellAddress = new CellAddress( row, false, col, false );
      }

      public override void VisitUnaryOperatorToken( UnaryOperatorToken token )
      {
        // No additional data
      }

      #endregion // Base class member overrides

      #region Methods

      /// <summary>
      /// The record stream that is current at this moment is kept for every read made by this pass.
      /// </summary>
      public static LoadTokenVisitor Initialize( FormulaContext context, WorkbookLoadManagerExcel2003 loadManager, bool isForExternalNamedReference, byte[] data, int dataIndex )
      {
        if ( _instance == null )
          _instance = new LoadTokenVisitor();
        _instance.Context = context;
        _instance.Data = data;
        _instance.DataIndex = dataIndex;
        _instance._loadManager = loadManager;
        _instance._stream = loadManager.CurrentRecordStream;
        _instance._isForExternalNamedReference = isForExternalNamedReference;
        return _instance;
      }

      /// <summary>
      /// Reads the sheet part of a 3D reference. External named-reference formulas store two sheet
      /// indexes into the most recent workbook reference; other formulas store one index into the
      /// load manager's sheet references.
      /// </summary>
      protected WorksheetReference Load3DData()
      {
        if ( _isForExternalNamedReference )
        {
          int extInfoType = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
          int index2 = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );

          List<WorkbookReferenceBase> extRefs = _loadManager.WorkbookReferences;
          WorkbookReferenceBase externalWorkbookReference = extRefs[extRefs.Count - 1];
          // For example, indexes 2 and 4 give both sheet names. Equal indexes leave sheetName2
          // null, which means a single sheet.
          string sheetName1 = externalWorkbookReference.GetWorksheetName( extInfoType );
          string sheetName2 = null;
          if ( extInfoType != index2 )
            sheetName2 = externalWorkbookReference.GetWorksheetName( index2 );
          return externalWorkbookReference.GetWorksheetReference( sheetName1, sheetName2 );
        }
        else
        {
          int indexToExtSheet = _stream.ReadUInt16FromBuffer( ref this.Data, ref this.DataIndex );
          return _loadManager.GetWorksheetReference( indexToExtSheet );
        }
      }

      /// <summary>
      /// After all names are loaded, the token is resolved at once. Before that, only its index is
      /// stored, and ResolveCachedNamedRecordIndexes resolves it later.
      /// </summary>
      public void ResolveNamedReference( NameToken nameToken, int indexToNameRecord )
      {
        if ( _loadManager._areAllNamedReferencesLoaded )
        {
          nameToken.Accept( _loadManager._nameReferenceResolver, indexToNameRecord );
        }
        else
        {
          _loadManager._indexToNameRecordByNameToken[nameToken] = indexToNameRecord;
        }
      }

      #endregion // Methods

      #endregion // Methods
    }

    #endregion // LoadTokenVisitor

    #region WorksheetReferenceResolver

    /// <summary>
    /// Attaches a named reference to a name token given its zero-based name-record index. It
    /// returns true for NameToken and NameXToken and false for any other token.
    /// </summary>
    private class ResolveNamedReferenceVisitor : FormulaTokenVisitor<int, bool>
    {
      #region Data Fields

      private readonly WorkbookLoadManagerExcel2003 _loadManager;

      #endregion // Data Fields

      #region Constructors

      public ResolveNamedReferenceVisitor( WorkbookLoadManagerExcel2003 loadManager )
        : base()
      {
        _loadManager = loadManager;
      }

      #endregion // Constructors

      #region Methods

      #region Base class member overrides

      public override bool DefaultVisit( FormulaToken token, int indexToNameRecord )
      {
        return false;
      }

      public override bool VisitNameToken( NameToken token, int indexToNameRecord )
      {
        // Plain name tokens index into the current workbook's names.
        token.NamedReference = _loadManager.Workbook.CurrentWorkbookReference.NamedReferences[indexToNameRecord];
        return true;
      }

      public override bool VisitNameXToken( NameXToken token, int indexToNameRecord )
      {
        // External name tokens index into the names of the workbook their sheet reference points
        // to, which is why the sheet reference must be loaded first.
        token.NamedReference = token.WorksheetReference.WorkbookReference.NamedReferences[indexToNameRecord];
        return true;
      }

      #endregion // Base class member overrides

      #endregion // Methods
    }

    #endregion // WorksheetReferenceResolver

    #endregion // Inner classes
  }
}
