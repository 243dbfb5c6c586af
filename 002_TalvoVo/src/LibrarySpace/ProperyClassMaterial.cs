/*
 * Reads one material property by name from ETABS, SAP2000 or CSiBridge. It gets the material type,
 * color, notes and GUID, then the weight and mass per unit volume. The constructor tries each
 * program's material interface in turn and falls to the next when the as-cast yields null or a
 * call throws. Failures in the last branch are swallowed.
 */
using System;
using System.Windows.Forms;

namespace TalvoVo.LibrarySpace
{
    public sealed class ProperyClassMaterial : AbsPropertyClassModel
    {
        public ProperyClassMaterial(object m_link, string m_name)
            : base(m_name)
        {
            try
            {
                ETABSv1.eMatType mtemp0 = ETABSv1.eMatType.Concrete;
                ETABSv1.cPropMaterial mm_link = m_link as ETABSv1.cPropMaterial;
                // GetMaterial fills the base's color, notes and GUID through ref. Only the last
                // return code survives, because the next call overwrites callresult.
                callresult = mm_link.GetMaterial(m_name, ref mtemp0, ref m_Color,
                                                 ref m_Notes, ref m_GUID);
                // Name is the base property, set from m_name before this body runs, so it passes
                // the same name.
                callresult = mm_link.GetWeightAndMass(Name, ref m_Weight, ref m_Mass, 0);
                // Stored as the enum's text, for example Concrete; if every branch fails it stays
                // empty.
                m_MatType = mtemp0.ToString();
            }
            catch (Exception)
            {
                try
                {
                    SAP2000v1.eMatType mtemp0 = SAP2000v1.eMatType.Concrete;
                    SAP2000v1.cPropMaterial mm_link = m_link as SAP2000v1.cPropMaterial;
                    callresult = mm_link.GetMaterial(m_name, ref mtemp0, ref m_Color,
                                                     ref m_Notes, ref m_GUID);
                    callresult = mm_link.GetWeightAndMass(Name, ref m_Weight, ref m_Mass, 0);
                    m_MatType = mtemp0.ToString();
                }
                catch (Exception)
                {
                    try
                    {
                        CSiBridge1.eMatType mtemp0 = CSiBridge1.eMatType.Concrete;
                        CSiBridge1.cPropMaterial mm_link = m_link as CSiBridge1.cPropMaterial;
                        callresult = mm_link.GetMaterial(m_name, ref mtemp0, ref m_Color,
                                                         ref m_Notes, ref m_GUID);
                        callresult = mm_link.GetWeightAndMass(Name, ref m_Weight, ref m_Mass, 0);
                        m_MatType = mtemp0.ToString();
                    }
                    catch (Exception)
                    {

                    }
                } 
            }
        }

        #region INFO_MODEL
        /// <summary>
        /// Tipo de Material o Propiedeas Mecanicas de Material
        /// </summary>
        public string MatType
        {
            get { return m_MatType; }
        }
        private string m_MatType = "";

        /// <summary>
        /// Tipos de Items de Electivos
        /// </summary>
        public string MateralItemType 
        {
            get;
            set;
        }

        /// <summary>
        /// Masa del Material por Unidades de Volumen (Masa de Material por Unidad de Longitud al Cuadrado)
        /// </summary>
        public double Mass 
        {
            get { return m_Mass; }
        }
        /// <summary>
        /// Mass and weight stay 0 when no branch reads them, and both are read-only from outside.
        /// </summary>
        private double m_Mass = 0;

        /// <summary>
        /// Peso del Material por Unidades de Volumen (Masa de Material por Unidad de Longitud al Cuadrado)
        /// </summary>
        public double Weight 
        {
            get { return m_Weight; }
        }
        private double m_Weight = 0;
        #endregion
    }
}
