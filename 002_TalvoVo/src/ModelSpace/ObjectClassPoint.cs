/*
 * Reads one point's Cartesian coordinates in the "Global" system, along with its GUID, trying
 * ETABS, SAP2000 and CSiBridge in turn. If all three fail, X, Y and Z stay 0 and GUID stays null,
 * with no error raised. Such a point then sits at the origin in frame classification and area
 * coordinates.
 */
using System;
namespace TalvoVo.ModelSpace
{
    public class ObjectClassPoint : AbsObjectClassModel
    {
        private double m_X;
        private double m_Y;
        private double m_Z;
        public ObjectClassPoint(object m_link, string i_name) : base(i_name)
        {
            try
            {
                var ETA = m_link as ETABSv1.cPointObj;
                // The same coordinate system name is passed in every branch, so the results are
                // comparable across products.
                result = ETA.GetCoordCartesian(i_name, ref m_X, ref m_Y, ref m_Z, "Global");
                result = ETA.GetGUID(i_name, ref m_GUID);
            }
            catch (Exception)
            {
                try
                {
                    var SAP = m_link as SAP2000v1.cPointObj;
                    result = SAP.GetCoordCartesian(i_name, ref m_X, ref m_Y, ref m_Z, "Global");
                    result = SAP.GetGUID(i_name, ref m_GUID);
                }
                catch (Exception)
                {
                    try
                    {
                        var BRI = m_link as CSiBridge1.cPointObj;
                        result = BRI.GetCoordCartesian(i_name, ref m_X, ref m_Y, ref m_Z, "Global");
                        result = BRI.GetGUID(i_name, ref m_GUID);
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }
        /// <summary>
        /// The setters change this shared object in place. Frames holding it see the new
        /// coordinates, but their FrameSubtype is not recomputed.
        /// </summary>
        public double X
        {
            get { return this.m_X; }
            set { this.m_X = value; }
        }
        public double Y
        {
            get { return this.m_Y; }
            set { this.m_Y = value; }
        }
        public double Z
        {
            get { return this.m_Z; }
            set { this.m_Z = value; }
        }
    }
}
