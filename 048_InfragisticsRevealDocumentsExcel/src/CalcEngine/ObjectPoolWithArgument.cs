/*
 * Pools up to 1024 released objects like the single-type pool, but takes an argument on each
 * request: new objects receive it through the factory and reused ones through the reinitialize
 * callback.
 */
using System;

namespace Infragistics.Reveal.Documents.Excel.CalcEngine
{
    internal class ObjectPool<T, TArg> where T : class
    {
        private T[] _availableItems = new T[MaxSize];
        private Func<TArg, T> _factoryMethod;
        private int _freeIndex;
        private const int MaxSize = 1024;
        private Action<T, TArg> _reInitializeMethod;

        public ObjectPool(Func<TArg, T> factoryMethod, Action<T, TArg> reInitializeMethod)
        {
            _factoryMethod = factoryMethod;
            _reInitializeMethod = reInitializeMethod;
        }

        public T GetItem(TArg argument)
        {
            T item;
            if (_freeIndex == 0)
            {
                return _factoryMethod(argument);
            }

            T[] availableItems = _availableItems;
            ObjectPool<T, TArg> pool = this;
            int index = _freeIndex - 1;
            pool._freeIndex = index;
            item = availableItems[index];
            // Only reused items go through this callback, because fresh ones were already built
            // from the argument by the factory.
            _reInitializeMethod(item, argument);
            return item;
        }

        public void OnItemReleased(T item)
        {
            // Beyond 1024 stored items, further releases are ignored and the item is not kept.
            if (_freeIndex != MaxSize)
            {
                _availableItems[_freeIndex++] = item;
            }
        }
    }
}
