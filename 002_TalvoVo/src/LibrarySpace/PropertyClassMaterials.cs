/*
 * Builds a name-keyed dictionary of material properties from an untyped host link. The constructor
 * first treats the link as an ETABS cPropMaterial, then a SAP2000 one, then a CSiBridge one, and
 * moves on only if the previous attempt throws. Each attempt asks for the names of steel materials
 * and wraps each name in a ProperyClassMaterial. It then translates that material's MatType string
 * through eqMats and stores the result under the name. The export methods return the dictionary
 * itself or new lists of its values or keys.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace TalvoVo.LibrarySpace
{

    public class PropertyClassMaterials : AbsCSiBaseClass
    {
        /// <summary>
        /// Maps eMatType names to MaterialItemTypeEnum names, as strings, for example "Aluminum" to
        /// "MATERIAL_STEEL". Steel, Aluminum and ColdFormed go to steel, and Concrete goes to
        /// concrete. NoDesign, Rebar, Tendon and Masonry go to misc.
        /// </summary>
        Dictionary<string, string> eqMats;

        enum MaterialItemTypeEnum
        {
            MATERIAL_UNKNOWN = 0,
            MATERIAL_STEEL = 1,
            MATERIAL_CONCRETE = 2,
            MATERIAL_TIMBER = 3,
            MATERIAL_MISC = 4,
            MATERIAL_REBAR = 5,
            MATERIAL_REBAR_MESH = 6
        }


        enum eMatType
        {
            Steel = 1,
            Concrete = 2,
            NoDesign = 3,
            Aluminum = 4,
            ColdFormed = 5,
            Rebar = 6,
            Tendon = 7,
            Masonry = 8
        };

        /// <summary>
        /// Holds the return code of the last GetNameList call. Being readonly, it may be assigned
        /// only inside this constructor.
        /// </summary>
        readonly int result = -1;

        /// <summary>
        /// Keyed by material name, and Dictionary.Add throws if a name is added twice.
        /// </summary>
        readonly Dictionary<string, ProperyClassMaterial> DictIdtems;
        public PropertyClassMaterials(object m_link)
        {

            this.eqMats = new Dictionary<string, string>();
            this.eqMats.Add(eMatType.Steel.ToString(), MaterialItemTypeEnum.MATERIAL_STEEL.ToString());
            this.eqMats.Add(eMatType.Concrete.ToString(), MaterialItemTypeEnum.MATERIAL_CONCRETE.ToString());
            this.eqMats.Add(eMatType.NoDesign.ToString(), MaterialItemTypeEnum.MATERIAL_MISC.ToString());
            this.eqMats.Add(eMatType.Aluminum.ToString(), MaterialItemTypeEnum.MATERIAL_STEEL.ToString());
            this.eqMats.Add(eMatType.ColdFormed.ToString(), MaterialItemTypeEnum.MATERIAL_STEEL.ToString());
            this.eqMats.Add(eMatType.Rebar.ToString(), MaterialItemTypeEnum.MATERIAL_MISC.ToString());
            this.eqMats.Add(eMatType.Tendon.ToString(), MaterialItemTypeEnum.MATERIAL_MISC.ToString());
            this.eqMats.Add(eMatType.Masonry.ToString(), MaterialItemTypeEnum.MATERIAL_MISC.ToString());


            DictIdtems = new Dictionary<string, ProperyClassMaterial>();

            try
            {
                // If the link is not an ETABS cPropMaterial, `as` yields null, so the next call
                // throws NullReferenceException and control moves to the SAP2000 attempt.
                ETABSv1.cPropMaterial m_link_E = m_link as ETABSv1.cPropMaterial;
                // The eMatType.Steel argument limits the returned list to steel materials.
                result = m_link_E.GetNameList(ref n_names, ref i_names, ETABSv1.eMatType.Steel);

                // With no names returned, nothing is added and no fallback happens, because no
                // exception is thrown.
                if (n_names > 0)
                {
                    foreach (var item in i_names)
                    {
                        ProperyClassMaterial pcln = new ProperyClassMaterial(m_link_E, item);
                        // The eqMats indexer throws KeyNotFoundException for a MatType string
                        // outside the eight keys, and that also sends control to the next host
                        // attempt.
                        pcln.MateralItemType = this.eqMats[pcln.MatType];
                        DictIdtems.Add(item, pcln);
                    }
                }
            }
            catch (Exception)
            {
                try
                {
                    // Second attempt, reached only when the ETABS attempt threw. It repeats the
                    // same steps against the SAP2000 interface.
                    SAP2000v1.cPropMaterial m_link_S = m_link as SAP2000v1.cPropMaterial;
                    result = m_link_S.GetNameList(ref n_names, ref i_names, SAP2000v1.eMatType.Steel);

                    if (n_names > 0)
                    {
                        foreach (var item in i_names)
                        {
                            ProperyClassMaterial pcln = new ProperyClassMaterial(m_link_S, item);
                            pcln.MateralItemType = this.eqMats[pcln.MatType];
                            DictIdtems.Add(item, pcln);
                        }
                    }
                }
                catch (Exception)
                {


                    try
                    {
                        // Third attempt, for CSiBridge, reached only when both earlier attempts
                        // threw.
                        CSiBridge1.cPropMaterial m_link_B = m_link as CSiBridge1.cPropMaterial;
                        result = m_link_B.GetNameList(ref n_names, ref i_names, CSiBridge1.eMatType.Steel);

                        if (n_names > 0)
                        {
                            foreach (var item in i_names)
                            {
                                ProperyClassMaterial pcln = new ProperyClassMaterial(m_link_B, item);
                                pcln.MateralItemType = this.eqMats[pcln.MatType];
                                DictIdtems.Add(item, pcln);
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
        /// Returns the internal dictionary itself, so changes made by a caller show up in later
        /// exports.
        /// </summary>
        public Dictionary<string, ProperyClassMaterial> Export()
        {
            return DictIdtems;
        }

        public List<ProperyClassMaterial> ExportOnlyMaterials()
        {
            // Each call builds a new list in the dictionary's enumeration order.
            return DictIdtems.Values.ToList();
        }

        public List<string> ExportOnlyNames()
        {
            // Like the values export, each call returns a new list, here of the material names.
            return DictIdtems.Keys.ToList();
        }

    }
}
