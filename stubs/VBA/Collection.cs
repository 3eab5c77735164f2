// Stand-in for VBA.Collection, the VB6 run-time's collection, which GetVoices and GetOutputs
// return: items in order, numbered from 1, with Count, Item and enumeration.
namespace VBA
{
    using System;
    using System.Collections;
    using System.Collections.Generic;

    public class Collection : IEnumerable
    {
        private readonly List<object> items = new List<object>();

        public int Count => items.Count;

        public void Add(object item)
        {
            items.Add(item);
        }

        /// <summary>The item at a position from 1 to Count, as in VB6.</summary>
        public object Item(object index)
        {
            int position = Convert.ToInt32(index);
            if (position < 1 || position > items.Count)
            {
                throw new IndexOutOfRangeException("Subscript out of range");
            }
            return items[position - 1];
        }

        public IEnumerator GetEnumerator()
        {
            return items.GetEnumerator();
        }
    }
}
