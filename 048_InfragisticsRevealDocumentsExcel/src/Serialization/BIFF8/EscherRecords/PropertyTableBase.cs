/*
 * Reads and writes an Escher property table: a run of 6-byte entries, each a 16-bit id and a
 * 32-bit value, followed by the variable-length data of every complex entry, in the same order as
 * the entries. Load decodes the id bits into type, complex and blip flags, and attaches a
 * referenced image to the shape on top of the load context stack. It then sorts the list and reads
 * each complex entry's data as a BinaryData. Save writes the entries and then their data back in
 * list order. The list-taking constructor prepares a table for saving by computing its count and
 * length, and derived classes reach the parsed list through Properties.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using Infragistics.Reveal.Documents.Core;

namespace Infragistics.Reveal.Documents.Excel.Serialization.BIFF8.EscherRecords {
    internal abstract class PropertyTableBase : EscherRecordBase {
        /// <summary>
        /// Each fUsef constant sits exactly 16 above its matching flag constant in the same group,
        /// for example FillStyleProp_fUsefRecolorFillAsPicture is 22 and
        /// FillStyleProp_fRecolorFillAsPicture is 6, so every value lies in the range 0 to 31.
        /// </summary>
        public const Int32 FillStyleProp_fUsefRecolorFillAsPicture = 22;
        public const Int32 FillStyleProp_fUsefUseShapeAnchor = 21;
        public const Int32 FillStyleProp_fUsefFilled = 20;
        public const Int32 FillStyleProp_fUsefHitTestFill = 19;
        public const Int32 FillStyleProp_fUsefillShape = 18;
        public const Int32 FillStyleProp_fUsefillUseRect = 17;
        public const Int32 FillStyleProp_fUsefNoFillHitTest = 16;
        public const Int32 FillStyleProp_fRecolorFillAsPicture = 6;
        public const Int32 FillStyleProp_fUseShapeAnchor = 5;
        public const Int32 FillStyleProp_fFilled = 4;
        public const Int32 FillStyleProp_fHitTestFill = 3;
        public const Int32 FillStyleProp_fillShape = 2;
        public const Int32 FillStyleProp_fillUseRect = 1;
        public const Int32 FillStyleProp_fNoFillHitTest = 0;

        public const Int32 GroupShapeProp_fUsefLayoutInCell = 31;
        public const Int32 GroupShapeProp_fUsefIsBullet = 30;
        public const Int32 GroupShapeProp_fUsefStandardHR = 29;
        public const Int32 GroupShapeProp_fUsefNoshadeHR = 28;
        public const Int32 GroupShapeProp_fUsefHorizRule = 27;
        public const Int32 GroupShapeProp_fUsefUserDrawn = 26;
        public const Int32 GroupShapeProp_fUsefAllowOverlap = 25;
        public const Int32 GroupShapeProp_fUsefReallyHidden = 24;
        public const Int32 GroupShapeProp_fUsefScriptAnchor = 23;
        public const Int32 GroupShapeProp_fUsefEditedWrap = 22;
        public const Int32 GroupShapeProp_fUsefBehindDocument = 21;
        public const Int32 GroupShapeProp_fUsefOnDblClickNotify = 20;
        public const Int32 GroupShapeProp_fUsefIsButton = 19;
        public const Int32 GroupShapeProp_fUsefOneD = 18;
        public const Int32 GroupShapeProp_fUsefHidden = 17;
        public const Int32 GroupShapeProp_fUsefPrint = 16;
        public const Int32 GroupShapeProp_fLayoutInCell = 15;
        public const Int32 GroupShapeProp_fIsBullet = 14;
        public const Int32 GroupShapeProp_fStandardHR = 13;
        public const Int32 GroupShapeProp_fNoshadeHR = 12;
        public const Int32 GroupShapeProp_fHorizRule = 11;
        public const Int32 GroupShapeProp_fUserDrawn = 10;
        public const Int32 GroupShapeProp_fAllowOverlap = 9;
        public const Int32 GroupShapeProp_fReallyHidden = 8;
        public const Int32 GroupShapeProp_fScriptAnchor = 7;
        public const Int32 GroupShapeProp_fEditedWrap = 6;
        public const Int32 GroupShapeProp_fBehindDocument = 5;
        public const Int32 GroupShapeProp_fOnDblClickNotify = 4;
        public const Int32 GroupShapeProp_fIsButton = 3;
        public const Int32 GroupShapeProp_fOneD = 2;
        public const Int32 GroupShapeProp_fHidden = 1;
        public const Int32 GroupShapeProp_fPrint = 0;

        public const Int32 LineStyleProp_fUsefLineOpaqueBackColor = 25;
        public const Int32 LineStyleProp_fUsefInsetPen = 22;
        public const Int32 LineStyleProp_fUsefInsetPenOK = 21;
        public const Int32 LineStyleProp_fUsefArrowheadsOK = 20;
        public const Int32 LineStyleProp_fUsefLine = 19;
        public const Int32 LineStyleProp_fUsefHitTestLine = 18;
        public const Int32 LineStyleProp_fUsefLineFillShape = 17;
        public const Int32 LineStyleProp_fUsefNoLineDrawDash = 16;
        public const Int32 LineStyleProp_fLineOpaqueBackColor = 9;
        public const Int32 LineStyleProp_fInsetPen = 6;
        public const Int32 LineStyleProp_fInsetPenOK = 5;
        public const Int32 LineStyleProp_fArrowheadsOK = 4;
        public const Int32 LineStyleProp_fLine = 3;
        public const Int32 LineStyleProp_fHitTestLine = 2;
        public const Int32 LineStyleProp_fLineFillShape = 1;
        public const Int32 LineStyleProp_fNoLineDrawDash = 0;

        public const Int32 ProtectionProp_fUsefLockAgainstUngrouping = 25;
        public const Int32 ProtectionProp_fUsefLockRotation = 24;
        public const Int32 ProtectionProp_fUsefLockAspectRatio = 23;
        public const Int32 ProtectionProp_fUsefLockPosition = 22;
        public const Int32 ProtectionProp_fUsefLockAgainstSelect = 21;
        public const Int32 ProtectionProp_fUsefLockCropping = 20;
        public const Int32 ProtectionProp_fUsefLockVertices = 19;
        public const Int32 ProtectionProp_fUsefLockText = 18;
        public const Int32 ProtectionProp_fUsefLockAdjustHandles = 17;
        public const Int32 ProtectionProp_fUsefLockAgainstGrouping = 16;
        public const Int32 ProtectionProp_fLockAgainstUngrouping = 9;
        public const Int32 ProtectionProp_fLockRotation = 8;
        public const Int32 ProtectionProp_fLockAspectRatio = 7;
        public const Int32 ProtectionProp_fLockPosition = 6;
        public const Int32 ProtectionProp_fLockAgainstSelect = 5;
        public const Int32 ProtectionProp_fLockCropping = 4;
        public const Int32 ProtectionProp_fLockVertices = 3;
        public const Int32 ProtectionProp_fLockText = 2;
        public const Int32 ProtectionProp_fLockAdjustHandles = 1;
        public const Int32 ProtectionProp_fLockAgainstGrouping = 0;

        public const Int32 ShapeProp_fUsefPolicyLabel = 25;
        public const Int32 ShapeProp_fUsefPolicyBarcode = 24;
        public const Int32 ShapeProp_fUsefFlipHOverride = 23;
        public const Int32 ShapeProp_fUsefFlipVOverride = 22;
        public const Int32 ShapeProp_fUsefOleIcon = 21;
        public const Int32 ShapeProp_fUsefPreferRelativeResize = 20;
        public const Int32 ShapeProp_fUsefLockShapeType = 19;
        public const Int32 ShapeProp_fUsefInitiator = 18;
        public const Int32 ShapeProp_fUsefDeleteAttachedObject = 17;
        public const Int32 ShapeProp_fUsefBackground = 16;
        public const Int32 ShapeProp_fPolicyLabel = 9;
        public const Int32 ShapeProp_fPolicyBarcode = 8;
        public const Int32 ShapeProp_fFlipHOverride = 7;
        public const Int32 ShapeProp_fFlipVOverride = 6;
        public const Int32 ShapeProp_fOleIcon = 5;
        public const Int32 ShapeProp_fPreferRelativeResize = 4;
        public const Int32 ShapeProp_fLockShapeType = 3;
        public const Int32 ShapeProp_fInitiator = 2;
        public const Int32 ShapeProp_fDeleteAttachedObject = 1;
        public const Int32 ShapeProp_fBackground = 0;

        public const Int32 TextProp_fUsefSelectText = 20;
        public const Int32 TextProp_fUsefAutoTextMargin = 19;
        public const Int32 TextProp_fUsefRotateText = 18;
        public const Int32 TextProp_fUsefFitShapeToText = 17;
        public const Int32 TextProp_fUsefFitTextToShape = 16;
        public const Int32 TextProp_fSelectText = 4;
        public const Int32 TextProp_fAutoTextMargin = 3;
        public const Int32 TextProp_fRotateText = 2;
        public const Int32 TextProp_fFitShapeToText = 1;
        public const Int32 TextProp_fFitTextToShape = 0;

        /// <summary>
        /// Null until Load runs or the list-taking constructor sets it; Save enumerates it without
        /// a null check, while ToString tolerates null.
        /// </summary>
        private List<PropertyTableBase_PropertyValue> properties;

    #region Constructor
        /// <summary>
        /// Builds a version 3 table for saving whose Instance is the entry count and whose length
        /// is 6 bytes per entry plus each complex entry's buffer size, e.g. two entries with one
        /// 10-byte complex buffer give 6 + 6 + 10 = 22. properties.Count is read in the constructor
        /// chain, so a null list throws before any field is set, and every complex Value must be a
        /// BinaryData or the cast throws.
        /// </summary>
        public PropertyTableBase(List<PropertyTableBase_PropertyValue> properties)
            : this(((Byte)3), ((UInt16)properties.Count), 0) {
            this.properties = properties;

            UInt32 recordLength = (UInt32)0;
            foreach (var property in this.properties) {
                recordLength += 6;
                if (property.IsComplex) {
                    recordLength += (UInt32)((BinaryData)property.Value).Buffer.Length;
                }
            }

            this.RecordLength = recordLength;
        }
    #endregion // Constructor

    #region Constructor
        /// <summary>
        /// Used when a record header has been read: Instance carries the number of 6-byte entries
        /// Load will read.
        /// </summary>
        public PropertyTableBase(Byte version, UInt16 instance, UInt32 recordLength)
            : base(version, instance, recordLength) {
        }
    #endregion // Constructor

    #region Load
        /// <summary>
        /// The shape on top of the context stack, if any, receives the image named by a blip-id
        /// entry. Data for complex entries is read only after all fixed entries, because the stream
        /// holds every 6-byte entry first.
        /// </summary>
        public override void Load(WorkbookLoadManagerExcel2003 loadManager) {
            WorksheetShape shape = loadManager.ContextStack.Get<WorksheetShape>() as WorksheetShape;

            this.properties = new List<PropertyTableBase_PropertyValue>();

            bool foundBlipId = false;
            for (int i = 0; i < this.Instance; i++) {
                UInt16 propertyId = loadManager.CurrentRecordStream.ReadUInt16();
                UInt32 propertyValue = loadManager.CurrentRecordStream.ReadUInt32();

                // The low 14 bits give the property type and the top bit marks complex data; bit
                // 14 counts as a blip id only on a non-complex entry, e.g. id 0xC104 gives type
                // 0x104, complex true, blip id false.
                PropertyType propertyType = (PropertyType)(propertyId & 0x3fffU);
                bool isComplex = (propertyId & 0x8000U) == 0x8000 ? true : false;
                bool isBlipId = (propertyId & 0x4000U) == 0x4000 && !isComplex ? true : false;

                PropertyTableBase_PropertyValue property = new PropertyTableBase_PropertyValue(
                    propertyType,
                    propertyValue,
                    isComplex,
                    isBlipId);

                if (isBlipId && shape != null) {
                    foundBlipId = true;

                    IWorksheetImage shapeWithImage = shape as IWorksheetImage;
                    // A blip id is a 1-based index into the loaded images, so value 3 selects
                    // Images[2]; zero or a value past the image count leaves the shape's image
                    // untouched.
                    if (shapeWithImage != null &&
                        propertyValue >= 1 &&
                        propertyValue <= loadManager.Images.Count()) {
                        shapeWithImage.Image =
                            loadManager.Images[(Int32)propertyValue - 1].Image;
                    }
                }

                this.properties.Add(property);
            }

            // Complex data is read in the sorted order, which follows
            // PropertyTableBase_PropertyValue's comparison; Save also writes data in list order,
            // so a loaded table writes its data back in the order it was read.
            this.properties.Sort();

            foreach (PropertyTableBase_PropertyValue property in this.properties) {
                if (property.IsComplex) {
                    // For a complex entry the stored 32-bit value is the byte length of its
                    // trailing data, replaced here by the data itself; a length above
                    // Int32.MaxValue turns negative and GetReadableLength then reads nothing.
                    Int32 bufferLength = (Int32)(UInt32)property.Value;
                    if (bufferLength == 0) {
                        property.Value = new BinaryData(new Byte[0]);
                    }
                    else if (property.IsIMsoArray) {
                        // An IMsoArray buffer starts with three 16-bit fields: element count,
                        // count in memory and element size, where size 0xFFF0 means 4 bytes per
                        // element. Buffers shorter than this 6-byte header are read raw below.
                        if (bufferLength >= 6) {
                            Byte[] compositeBuffer = loadManager.CurrentRecordStream.ReadBytes(6);
                            UInt16 numberOfElements = BitConverter.ToUInt16(compositeBuffer, 0);
                            UInt16 numberOfElementsInMemory = BitConverter.ToUInt16(compositeBuffer, 2);
                            UInt16 sizeOfElementsInBytes = BitConverter.ToUInt16(compositeBuffer, 4);
                            // Widened to Int64 because two 16-bit values can multiply past
                            // Int32.MaxValue, e.g. 65535 * 65535.
                            Int64 numberOfBytesInMemory = (Int64)numberOfElements * (sizeOfElementsInBytes == 0xFFF0 ? 4 : sizeOfElementsInBytes);

                            // Reads the larger of the computed element bytes and what the stated
                            // length leaves after the header: 3 elements of size 0xFFF0 need 12
                            // bytes, a stated length of 20 leaves 14, so 14 bytes are read, capped
                            // by GetReadableLength.
                            Int32 remainingBytes = bufferLength - 6, 
                                bytesToRead = GetReadableLength(loadManager, Math.Max(numberOfBytesInMemory, remainingBytes));
                            Byte[] elementsBuffer = loadManager.CurrentRecordStream.ReadBytes(bytesToRead);

                            // The header bytes are kept in front of the elements so the stored
                            // buffer has the same layout as the bytes read.
                            Byte[] finalBuffer = new Byte[compositeBuffer.Length + elementsBuffer.Length];
                            System.Buffer.BlockCopy(compositeBuffer, 0, finalBuffer, 0, compositeBuffer.Length);
                            System.Buffer.BlockCopy(elementsBuffer, 0, finalBuffer, compositeBuffer.Length, elementsBuffer.Length);

                            property.Value = new BinaryData(finalBuffer);
                        }
                        else {
                            property.Value = new BinaryData(loadManager.CurrentRecordStream.ReadBytes(GetReadableLength(loadManager, bufferLength)));
                        }
                    }
                    else {
                        property.Value = new BinaryData(loadManager.CurrentRecordStream.ReadBytes(GetReadableLength(loadManager, bufferLength)));
                    }
                }
            }
        }

        /// <summary>
        /// Clamps a requested length into 0 to the stream's total Length, e.g. 500 against a
        /// 120-byte stream gives 120 and -4 gives 0; it compares with Length, not with the bytes
        /// left after the current position.
        /// </summary>
        private static Int32 GetReadableLength(WorkbookLoadManagerExcel2003 loadManager, Int64 length) {
            return (Int32)Math.Max(0L, Math.Min(length, (Int64)loadManager.CurrentRecordStream.Length));
        }
    #endregion // Load

    #region Save
        /// <summary>
        /// Writes every 6-byte entry first and then the data of each complex entry, the layout Load
        /// expects.
        /// </summary>
        public override void Save(WorkbookSaveManagerExcel2003 saveManager) {
            base.Save(saveManager);

            foreach (PropertyTableBase_PropertyValue property in this.properties) {
                UInt32 bufferLength = (UInt32)0;
                UInt16 propertyId = (UInt16)0;

                propertyId |= (UInt16)property.PropertyType;

                if (property.IsComplex) {
                    // A complex entry gets both bit 15 and bit 14, yet Load ignores bit 14 on
                    // complex ids, so it reloads with IsBlipId false. A complex Value that is not
                    // a BinaryData is written with length 0 and no data.
                    propertyId |= 0xC000;

                    BinaryData buffer = property.Value as BinaryData;
                    if (buffer != null) {
                        bufferLength = (UInt32)buffer.Buffer.Length;
                    }
                }
                else {
                    // Unboxing: the Value of a non-complex entry must be a boxed UInt32 or this
                    // throws InvalidCastException.
                    bufferLength = (UInt32)property.Value;
                }

                if (property.IsBlipId) {
                    propertyId |= 0x4000;
                }

                saveManager.CurrentRecordStream.Write(propertyId);
                saveManager.CurrentRecordStream.Write(bufferLength);
            }

            foreach (PropertyTableBase_PropertyValue property in this.properties) {
                if (property.IsComplex) {
                    BinaryData buffer = property.Value as BinaryData;
                    if (buffer != null) {
                        saveManager.CurrentRecordStream.Write(buffer.Buffer);
                    }
                }
            }
        }
    #endregion // Save

    #region Properties

        /// <summary>
        /// Returns the field itself, not a copy, so changes a derived class makes to the list show
        /// up in Save and ToString.
        /// </summary>
        protected List<PropertyTableBase_PropertyValue> Properties {
            get { return this.properties; }
        }
    #endregion // Properties

    #region ToString

        /// <summary>
        /// Dumps each entry's index, type and value between dashed lines.
        /// </summary>
        public override String ToString() {
            StringBuilder sb = new StringBuilder();

            sb.Append("------------------------------");

            sb.Append("\n");
            sb.Append(base.ToString());
            sb.Append("\n\n");

            if (this.properties != null) {
                for (int i = 0; i < this.properties.Count; i++) {
                    sb.AppendFormat("Property {0}: {1}\n",
                        i,
                        this.properties[i].PropertyType);

                    if (this.properties[i].PropertyType == PropertyType.BLIPName || 
                        this.properties[i].PropertyType == PropertyType.GroupShapeName || 
                        this.properties[i].PropertyType == PropertyType.GroupShapeDescription) {
                        // Name and description values are decoded as UTF-16 with their final two
                        // bytes dropped; Math.Max keeps a buffer shorter than 2 bytes from giving
                        // a negative count. These values must be BinaryData or the cast throws.
                        sb.AppendFormat("\tValue: {0}\n", Encoding.Unicode.GetString(((BinaryData)this.properties[i].Value).Buffer, 0, Math.Max(0, ((BinaryData)this.properties[i].Value).Buffer.Length - 2)));
                    }
                    else if (this.properties[i].Value is Byte[]) {
                        // A raw byte array prints as hex pairs joined by dashes.
                        sb.AppendFormat("\tValue: {0}\n", BitConverter.ToString((Byte[])this.properties[i].Value));
                    }
                    else {
                        sb.AppendFormat("\tValue: {0}\n", this.properties[i].Value);
                    }
                }
            }

            sb.Append("------------------------------");

            return sb.ToString();
        }
    #endregion // ToString
    }
}
