/*
 * Builds a name-sorted dictionary of every frame object in the model, reading the name list
 * through the ETABS, SAP2000, CSiBridge fallback. Each frame is built from the shared points
 * collection, which must already be loaded. Unlike the area collection, Add here is not guarded
 * per item, so one exception ends the whole product branch.
 */
using System;
using System.Collections.Generic;


namespace TalvoVo.ModelSpace
{
    public class ObjectClassFrames
    {
        private object my_linked;
        private ObjectClassPoints m_db_popoints;
        private int n_names = 0; private string[] i_names;
        /// <summary>
        /// Sorted by name with the default string comparer.
        /// </summary>
        private SortedDictionary<string, ObjectClassFrame> sord_FRAMES = new SortedDictionary<string, ObjectClassFrame>();
        private int callresult = -1;
        public ObjectClassFrames(object m_link, ObjectClassPoints i_db_points)
        {
            this.m_db_popoints = i_db_points;

            try
            {
                var ETA = m_link as ETABSv1.cFrameObj;
                callresult = ETA.GetNameList(ref n_names, ref i_names);
                // With zero frames, nothing is added and the name array is never iterated.
                if (n_names > 0)
                {
                    foreach (var po_name in i_names)
                    {
                        // ObjectClassFrame absorbs its own failures, so the Add is what can throw
                        // here, on a repeated name. That jumps to the next product's branch, and
                        // the frames already added stay in the dictionary.
                        sord_FRAMES.Add(po_name, new ObjectClassFrame(ETA, po_name, m_db_popoints));
                    }
                }

            }
            catch (Exception)
            {
                try
                {
                    var SAP = m_link as SAP2000v1.cFrameObj;
                    callresult = SAP.GetNameList(ref n_names, ref i_names);
                    if (n_names > 0)
                    {
                        foreach (var po_name in i_names)
                        {
                            sord_FRAMES.Add(po_name, new ObjectClassFrame(SAP, po_name, m_db_popoints));
                        }
                    }
                }
                catch (Exception)
                {
                    try
                    {
                        var BRI = m_link as CSiBridge1.cFrameObj;
                        callresult = BRI.GetNameList(ref n_names, ref i_names);
                        if (n_names > 0)
                        {
                            foreach (var po_name in i_names)
                            {
                                sord_FRAMES.Add(po_name, new ObjectClassFrame(BRI, po_name, m_db_popoints));
                            }
                        }
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }
    }

}
