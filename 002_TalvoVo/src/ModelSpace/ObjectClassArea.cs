/*
 * Loads one area object: its corner point names, section property and GUID through the product
 * API, trying ETABS, SAP2000 and CSiBridge in turn. It then looks up each corner in the shared
 * points collection to fill the X, Y and Z arrays. The points collection must already hold every
 * corner of this area.
 */
using System;
using MitaRio.Algebra;
namespace TalvoVo.ModelSpace
{
    public class ObjectClassArea : AbsObjectClassModel
    {
        int n_points = 0;
        string[] n_pointsNames;
        double[] m_X;
        double[] m_Y;
        double[] m_Z;
        double[][] MY_MATRIX_PO = new double[0][];
        public ObjectClassArea(object m_link, string i_name, ObjectClassPoints MM_DBPOINTS) : base(i_name)
        {
            try
            {
                var ETA = m_link as ETABSv1.cAreaObj;
                // Each call overwrites result, so only the GUID call's return code survives.
                result = ETA.GetPoints(i_name, ref n_points, ref n_pointsNames);
                result = ETA.GetProperty(i_name, ref m_SectionName);
                result = ETA.GetGUID(i_name, ref m_GUID);
            }
            catch (Exception)
            {
                try
                {
                    var SAP = m_link as SAP2000v1.cAreaObj;
                    result = SAP.GetPoints(i_name, ref n_points, ref n_pointsNames);
                    result = SAP.GetProperty(i_name, ref m_SectionName);
                    result = SAP.GetGUID(i_name, ref m_GUID);
                }
                catch (Exception)
                {
                    try
                    {
                        var BRI = m_link as CSiBridge1.cAreaObj;
                        result = BRI.GetPoints(i_name, ref n_points, ref n_pointsNames);
                        result = BRI.GetProperty(i_name, ref m_SectionName);
                        result = BRI.GetGUID(i_name, ref m_GUID);
                    }
                    catch (Exception)
                    {
                    }
                }
            }

            // This runs outside the product attempts. If all three failed, n_pointsNames is null
            // and MatrixPoints throws. A corner name missing from the points collection also
            // throws. Both escape the constructor to its caller.
            MY_MATRIX_PO = MM_DBPOINTS.MatrixPoints(n_pointsNames);
            // Each row built by MatrixPoints is [x, y, z], so columns 0, 1 and 2 give the
            // coordinates in the API's corner order. A four-corner area yields three arrays of
            // four values.
            m_X = Matrix2.GetArray_Col(MY_MATRIX_PO, 0);
            m_Y = Matrix2.GetArray_Col(MY_MATRIX_PO, 1);
            m_Z = Matrix2.GetArray_Col(MY_MATRIX_PO, 2);
        }
        /// <summary>
        /// N_Size is the corner count reported by GetPoints. It stays 0 if every product attempt
        /// failed.
        /// </summary>
        public int N_Size
        {
            get { return this.n_points; }
            private set { this.n_points = value; }
        }
        public string[] PointNames
        {
            get { return this.n_pointsNames; }
            private set { this.n_pointsNames = value; }
        }
        public double[] X
        {
            get { return m_X; }
            set { m_X = value; }
        }
        public double[] Y
        {
            get { return m_Y; }
            set { m_Y = value; }
        }
        public double[] Z
        {
            get { return m_Z; }
            set { m_Z = value; }
        }
    }
}
