/*
 * Loads one frame's data: section, GUID, end points, end length offsets, insertion point, group
 * assignments, transformation matrix and, for ETABS only, the selection flag. It tries ETABS, then
 * SAP2000, then CSiBridge. The end point names are resolved into ObjectClassPoint objects from the
 * shared points collection, and GetDesignOrientation then classifies the frame from their
 * coordinate differences. The points must therefore be loaded first. Any failure in the last
 * attempt is swallowed, so the frame keeps whatever fields were read before the failure.
 */
using System;

namespace TalvoVo.ModelSpace
{
    public class ObjectClassFrame : AbsObjectClassModel
    {
        /// <summary>
        /// Frame design type
        /// </summary>
        public enum FrameDesignOrientation { BEAM = 0, COLUMN = 1, BRACE = 2, NODESIGN = 3 };
        private bool m_AutoOffset = false;
        /// <summary>
        /// Only m_Rz has an explicit initializer; the other two lengths already default to 0.
        /// </summary>
        private double m_Length1, m_Length2, m_Rz = 0.0; private double[] m_Value;
        private bool m_IsGlobal = false;
        private int m_NumberGroups = 0; private string[] m_Groups;
        private int m_CardinalPoint = 0; private bool m_Mirror2 = false, m_StiffTransform = false; private double[] m_Offset1, m_Offset2; private string m_Csys;
        private FrameDesignOrientation m_FrameSubtype; private string m_SAuto;
        private string m_Point1, m_Point2;
        private ObjectClassPoint m_P1, m_P2;
        public ObjectClassFrame(object m_link, string i_name, ObjectClassPoints i_i_points) : base(i_name)
        {

            try
            {
                var ETA = m_link as ETABSv1.cFrameObj;
                result = ETA.GetSection(i_name, ref m_SectionName, ref m_SAuto);
                result = ETA.GetGUID(i_name, ref m_GUID);
                result = ETA.GetPoints(i_name, ref m_Point1, ref m_Point2);
                // The indexer throws if an end point name is not in the collection. That sends
                // control to the next product's branch, even when the link is an ETABS one.
                m_P1 = i_i_points.sord_POINTS[m_Point1];
                m_P2 = i_i_points.sord_POINTS[m_Point2];
                // This must follow the two lookups above, since GetDesignOrientation reads P1 and
                // P2 and would throw on null. If the lookups fail, FrameSubtype stays at its
                // default value, BEAM.
                m_FrameSubtype = GetDesignOrientation();
                result = ETA.GetEndLengthOffset(i_name, ref m_AutoOffset, ref m_Length1, ref m_Length2, ref m_Rz);
                result = ETA.GetInsertionPoint(i_name, ref m_CardinalPoint, ref m_Mirror2, ref m_StiffTransform, ref m_Offset1, ref m_Offset2, ref m_Csys);
                result = ETA.GetGroupAssign(i_name, ref m_NumberGroups, ref m_Groups);
                // `m_IsGlobal = true` is an assignment. It sets the field to true and passes true
                // as the last argument.
                result = ETA.GetTransformationMatrix(i_name, ref m_Value, m_IsGlobal = true);
                result = ETA.GetPoints(i_name, ref m_Point1, ref m_Point2);
                // The selection flag is read only in this branch. Frames loaded through SAP2000 or
                // CSiBridge keep IsSelected false.
                result = ETA.GetSelected(i_name, ref m_IsSelected);
            }
            catch (Exception)
            {
                // Besides a link of another product, this branch is also reached when an ETABS
                // frame's end point is missing from the collection.
                try
                {
                    var SAP = m_link as SAP2000v1.cFrameObj;
                    result = SAP.GetSection(i_name, ref m_SectionName, ref m_SAuto);
                    result = SAP.GetGUID(i_name, ref m_GUID);
                    result = SAP.GetPoints(i_name, ref m_Point1, ref m_Point2);
                    m_P1 = i_i_points.sord_POINTS[m_Point1];
                    m_P2 = i_i_points.sord_POINTS[m_Point2];
                    m_FrameSubtype = GetDesignOrientation();
                    result = SAP.GetEndLengthOffset(i_name, ref m_AutoOffset, ref m_Length1, ref m_Length2, ref m_Rz);
                    result = SAP.GetInsertionPoint(i_name, ref m_CardinalPoint, ref m_Mirror2, ref m_StiffTransform, ref m_Offset1, ref m_Offset2, ref m_Csys);
                    result = SAP.GetGroupAssign(i_name, ref m_NumberGroups, ref m_Groups);
                    result = SAP.GetTransformationMatrix(i_name, ref m_Value, m_IsGlobal = true);
                    result = SAP.GetPoints(i_name, ref m_Point1, ref m_Point2);
                }
                catch (Exception)
                {
                    try
                    {
                        var BRI = m_link as CSiBridge1.cFrameObj;
                        result = BRI.GetSection(i_name, ref m_SectionName, ref m_SAuto);
                        result = BRI.GetGUID(i_name, ref m_GUID);
                        result = BRI.GetPoints(i_name, ref m_Point1, ref m_Point2);
                        m_P1 = i_i_points.sord_POINTS[m_Point1];
                        m_P2 = i_i_points.sord_POINTS[m_Point2];
                        m_FrameSubtype = GetDesignOrientation();
                        result = BRI.GetEndLengthOffset(i_name, ref m_AutoOffset, ref m_Length1, ref m_Length2, ref m_Rz);
                        result = BRI.GetInsertionPoint(i_name, ref m_CardinalPoint, ref m_Mirror2, ref m_StiffTransform, ref m_Offset1, ref m_Offset2, ref m_Csys);
                        result = BRI.GetGroupAssign(i_name, ref m_NumberGroups, ref m_Groups);
                        result = BRI.GetTransformationMatrix(i_name, ref m_Value, m_IsGlobal = true);
                        result = BRI.GetPoints(i_name, ref m_Point1, ref m_Point2);
                    }
                    catch (Exception)
                    {
                        // Do nothing
                    }
                }
            }
        }
        /// <summary>
        /// The setter lets callers override the computed classification. Changing P1 or P2 does not
        /// recompute it.
        /// </summary>
        public ObjectClassFrame.FrameDesignOrientation FrameSubtype
        {
            get { return m_FrameSubtype; }
            set { m_FrameSubtype = value; }
        }
        public ObjectClassPoint P1
        {
            get { return m_P1; }
            set { m_P1 = value; }
        }
        public ObjectClassPoint P2
        {
            get { return m_P2; }
            set { m_P2 = value; }
        }
        /// <summary>
        /// Classifies by the absolute coordinate differences between the ends, using a fixed
        /// threshold of 1 in model units. NODESIGN is never returned. For example, (0,0,0) to
        /// (5,0,0.5) gives BEAM, (0,0,0) to (0.2,0.3,3) gives COLUMN, and (0,0,0) to (4,0,3) gives
        /// BRACE.
        /// </summary>
        public FrameDesignOrientation GetDesignOrientation()
        {
            // BRACE is what remains when neither test below matches.
            var result = FrameDesignOrientation.BRACE;
            var JX = m_P1.X - m_P2.X;
            var IY = m_P1.Y - m_P2.Y;
            var KZ = m_P1.Z - m_P2.Z;
            if (Math.Abs(KZ) < 1)
            { result = FrameDesignOrientation.BEAM; }
            // This test runs after the BEAM test and overrides it. A member shorter than 1 along
            // every axis is therefore classed as COLUMN.
            if (Math.Abs(JX) < 1 && Math.Abs(IY) < 1)
            { result = FrameDesignOrientation.COLUMN; }
            return result;
        }
    }
}
