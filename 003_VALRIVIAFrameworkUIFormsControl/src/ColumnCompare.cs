/*
 * Orders cell values for sorting. Nulls decide the result first. Two values of the same boolean,
 * char, integer, floating-point or DateTime type use that type's own CompareTo, and everything
 * else falls back to comparing ToString text, ignoring case when asked to. AbstractSheet uses a
 * case-sensitive instance as its default sort comparer.
 */
using System;
using System.Collections;

namespace VALRIVIA.Framework.UI.Forms.Control {
    public class ColumnCompare : IComparer {

        /// <summary>
        /// Passed to String.Compare in every text fallback; false for the parameterless
        /// constructor.
        /// </summary>
        private bool _ignoreCase;

        public ColumnCompare() : this(false) { }

        public ColumnCompare(bool ignoreCase) {
            _ignoreCase = ignoreCase;
        }

        public int Compare(object x, object y) {
            // A null x returns 1 before y is checked, so null sorts after any non-null value in
            // ascending order; two nulls also give 1.
            if (x == null)
                return 1;
            if (y == null)
                return -1;

            int ret = 0;

            // Types must match exactly to take the typed branch. Int32 2 against Int32 10 gives a
            // negative result, but Int32 2 against Int64 10 compares the text "2" with "10" and
            // gives a positive one.
            if (x.GetType().Equals(y.GetType())) {
                Type type = x.GetType();
                if (type.Equals(typeof(Boolean))) {
                    ret = ((Boolean)x).CompareTo((Boolean)y);
                }
                else if (type.Equals(typeof(Byte))) {
                    ret = ((Byte)x).CompareTo((Byte)y);
                }
                else if (type.Equals(typeof(Char))) {
                    ret = ((Char)x).CompareTo((Char)y);
                }
                else if (type.Equals(typeof(Int16))) {
                    ret = ((Int16)x).CompareTo((Int16)y);
                }
                else if (type.Equals(typeof(Int32))) {
                    ret = ((Int32)x).CompareTo((Int32)y);
                }
                else if (type.Equals(typeof(Int64))) {
                    ret = ((Int64)x).CompareTo((Int64)y);
                }
                else if (type.Equals(typeof(SByte))) {
                    ret = ((SByte)x).CompareTo((SByte)y);
                }
                else if (type.Equals(typeof(UInt16))) {
                    ret = ((UInt16)x).CompareTo((UInt16)y);
                }
                else if (type.Equals(typeof(UInt32))) {
                    ret = ((UInt32)x).CompareTo((UInt32)y);
                }
                else if (type.Equals(typeof(UInt64))) {
                    ret = ((UInt64)x).CompareTo((UInt64)y);
                }
                else if (type.Equals(typeof(Single))) {
                    ret = ((Single)x).CompareTo((Single)y);
                }
                else if (type.Equals(typeof(Double))) {
                    ret = ((Double)x).CompareTo((Double)y);
                }
                else if (type.Equals(typeof(DateTime))) {
                    ret = ((DateTime)x).CompareTo((DateTime)y);
                }
                else if (type.Equals(typeof(String))) {
                    // Strings and any other same-type values, such as decimals, use text
                    // comparison, so they are ordered by their ToString output.
                    ret = String.Compare(x.ToString(), y.ToString(), _ignoreCase);
                }
                else {
                    ret = String.Compare(x.ToString(), y.ToString(), _ignoreCase);
                }
            }
            else {
                ret = String.Compare(x.ToString(), y.ToString(), _ignoreCase);
            }
            return ret;
        }
    }
}
