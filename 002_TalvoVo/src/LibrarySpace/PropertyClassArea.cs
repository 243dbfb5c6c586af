/*
 * Reads one area (shell) section property by name from an ETABS, SAP2000 or CSiBridge
 * area-property object and keeps its material, thickness, color, notes and GUID. The constructor
 * picks a ReadFrom overload by the link's runtime type. Each overload passes fields by ref to the
 * API getter, which fills them, and keeps the return code in callresult. For ETABS the property
 * kind is found by trying slab, then wall, then deck. Exceptions are shown in a message box rather
 * than passed to the caller.
 */
using System;
using System.Windows.Forms;

namespace TalvoVo.LibrarySpace
{
    public class PropertyClassArea : AbsPropertyClassModel
    {
        public PropertyClassArea(object m_link, string m_name)
           : base(m_name)
        {
            try
            {
                if (m_link is ETABSv1.cPropArea)
                {
                    ReadFrom(m_link as ETABSv1.cPropArea, m_name);
                }
                else if (m_link is SAP2000v1.cPropArea)
                {
                    ReadFrom(m_link as SAP2000v1.cPropArea, m_name);
                }
                else
                {
                    // Any link that is neither ETABS nor SAP2000 lands here. If it is not a
                    // CSiBridge area object either, the cast gives null and the call inside
                    // ReadFrom throws, which that method catches and shows.
                    ReadFrom(m_link as CSiBridge1.cPropArea, m_name);
                }
            }
            catch (Exception s)
            {
                MessageBox.Show(s.ToString());
            }
        }

        #region INFO_MODEL
        /// <summary>
        /// Tipo de Seccion Transversal del Elemento
        /// </summary>
        public string PropAreaSubType
        {
            // Set only by the ETABS reader, to the name of the slab, wall or deck type; it stays
            // null for SAP2000 and CSiBridge.
            get; 
            set;
        }

        public double Thickness
        {
            get { return m_Thickness; }
            set { m_Thickness = value; }
        }
        #endregion

        #region INFO_PROP
        /// <summary>
        /// Material del Area
        /// </summary>
        public string Material 
        {
            get { return m_MatProp; }
            set { m_MatProp = value; }
        }

        /// <summary>
        /// Propiedades Mecanica de los Casacarones
        /// </summary>
        private int m_ShellType = -1;
        private string m_MatProp = "";
        private double m_MatAng = 0, m_Thickness = 0, m_Bending = 0;
        #endregion

        #region METODOS
        private void ReadFrom(ETABSv1.cPropArea mm_link,string m_name)
        {
            try
            {
                ETABSv1.eSlabType mm_slyabtype = ETABSv1.eSlabType.Slab;
                ETABSv1.eShellType mm_ShellType = ETABSv1.eShellType.ShellThin;
                // The shell type goes into a local and is not stored; a return of 0 is taken as
                // success and stops the cascade.
                callresult = mm_link.GetSlab(m_name, ref mm_slyabtype, 
                             ref mm_ShellType, ref m_MatProp, ref m_Thickness,ref  m_Color,  ref m_Notes,  ref m_GUID); 
                if(callresult == 0)
                {
                    this.PropAreaSubType = mm_slyabtype.ToString();
                }
                // Nonzero means the name was not read as a slab, so the same ref fields are tried
                // as a wall and then as a deck. Example: for a wall property GetSlab returns
                // nonzero and GetWall returns 0, so PropAreaSubType becomes the wall type name and
                // GetDeck is skipped.
                if (callresult != 0)
                {
                    ETABSv1.eWallPropType mm_WallType = ETABSv1.eWallPropType.Specified;
                    callresult = mm_link.GetWall(m_name, ref mm_WallType,
                                 ref mm_ShellType, ref m_MatProp, ref m_Thickness, ref m_Color, ref m_Notes, ref m_GUID);
                    // Set from the wall type whatever GetWall returned; a following deck attempt
                    // overwrites it.
                    this.PropAreaSubType = mm_WallType.ToString();
                } 
                if (callresult != 0)
                {
                    ETABSv1.eDeckType mm_DeckType = ETABSv1.eDeckType.Filled;
                    callresult = mm_link.GetDeck(m_name, ref mm_DeckType,
                                 ref mm_ShellType, ref m_MatProp, ref m_Thickness, ref m_Color, ref m_Notes, ref m_GUID);
                    this.PropAreaSubType = mm_DeckType.ToString();
                }
            }
            catch (Exception s)
            {
                MessageBox.Show(s.ToString()); 
            }
        }

        private void ReadFrom(CSiBridge1.cPropArea mm_link, string m_name)
        {
            try
            {  
                // SAP2000 and CSiBridge use a single shell getter, which also returns a material
                // angle and a bending value, kept in private fields.
                callresult = mm_link.GetShell(m_name, ref m_ShellType, ref m_MatProp,
                             ref m_MatAng, ref m_Thickness, ref m_Bending,
                             ref m_Color, ref m_Notes, ref m_GUID);
            }
            catch (Exception s)
            {
                MessageBox.Show(s.ToString());
            }
        }

        private void ReadFrom(SAP2000v1.cPropArea mm_link, string m_name)
        {
            try
            {
                callresult = mm_link.GetShell(m_name, ref m_ShellType, ref m_MatProp,
                             ref m_MatAng, ref m_Thickness, ref m_Bending,
                             ref m_Color, ref m_Notes, ref m_GUID);
            }
            catch (Exception s)
            {
                MessageBox.Show(s.ToString());
            }
        }
        #endregion
    }
}
