/*
 * Loads every point of the model into a public name-sorted dictionary through the ETABS, SAP2000,
 * CSiBridge fallback, and converts a list of point names into an n-by-3 coordinate matrix. The
 * frame and area loaders look up their end and corner points in sord_POINTS, so this object must
 * be built before them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using MitaRio.Algebra; // Matriz

namespace TalvoVo.ModelSpace

{
    public class ObjectClassPoints
    {
        string[] i_names;
        /// <summary>
        /// Permite obtener la lista de punteros en forma de matriz.
        /// </summary>
        /// <param name="po_names"></param>
        /// <returns></returns>
        public double[][] MatrixPoints(string[] po_names)
        {
            // A null po_names makes Count() throw before any lookup.
            int n = po_names.Count();
            // Every row of the matrix returned here is replaced inside the loop.
            double[][] MIJ = Matrix2.GetMatrix_m_by_n(n, 3, 1);
            for (int i = 0; i < n; i++)
            {
                // A name missing from the dictionary throws. For ["P1","P2"], with P1 at (0,0,0)
                // and P2 at (0,0,3), the result is [[0,0,0],[0,0,3]].
                double x = sord_POINTS[po_names[i]].X;
                double y = sord_POINTS[po_names[i]].Y;
                double z = sord_POINTS[po_names[i]].Z;
                MIJ[i] = new double[] { x, y, z };
            }
            return MIJ;
        }
        /// <summary>
        /// This is a public field, so callers can add or remove points after loading; later lookups
        /// by frames or areas see those changes.
        /// </summary>
        public SortedDictionary<string, ObjectClassPoint> sord_POINTS = new SortedDictionary<string, ObjectClassPoint>();
        private int callresult = -1;
        private int n_names = -1;
        public ObjectClassPoints(object m_link)
        {

            try
            {
                var ETA = m_link as ETABSv1.cPointObj;
                callresult = ETA.GetNameList(ref n_names, ref i_names);
                // n_names starts at -1, so if GetNameList fails before setting it, the loop is
                // skipped.
                if (n_names > 0)
                {
                    foreach (var po_name in i_names)
                    {
                        // A repeated name makes Add throw. Control then moves to the next
                        // product's branch, and the points already added stay in the dictionary.
                        sord_POINTS.Add(po_name, new ObjectClassPoint(ETA, po_name));
                    }
                }
            }
            catch (Exception)
            {
                try
                {
                    var SAP = m_link as SAP2000v1.cPointObj;
                    callresult = SAP.GetNameList(ref n_names, ref i_names);
                    if (n_names > 0)
                    {
                        foreach (var po_name in i_names)
                        {
                            sord_POINTS.Add(po_name, new ObjectClassPoint(SAP, po_name));
                        }
                    }
                }
                catch (Exception)
                {
                    try
                    {
                        var BRI = m_link as CSiBridge1.cPointObj;
                        callresult = BRI.GetNameList(ref n_names, ref i_names);
                        if (n_names > 0)
                        {
                            foreach (var po_name in i_names)
                            {
                                sord_POINTS.Add(po_name, new ObjectClassPoint(BRI, po_name));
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
