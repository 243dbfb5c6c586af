/*
 * Counts the beams, polybeams, contour plates, assemblies, grids and radial grids in the open
 * Tekla model once, when the object is built, and exposes each count as a settable property. Each
 * count comes from its own query through the inherited selector. One enumerator field is reused
 * for every query and ends up holding the radial-grid result.
 */
using System;
using System.Windows.Forms;
using Tekla.Structures;
using Tekla.Structures.Model;

namespace TalvoVo.BimLink.ModelSpace
{
    public class ClassModel: AbsBaseClassTekla
    {
        private ModelObjectEnumerator MOE;
        public ClassModel()
        {
            try
            {
                MOE = GetAllObjsWType(ModelObject.ModelObjectEnum.BEAM);
                m_beams = MOE.GetSize();

                MOE = GetAllObjsWType(ModelObject.ModelObjectEnum.POLYBEAM);
                m_polybeams = MOE.GetSize();

                MOE = GetAllObjsWType(ModelObject.ModelObjectEnum.CONTOURPLATE);
                m_contourplates = MOE.GetSize();

                MOE = GetAllObjsWType(ModelObject.ModelObjectEnum.ASSEMBLY);
                m_assemblies = MOE.GetSize();

                MOE = GetAllObjsWType(ModelObject.ModelObjectEnum.GRID);
                m_grids = MOE.GetSize();

                MOE = GetAllObjsWType(ModelObject.ModelObjectEnum.RADIALGRID);
                m_radialgrids = MOE.GetSize();
            }
            catch (Exception ex)
            {
                // A failing query stops the sequence. Counts already read keep their values and
                // the later ones stay at the int default of zero; for example, a failure on the
                // assembly query leaves m_assemblies, m_grids and m_radialgrids at 0.
                MessageBox.Show(ex.Message);
                return;
            }
            
        }

        public int m_beams { get; set; } 
        public int m_polybeams { get; set; }
        public int m_contourplates { get; set; }
        public int m_assemblies { get; set; }
        public int m_grids { get; set; }
        public int m_radialgrids { get; set; }
    }
}
