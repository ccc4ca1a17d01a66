using System.Collections;
using System.Collections.Generic;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    using Infragistics.Reveal.Documents.Excel.FormulaUtilities.CalcEngine;
    using System.Diagnostics;

    /// <summary>
    /// A doubly-linked list of references, used for building the calculation network. It enables efficient operations to insert the references at a certain
    /// place within the calculation network (necessary since one reference can affect a reference that has been already calculated as part of the network)
    /// </summary>
    internal class CalculationNetworkLinkedList : IEnumerable<RefBase>
    {
        private RefBase _firstReference = null;
        private RefBase _lastReference = null;

        public CalculationNetworkLinkedList()
        {

        }

        public IEnumerator<RefBase> GetEnumerator()
        {
            RefBase current = this._firstReference;

            while (current != null)
            {
                yield return current;
                current = current.NextReferenceInCalcNetwork;
            }
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        public RefBase FirstReference
        {
            get { return this._firstReference; }
        }

        public RefBase LastReference
        {
            get { return this._lastReference; }
        }

        /// <summary>
        /// Inserts value right after afterNode; a null afterNode puts it at the front. The value is
        /// assumed not to be in any list already, since its old links are never cleared.
        /// </summary>
        public void AddAfter(RefBase afterNode, RefBase value)
        {
            if (afterNode == null)
            {
                if (this._firstReference != null)
                {
                    // The head must have no predecessor, or the new front node would split the
                    // chain.
                    Debug.Assert(this._firstReference.PreviousReferenceInCalcNetwork == null, "Previous reference in calc network is not null");
                    this._firstReference.PreviousReferenceInCalcNetwork = value;
                }

                value.NextReferenceInCalcNetwork = this._firstReference;
                this._firstReference = value;

                // An empty list gets value as both its head and its tail.
                if (this._lastReference == null)
                {
                    this._lastReference = value;
                }
            }
            else
            {
                // In this branch value.Next is only set when afterNode has a successor, so a value
                // inserted after the tail keeps whatever Next link it had.
                value.PreviousReferenceInCalcNetwork = afterNode;

                if (afterNode.NextReferenceInCalcNetwork != null)
                {
                    afterNode.NextReferenceInCalcNetwork.PreviousReferenceInCalcNetwork = value;
                    value.NextReferenceInCalcNetwork = afterNode.NextReferenceInCalcNetwork;
                }

                afterNode.NextReferenceInCalcNetwork = value;

                // Inserting after the tail makes value the new tail.
                if (this._lastReference == afterNode)
                {
                    this._lastReference = value;
                }
            }

            value.IsInCalcNetwork = true;
        }

        /// <summary>
        /// Adds the value node before the beforeNode node. If beforeNode is null, then the value node
        /// is added after the last node in the linked list (making it the last node)
        /// </summary>
        /// <param name="beforeNode">The node before which the new node value should be added</param>
        /// <param name="value">The value node to add</param>
        public void AddBefore(RefBase beforeNode, RefBase value)
        {
            if (beforeNode == null)
            {
                if (this._lastReference != null)
                {
                    // The tail must have no successor, or appending would cut off nodes.
                    Debug.Assert(this._lastReference.NextReferenceInCalcNetwork == null, "Next reference in calc network is not null");
                    this._lastReference.NextReferenceInCalcNetwork = value;
                }

                value.PreviousReferenceInCalcNetwork = this._lastReference;
                this._lastReference = value;

                if (this._firstReference == null)
                {
                    this._firstReference = value;
                }
            }
            else
            {
                value.NextReferenceInCalcNetwork = beforeNode;

                // When beforeNode is the head, value.Previous is not assigned here, so it keeps
                // any stale link it had.
                if (beforeNode.PreviousReferenceInCalcNetwork != null)
                {
                    beforeNode.PreviousReferenceInCalcNetwork.NextReferenceInCalcNetwork = value;
                    value.PreviousReferenceInCalcNetwork = beforeNode.PreviousReferenceInCalcNetwork;
                }

                beforeNode.PreviousReferenceInCalcNetwork = value;

                // Inserting before the head makes value the new head.
                if (this._firstReference == beforeNode)
                {
                    this._firstReference = value;
                }
            }

            value.IsInCalcNetwork = true;
        }

        public void AddToBeginning(RefBase value)
        {
            this.AddAfter(null, value);
        }

        public void AddToEnd(RefBase value)
        {
            this.AddBefore(null, value);
        }

        /// <summary>
        /// Nodes not flagged IsInCalcNetwork are ignored, so removing a node twice does nothing.
        /// </summary>
        public void Remove(RefBase value)
        {
            if (!value.IsInCalcNetwork)
            {
                return;
            }

            // Head and tail are moved off value before its links are cleared; removing the only
            // node leaves both null.
            if (this._firstReference == value)
            {
                this._firstReference = value.NextReferenceInCalcNetwork;
            }

            if (this._lastReference == value)
            {
                this._lastReference = value.PreviousReferenceInCalcNetwork;
            }

            if (value.NextReferenceInCalcNetwork != null)
            {
                value.NextReferenceInCalcNetwork.PreviousReferenceInCalcNetwork = value.PreviousReferenceInCalcNetwork;
            }

            if (value.PreviousReferenceInCalcNetwork != null)
            {
                value.PreviousReferenceInCalcNetwork.NextReferenceInCalcNetwork = value.NextReferenceInCalcNetwork;
            }

            // The node's links are cleared so a later insert or enumeration never follows them
            // into this list.
            value.NextReferenceInCalcNetwork = null;
            value.PreviousReferenceInCalcNetwork = null;
            value.IsInCalcNetwork = false;            
        }

        /// <summary>
        /// Iterates through each node and clears its links, then sets the references to first node and last node to null
        /// to indicate that the list is now empty
        /// </summary>
        public void Reset()
        {
            // The successor is read before ResetCalcNetworkInfo runs, because that call may clear
            // the link the loop needs next.
            for (RefBase refNode = this._firstReference, next = null; refNode != null; refNode = next)
            {
                next = refNode.NextReferenceInCalcNetwork;
                refNode.ResetCalcNetworkInfo();
            }

            this._firstReference = null;
            this._lastReference = null;
        }
    }

}
