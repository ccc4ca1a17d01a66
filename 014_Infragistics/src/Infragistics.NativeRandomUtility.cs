/*
 * Keeps one Random per instance; Next returns a value from min inclusive up to max exclusive.
 */
using System;

namespace Infragistics
{
    public class NativeRandomUtility
    {
        Random _r;

        public NativeRandomUtility()
        {
            _r = new Random();
        }

        public int Next(int min, int max)
        {
            if (_r == null) _r = new Random();
            return _r.Next(min, max);
        }
    }
}
