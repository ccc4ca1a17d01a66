using System;
using System.Collections.Generic;
using Infragistics.Olap.Core.Data;

namespace Infragistics.Olap.Core
{
  /// <summary>
  /// Contains information about a <see cref="IPosition{TKey,TSortKey}"/>.
  /// </summary>
  /// <typeparam name="TKey"></typeparam>
  /// <typeparam name="TSortKey"></typeparam>
  public class PositionItemInfo<TKey, TSortKey> : Dictionary<TKey, PositionItemInfo<TKey, TSortKey>>
    where TKey : class
  {
    private TSortKey _sortKey;
    private IDictionary<TKey, object> _parentsToExpand;

    internal PositionItemInfo(IHierarchicalPositionItem<TKey, TSortKey> positionItem, int positionIndex, int positionItemIndex,
                              int positionSize)
    {
      _parentsToExpand = new Dictionary<TKey, object>();

      PositionItem = positionItem;
      PositionIndex = positionIndex;
      PositionItemIndex = positionItemIndex;
      PositionItemDepth = 0;
      PositionItemDepthMin = -1;
      PositionItemDepthMax = int.MaxValue;
      PositionSize = positionSize;
      if ( positionItem != null )
      {
        PositionItemDepth = PositionItem.Depth;
        Key = PositionItem.Key;
        ParentKey = PositionItem.ParentKey;
        HierarchyKey = PositionItem.HierarchyKey;
        HierarchyLevelKey = PositionItem.HierarchyLevelKey;
        SortKey = PositionItem.SortKey;
        Caption = PositionItem.Caption;
      }
    }

    /// <summary>
    /// The minimum <see cref="PositionItemDepth"/> value for the child <see cref="IPositionItem{TKey,TSortKey}"/> items.
    /// </summary>
    /// <remarks>Initially, this value will be '-1'. This value will be set after <see cref="AddChildObject"/> is called.</remarks>
    public int PositionItemDepthMin { get; private set; }

    /// <summary>
    /// The maximum <see cref="PositionItemDepth"/> value for the child <see cref="IPositionItem{TKey,TSortKey}"/> items.
    /// </summary>
    /// <remarks>Initially, this value will be '<see cref="int.MaxValue"/>'. This value will be set after <see cref="AddChildObject"/> is called.</remarks>
    public int PositionItemDepthMax { get; private set; }

    /// <summary>
    /// The member object.
    /// </summary>
    public IHierarchicalPositionItem<TKey, TSortKey> PositionItem { get; private set; }

    /// <summary>
    /// Gets a value representing the position index in the <see cref="PositionIndexDictionary{TKey,TSortKey}"/> dictionary.
    /// </summary>
    public int PositionIndex { get; private set; }

    /// <summary>
    /// Gets the depth of the <see cref="PositionItem"/>.
    /// </summary>
    public int PositionItemDepth { get; private set; }

    /// <summary>
    /// Gets a value representing the order in which these item objects were instantiated.
    /// </summary>
    /// <remarks>See <see cref="PositionItem"/>.</remarks>
    public int PositionItemIndex { get; private set;}

    /// <summary>
    /// Gets a value representing the index position of the member.
    /// </summary>
    public int PositionSize { get; private set; }

    /// <summary>
    /// Gets the <see cref="IPositionItem{TKey,TSortKey}.Key"/> for this member.
    /// </summary>
    public TKey Key { get; private set; }

    /// <summary>
    /// Gets the <see cref="IHierarchicalPositionItem{TKey,TSortKey}.ParentKey"/> for this member (if no parent, this value will be <c>null</c>).
    /// </summary>
    public TKey ParentKey { get; private set; }

    /// <summary>
    /// Gets the <see cref="IAxisHierarchyPositionItem{TKey,TSortKey}.HierarchyKey"/> for this member (if no parent, this value will be <c>null</c>).
    /// </summary>
    public TKey HierarchyKey { get; private set; }

    /// <summary>
    /// Gets the <see cref="IAxisHierarchyLevelPositionItem{TKey,TSortKey}.HierarchyLevelKey"/> for this member (if no parent, this value will be <c>null</c>).
    /// </summary>
    public TKey HierarchyLevelKey { get; private set; }

    /// <summary>
    /// Gets the <see cref="IPositionItem{TKey,TSortKey}.Caption"/> for this member.
    /// </summary>
    public string Caption { get; private set; }

    /// <summary>
    /// Gets/Sets the <see cref="IPositionItem{TKey,TSortKey}.SortKey"/> for this member.
    /// </summary>
    public TSortKey SortKey
    {
      get { return _sortKey; }
      set { _sortKey = value; }
    }

    /// <summary>
    /// Gets/Sets a flag indicating whether or not this object can be expanded (by default, this returns the value of <see cref="IHierarchicalPositionItem{TKey,TSortKey}.IsExpandable"/>).
    /// </summary>
    public bool IsExpandable { get; set; }

    /// <summary>
    /// Gets/Sets a flag indicating whether or not this object is currently expanded.
    /// </summary>
    public bool IsExpanded { get; set; }

    internal bool AddChildObject(IPosition<TKey, TSortKey> position, int index, IPosition<TKey, TSortKey> lookupPosition)
    {
      bool result = false;
      if ( PositionItemIndex == -1 )
      {
        result = true;
      }
      else if ( lookupPosition != null )
      {
        // make sure the parent's keys are equal
        if ( position[PositionItemIndex].Key != null )
        {
          var p = lookupPosition[PositionItemIndex];
          result = ( (TKey) position[PositionItemIndex].Key ).Equals( p.Key );
        }
      }
      if ( PositionItemIndex + 1 == PositionSize ) return result;

      bool result2 = AddChildObject( position, index, PositionItemIndex + 1, lookupPosition );

      return result & result2;
    }

    private bool AddChildObject(IPosition<TKey, TSortKey> position, int index, int positionItemIndex, IPosition<TKey, TSortKey> lookupPosition)
    {
      bool result;

      var positionMember = (IHierarchicalPositionItem<TKey, TSortKey>)position[positionItemIndex];
      if ( !ContainsKey( positionMember.Key ) )
      {
        PositionItemInfo<TKey, TSortKey> itemInfo = CreateInstance( positionMember, index, positionItemIndex, PositionSize );
        itemInfo.IsExpandable = positionMember.IsExpandable;

        if ( _parentsToExpand.ContainsKey( itemInfo.Key ) )
        {
          _parentsToExpand.Remove( itemInfo.Key );
          itemInfo.IsExpanded = true;
        }
        if ( positionMember.ParentKey != null )
        {
          PositionItemInfo<TKey, TSortKey> parentItemInfo = null;
          if ( TryGetValue( positionMember.ParentKey, out parentItemInfo ) )
          {
            parentItemInfo.IsExpanded = true;
          }
          else if ( !_parentsToExpand.ContainsKey( positionMember.ParentKey ) )
          {
            _parentsToExpand.Add( positionMember.ParentKey, null );
          }
        }

        result = itemInfo.AddChildObject( position, index, lookupPosition );
        Add( positionMember.Key, itemInfo );

        if ( PositionItemDepthMin == -1 )
        {
          PositionItemDepthMin = positionMember.Depth;
        }
        else
        {
          PositionItemDepthMin = Math.Min( PositionItemDepthMin, positionMember.Depth );
        }
        if ( PositionItemDepthMax == int.MaxValue )
        {
          PositionItemDepthMax = positionMember.Depth;
        }
        else
        {
          PositionItemDepthMax = Math.Max( PositionItemDepthMax, positionMember.Depth );
        }
        OnChildAdded( position, itemInfo );
      }
      else
      {
        result = this[positionMember.Key].AddChildObject( position, index, lookupPosition );
      }
      return result;
    }

    /// <summary>
    /// Called when a child <see cref="PositionItemInfo{TKey,TSortKey}"/> is added.
    /// </summary>
    /// <param name="position"></param>
    /// <param name="childItemInfo"></param>
    protected virtual void OnChildAdded(IPosition<TKey, TSortKey> position, PositionItemInfo<TKey, TSortKey> childItemInfo)
    {
    }

    /// <summary>
    /// Used internally.
    /// </summary>
    /// <param name="index"></param>
    /// <param name="positionSize"></param>
    /// <param name="memberIndex"></param>
    /// <param name="positionItem"></param>
    /// <returns></returns>
    protected virtual PositionItemInfo<TKey, TSortKey> CreateInstance(IHierarchicalPositionItem<TKey, TSortKey> positionItem, int index, int memberIndex,
                                                                            int positionSize)
    {
      return new PositionItemInfo<TKey, TSortKey>( positionItem, index, memberIndex, positionSize );
    }

    /// <summary>
    /// Gets the position index for the specified position items.
    /// </summary>
    public int GetIndex(IList<IPositionItem<TKey, TSortKey>> positionItems)
    {
      TKey[] keys = new TKey[positionItems.Count];
      for ( int i = 0; i < keys.Length; i++ )
      {
        keys[i] = positionItems[i].Key;
      }
      return GetIndex( keys);
    }

    public int GetIndex(TKey[] keys)
    {
      return GetIndex( keys, keys.Length );
    }

    private int GetIndex(TKey[] keys, int itemsCount)
    {
      // get the id of the last members
      if ( PositionItemIndex == itemsCount - 1 )
      {
        return PositionIndex;
      }
      else
      {
        PositionItemInfo<TKey, TSortKey> item;
        if ( !TryGetValue( keys[PositionItemIndex + 1], out item ) )
        {
          // member was not found
          return -1;
        }

        if ( item.Count == 0 )
        {
          return item.PositionIndex;
        }
        else
        {
          return item.GetIndex( keys, itemsCount );
        }
      }
    }
  }
}
