/*
 * Keeps up to 1024 released objects in a stack so later requests reuse them, calling the factory
 * only when the stack is empty.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    internal class ObjectPool<T> where T : class
    {
        private T[] _availableItems = new T[MaxSize];
        private Func<T> _factoryMethod;
        private int _freeIndex;
        private const int MaxSize = 1024;

        public ObjectPool(Func<T> factoryMethod)
        {
            _factoryMethod = factoryMethod;
        }

        public T GetItem()
        {
            if (_freeIndex == 0)
            {
                return _factoryMethod();
            }

            T[] availableItems = _availableItems;
            ObjectPool<T> pool = this;
            // Pops the most recently released item, so reuse is last-in, first-out.
            int index = _freeIndex -1;
            pool._freeIndex = index;
            return availableItems[index];
        }

        public void OnItemReleased(T item)
        {
            // Once 1024 items are held, further released items are dropped.
            if (_freeIndex != MaxSize)
            {
                _availableItems[_freeIndex++] = item;
            }
        }
    }
}
