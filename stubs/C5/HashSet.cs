// Stand-in for the C5 collection library (not served by any registry here): only the
// HashSet<T> that DataTier makes with an equality comparer, handed on to the framework's set.
using System.Collections.Generic;

namespace C5
{
    public class HashSet<T> : System.Collections.Generic.HashSet<T>
    {
        public HashSet(IEqualityComparer<T> comparer) : base(comparer)
        {
        }
    }
}
