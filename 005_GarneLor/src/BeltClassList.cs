/*
 * Holds belt objects of any type in one list and looks them up by SpecID, reading that property on
 * each item through late binding, in insertion order. The list is a static field, so every
 * instance shares it and each constructor call replaces it with an empty one.
 */
using ClassLibrary;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using System;
using System.Collections.Generic;
using System.Runtime.CompilerServices;

namespace GarneLor
{
    [Serializable]
    public class BeltClassList
    {
        private static List<object> al;

        public BeltClassList()
        {
            al = null;
            al = new List<object>();
        }

        public void AddList(ref object TimingBelt)
        {
            al.Add(RuntimeHelpers.GetObjectValue(TimingBelt));
        }

        /// <summary>
        /// Returns the shared list itself, so a caller's changes show through every instance.
        /// </summary>
        public List<object> GetBelt()
        {
            return al;
        }

        public object GetBelt(int SpecID)
        {
            int lastIndex = al.Count - 1;
            int index = 0;
            while (index <= lastIndex)
            {
                object belt = RuntimeHelpers.GetObjectValue(al[index]);
                // Compares by Visual Basic object rules with text comparison off. The first match
                // wins, and an item that has no SpecID member makes LateGet throw.
                if (Operators.ConditionalCompareObjectEqual(SpecID, NewLateBinding.LateGet(belt, null, "SpecID", new object[0], null, null, null), false))
                {
                    return belt;
                }
                index++;
            }
            return null;
        }

        public bool IsBelt(int SpecID)
        {
            int lastIndex = al.Count - 1;
            int index = 0;
            while (index <= lastIndex)
            {
                object belt = RuntimeHelpers.GetObjectValue(al[index]);
                if (Operators.ConditionalCompareObjectEqual(SpecID, NewLateBinding.LateGet(belt, null, "SpecID", new object[0], null, null, null), false))
                {
                    return true;
                }
                index++;
            }
            return false;
        }

        public int GetCount()
        {
            return al.Count;
        }

        public void FirstFlag()
        {

        }
    }
}
