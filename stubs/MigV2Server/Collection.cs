// Stand-in for the Visual Basic 6 run time's Collection, which can't be had here: an ordered list
// whose items are numbered from 1, with the members that the callers use.
namespace MigV2Server
{
    using System;
    using System.Collections.Generic;

    public sealed class Collection : VBA.Collection
    {
        private readonly List<object> items = new List<object>();

        public object Item(object Index)
        {
            return this.items[Convert.ToInt32(Index) - 1];
        }

        public void Add(object Item)
        {
            this.items.Add(Item);
        }

        public int Count()
        {
            return this.items.Count;
        }

        /// <summary>The items of a caller's collection, which may be Nothing.</summary>
        internal static IEnumerable<object> ItemsOf(VBA.Collection theColl)
        {
            for (int i = 1; theColl != null && i <= theColl.Count(); i++)
                yield return theColl.Item(i);
        }

        /// <summary>Adds to the caller's collection, making one if it passed none; returns the count.</summary>
        internal static int Fill(ref VBA.Collection theColl, IEnumerable<object> items)
        {
            if (theColl == null)
                theColl = new Collection();
            foreach (object item in items)
                theColl.Add(item);
            return theColl.Count();
        }
    }
}
