/*
 * Static helpers over string lists: dropping duplicates, merging two lists, joining two lists item
 * by item, and picking the values whose parallel int key matches a given key. The paired methods
 * need two non-empty lists of equal length. This is checked only by Debug.Assert, so release
 * builds skip the check.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using SAP2000v1;
using System.Diagnostics;

namespace TalvoVo

{
    public sealed class CSiListUtils
    {
        public static List<String> FilterListByDistinct(List<string> LOF)
        {
            return LOF.Distinct().ToList();
        }
        /// <summary>
        /// AddRange appends to LOF itself, so the caller's first list is changed. Distinct then
        /// keeps first occurrences in order: ["a","b"] and ["b","c"] return ["a","b","c"], while
        /// LOF now holds four items.
        /// </summary>
        public static List<String> FilterListByDistinct(List<string> LOF, List<string> LOF1)
        {
            LOF.AddRange(LOF1.ToArray());
            return LOF.Distinct().ToList();
        }
        public static List<String> Combine2List(List<string> LOF, List<string> LOF1)
        {
            // Both list have same number of elements.
            Debug.Assert(LOF.Count > 0);
            Debug.Assert(LOF1.Count > 0);
            Debug.Assert(LOF.Count == LOF1.Count);
            // N comes from the first list alone, so a shorter second list makes LOF1[i] throw once
            // i passes its end.
            int N = LOF.Count;
            List<string> LOFOUT = new List<string>();
            for (int i = 0; i < N; i++)
            {
                // The two items are joined with one space: "B1" and "W10" give "B1 W10".
                LOFOUT.Add(string.Format("{0} {1}", LOF[i], LOF1[i])); ;
            }
            return LOFOUT;
        }
        public static List<String> FilterStringListValuesWhereKeyIsInt(List<int> LOF_KEYS, List<string> LOF_VALUES, int key_comparer)
        {
            // Both list have same number of elements.
            Debug.Assert(LOF_KEYS.Count > 0);
            Debug.Assert(LOF_VALUES.Count > 0);
            Debug.Assert(LOF_KEYS.Count == LOF_VALUES.Count);
            int N = LOF_KEYS.Count;
            List<string> LOFOUT = new List<string>();
            for (int i = 0; i < N; i++)
            {
                // With keys [1,2,1], values [x,y,z] and key_comparer 1, the result is [x,z], kept
                // in input order.
                if (LOF_KEYS[i] == key_comparer) LOFOUT.Add(LOF_VALUES[i]);
            }
            return LOFOUT;
        }
    }
}
