/*
 * Builds a dictionary of every area section property in the model, keyed by name, from an ETABS,
 * SAP2000 or CSiBridge area-property object. The constructor tries each program's interface in
 * turn. A wrong type makes the as-cast give null, so the GetNameList call throws and the catch
 * moves on to the next program. For each name it builds a PropertyClassArea, which reads that
 * section's details itself.
 */
using System;
using System.Collections.Generic;

namespace TalvoVo.LibrarySpace
{
    public class PropertyClassAreas : AbsCSiBaseClass
    {
        #region METHODS
        public PropertyClassAreas(object m_link)
        {
            try
            {
                ETABSv1.cPropArea mm_link = m_link as ETABSv1.cPropArea;
                // GetNameList fills the count and the name array; with a count of 0 nothing is
                // added.
                result = mm_link.GetNameList(ref n_names, ref i_names, 0);
                if (n_names > 0)
                {
                    foreach (string mm_name in i_names)
                    {
                        // Dictionary.Add throws on a repeated name. That is caught like a failed
                        // cast, so control moves into the next program's branch and entries
                        // already added are kept.
                        PropertyClassArea mm_Element =
                            new PropertyClassArea(mm_link, mm_name);
                        /*Agregar a la Lista*/
                        DictIdtems.Add(mm_name, mm_Element);
                    }
                }
            }
            catch (Exception)
            {
                try
                {
                    SAP2000v1.cPropArea mm_link = m_link as SAP2000v1.cPropArea;
                    result = mm_link.GetNameList(ref n_names, ref i_names, 0);
                    if (n_names > 0)
                    {
                        foreach (string mm_name in i_names)
                        {
                            PropertyClassArea mm_Element =
                                new PropertyClassArea(mm_link, mm_name);
                            /*Agregar a la Lista*/
                            DictIdtems.Add(mm_name, mm_Element);
                        }
                    }
                }
                catch (Exception)
                {
                    try
                    {
                        // Last option; a failure here is swallowed, leaving the dictionary with
                        // whatever was already added.
                        CSiBridge1.cPropArea mm_link = m_link as CSiBridge1.cPropArea;
                        result = mm_link.GetNameList(ref n_names, ref i_names, 0);
                        if (n_names > 0)
                        {
                            foreach (string mm_name in i_names)
                            {
                                PropertyClassArea mm_Element =
                                    new PropertyClassArea(mm_link, mm_name);
                                /*Agregar a la Lista*/
                                DictIdtems.Add(mm_name, mm_Element);
                            }
                        }
                    }
                    catch (Exception)
                    {
                    }
                }
            }
        }
        #endregion
        #region system
        int result = -1;
        /// <summary>
        /// Keyed by property name and filled only by the constructor.
        /// </summary>
        Dictionary<string, PropertyClassArea> DictIdtems = new Dictionary<string, PropertyClassArea>();
        #endregion
    }
}
