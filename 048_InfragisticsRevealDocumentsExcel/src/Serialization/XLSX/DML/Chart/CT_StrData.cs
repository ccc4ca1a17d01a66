/*
 * Holds a chart's cached string points and turns them into a dense array indexed by point
 * position. Children arrive through SetProperty: the point count, each point in turn, and an
 * extension list. GetValues passes PtCount and Pt to GetValuesHelper. The helper calls back into
 * GetIndexAndValue to learn each point's index and text, then lays the texts out in an array sized
 * by the count.
 */
using System;
using System.Collections.Generic;

using Infragistics.Reveal.Documents.OfficeOpenXml.Core;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.NamespaceDefinitions;
using Infragistics.Reveal.Documents.OfficeOpenXml.Core.PartManagers;

using Infragistics.Reveal.Documents.OfficeOpenXml.Excel;


namespace Infragistics.Reveal.Documents.Excel.Serialization.XLSX.DML.Chart
{
	/// <summary>
	/// CT_StrData
	/// </summary>
	internal class CT_StrData : ISupportSetProperty, IProvideXValuesData
	{

		#region Properties

		private CT_UnsignedInt ptCountField;
		public CT_UnsignedInt PtCount
		{
			get
			{
				return this.ptCountField;
			}
			set
			{
				this.ptCountField = value;
			}
		}

		private List<CT_StrVal> ptField;
		public List<CT_StrVal> Pt
		{
			get
			{
				return this.ptField;
			}
			set
			{
				this.ptField = value;
			}
		}

		private List<CT_Extension> extLstField;
		public List<CT_Extension> ExtLst
		{
			get
			{
				return this.extLstField;
			}
			set
			{
				this.extLstField = value;
			}
		}


		#endregion


		#region ISupportSetProperty Members

		public void SetProperty(ElementPropertyIds propId, object value)
		{
			switch (propId)
			{

				case ElementPropertyIds.ptCount:
					this.PtCount = value as CT_UnsignedInt;
					break;

				// Each pt child is appended in arrival order, and the list is created on the first
				// one. A value that is not a CT_StrVal is added as null.
				case ElementPropertyIds.pt:
					if (this.Pt == null)
						this.Pt = new List<CT_StrVal>();
					this.Pt.Add(value as CT_StrVal);
					break;

				case ElementPropertyIds.extLst:
					this.ExtLst = value as CT_ExtensionList;
					break;


			}
		}

		#endregion

		public override string ToString()
		{
			Type toHelp = this.GetType();
			return toHelp == null ? base.ToString() : toHelp.Name;
		}


		#region Methods

		/// <summary>
		/// Shared with other IProvideXValuesData types, which pass themselves as impl so the helper
		/// can decode their own item type. For example, a count of 3 with points idx 0 "A" and idx
		/// 2 "C" gives ["A", null, "C"].
		/// </summary>
		internal static object[] GetValuesHelper( IProvideXValuesData impl, CT_UnsignedInt ptCount, System.Collections.IList ptList )
		{
			// A missing count element is treated as zero points, so the method returns an empty
			// array without reading ptList.
			int len = (int)(ptCount != null ? ptCount.Val : 0);

			if ( len == 0 )
			{
				return new object[] { };
			}

			Dictionary<int, object> cacheValues = new Dictionary<int, object>();
			// ptList must be non-null whenever the count is nonzero, because the foreach
			// enumerates it directly.
			foreach ( object item in ptList)
			{
				int index = 0;
				object value = null;

				impl.GetIndexAndValue(item, out index, out value);

				// Dictionary.Add throws ArgumentException if two points share an index.
				cacheValues.Add(index, value);
			}

			object[] ret = new object[ len ];

			// Only indexes below the count are copied, so a point whose index is at or above the
			// count is dropped. Positions with no point stay null.
			for ( int i = 0; i< len; i++)
			{
				object val = null;

				if ( cacheValues.TryGetValue( i, out val ) )
				{
					ret[ i ] = val;
				}
				else
				{
					ret[ i ] = null;
				}
			}

			return ret;
		}

		#endregion


		#region IProvideXValuesData implementation

		/// <summary>
		/// item must be a CT_StrVal, otherwise the cast yields null and reading Idx throws
		/// NullReferenceException. The uint index is cast to int.
		/// </summary>
		void IProvideXValuesData.GetIndexAndValue( object item, out int index, out object value )
		{
			CT_StrVal val = item as CT_StrVal;
			index = (int)val.Idx;
			value = val.V;
		}

		object[] IProvideXValuesData.GetValues()
		{
			return CT_StrData.GetValuesHelper( this, this.PtCount, this.Pt );
		}

		#endregion
	}

}
