/*
 * Gives Tekla-facing subclasses a shared Tekla Structures model connection, opened in the
 * constructor, and two ways to list its objects. One way takes a single ModelObjectEnum value; the
 * other takes the fixed set of Part, Boolean and Material types.
 */
using System;
using Tekla.Structures;
using Tekla.Structures.Model;

namespace TalvoVo.BimLink.ModelSpace
{
    public abstract class AbsBaseClassTekla
    {
        #region Fields
        protected Tekla.Structures.Model.Model m_model;
        #endregion

        #region Constructor
        protected AbsBaseClassTekla()
        {
            m_model = new Model();
        }
        #endregion
        #region Methods
        /// <summary>
        /// Gets all model objects of the given type.
        /// </summary>
        /// <returns></returns>
        protected ModelObjectEnumerator GetAllObjsWType(ModelObject.ModelObjectEnum objtype)
        {
            return m_model.GetModelObjectSelector().GetAllObjectsWithType(objtype);
        }

        /// <summary>
        /// Gets all parts, booleans and materials of the model.
        /// </summary>
        /// <returns></returns>
        protected ModelObjectEnumerator GetAllObjsWType()
        {
            // The array length of 3 matches the three SetValue calls below; a longer array would
            // leave null entries in the type filter.
            System.Type[] MyType = new System.Type[3];
            MyType.SetValue(typeof(Part), 0);
            MyType.SetValue(typeof(Tekla.Structures.Model.Boolean), 1);
            MyType.SetValue(typeof(Material), 2);
            return  m_model.GetModelObjectSelector().GetAllObjectsWithType(MyType);
        }
        #endregion
    }


}
