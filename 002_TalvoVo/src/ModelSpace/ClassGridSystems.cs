/*
 * Reads the names of the grid or coordinate systems from a link that may belong to any of three
 * products, trying ETABS, then SAP2000, then CSiBridge. The count and names stay in private fields
 * that no member reads back. The typed constructors have empty bodies.
 */
using System;

using ETABSv1;
using SAP2000v1;


namespace TalvoVo.ModelSpace
{
    public class ClassGridSystems
    {
        int n_names = 0; string[] i_names; int result = -1;

        public ClassGridSystems(object m_link)
        {

            // If the link is not of the tried type, `as` yields null and the call throws, so the
            // catch moves on to the next product. When all three fail, result stays -1 and no
            // error escapes.
            try
            {
                var ETA = m_link as ETABSv1.cGridSys;
                result = ETA.GetNameList(ref n_names, ref i_names);

                
            }
            catch (Exception)
            {
                try
                {
                    var SAP = m_link as SAP2000v1.cCoordSys;
                result = SAP.GetNameList(ref n_names, ref i_names);
                }
                catch (Exception)
                {
                    try
                    {
                        var BRI = m_link as CSiBridge1.cCoordSys;
                result = BRI.GetNameList(ref n_names, ref i_names);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }
        /// <summary>
        /// These constructors do nothing, leaving n_names at 0, i_names null and result at -1.
        /// </summary>
        public ClassGridSystems(ETABSv1.cGridSys M_LINK)
        {
        }
        public ClassGridSystems(SAP2000v1.cCoordSys M_LINK)
        {
        }
        public ClassGridSystems(CSiBridge1.cCoordSys M_LINK)
        {
        }
    }

}
