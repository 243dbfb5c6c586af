/*
 * Builds a name-sorted collection of every area object in the model. It reads the name list with
 * the same ETABS, SAP2000, CSiBridge fallback and creates an ObjectClassArea for each name using
 * the shared points collection. Failures for a single area are absorbed in AddArea, so one bad
 * area does not stop the loop. The points passed in must already be loaded.
 */
using System;
using System.Collections.Generic;
using ETABSv1;
using SAP2000v1;


namespace TalvoVo.ModelSpace
{
    public class ObjectClassAreas

    {
        private ObjectClassPoints MM_POINTS;
        private ObjectClassPoints m_db_popoints;
        private int n_names = 0; private string[] i_names;
        /// <summary>
        /// Sorted by name with the default string comparer, so lookups and iteration follow that
        /// order.
        /// </summary>
        private SortedDictionary<string, ObjectClassArea> sord_AREAS = new SortedDictionary<string, ObjectClassArea>();
        private int callresult = -1;
        public ObjectClassAreas(object m_link, ObjectClassPoints i_db_points)
        {
            this.m_db_popoints = i_db_points;

            try
            {
                var ETA = m_link as ETABSv1.cAreaObj;
                callresult = ETA.GetNameList(ref n_names, ref i_names);
                // With zero areas, nothing is added and i_names is never iterated.
                if (n_names > 0)
                {
                    foreach (var po_name in i_names)
                    {
                        // The typed link is passed on, so each area's own first cast matches the
                        // product that listed it.
                        AddArea(ETA, po_name);
                    }
                }

            }
            catch (Exception)
            {
                try
                {
                    var SAP = m_link as SAP2000v1.cAreaObj;
                    callresult = SAP.GetNameList(ref n_names, ref i_names);
                    if (n_names > 0)
                    {
                        foreach (var po_name in i_names)
                        {
                            AddArea(SAP, po_name);
                        }
                    }
                }
                catch (Exception)
                {
                    try
                    {
                        var BRI = m_link as CSiBridge1.cAreaObj;
                        callresult = BRI.GetNameList(ref n_names, ref i_names);
                        if (n_names > 0)
                        {
                            foreach (var po_name in i_names)
                            {
                                AddArea(BRI, po_name);
                            }
                        }
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }
        /// <summary>
        /// An area whose corners are not all in the points collection, or whose name repeats, is
        /// left out, and the areas after it are still read.
        /// </summary>
        private void AddArea(object m_link, string po_name)
        {
            try
            {
                // Add throws on a repeated name, and the ObjectClassArea constructor throws on
                // unresolved corners. Both cases land in the empty catch.
                sord_AREAS.Add(po_name, new ObjectClassArea(m_link, po_name, m_db_popoints));
            }
            catch (Exception)
            {
            }
        }
    }

}
