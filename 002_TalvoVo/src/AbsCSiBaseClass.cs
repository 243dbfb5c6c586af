/*
 * Abstract base that stores a link object and the product line it came from, along with the link's
 * runtime type. For that product only, it fills a sorted map from interface keys to the interop
 * types of the model, property and object classes. The other two maps stay empty. The
 * parameterless constructor sets none of this, so the link, product and type stay unset and every
 * map is empty.
 */
using ETABSv1;
using SAP2000v1;
using System;
using System.Collections.Generic;

namespace TalvoVo
{
    public abstract class AbsCSiBaseClass
    {
        protected object link;
        protected CSiSoftLine MySoft { get; set; }
        protected Type MySapType { get; set; }
        /// <summary>
        /// Each map is keyed by its own product's enum, so a key from one product cannot be used to
        /// look up another product's type.
        /// </summary>
        protected SortedDictionary<CSiInterfacesETABS, Type> sord_Etabs = new SortedDictionary<CSiInterfacesETABS, Type>();
        protected SortedDictionary<CSiInterfacesSAP, Type> sord_Sap = new SortedDictionary<CSiInterfacesSAP, Type>();
        protected SortedDictionary<CSiInterfacesBRIDGE, Type> sord_Bridge = new SortedDictionary<CSiInterfacesBRIDGE, Type>();
        /// <summary>
        /// -1 marks a name count that has not been read yet, as opposed to a count of zero.
        /// </summary>
        protected int n_names = -1;
        protected string[] i_names = new string[0];
        protected AbsCSiBaseClass(object m_link, CSiSoftLine m_soft)
        {
            link = m_link;
            MySoft = m_soft;
            // The dynamic call resolves GetType at run time and gives the same Type as calling it
            // directly. A null link makes this line throw before any map is filled.
            MySapType = ((dynamic)m_link).GetType();
            // These are three separate checks, but m_soft holds one value, so at most one map gets
            // its seven entries. Each key is added once, so Add never meets a duplicate here.
            if (m_soft == CSiSoftLine.Etabs)
            {
                sord_Etabs.Add(CSiInterfacesETABS.SapModel, typeof(ETABSv1.cSapModel));
                sord_Etabs.Add(CSiInterfacesETABS.cPropArea, typeof(ETABSv1.cPropArea));
                sord_Etabs.Add(CSiInterfacesETABS.cPropFrame, typeof(ETABSv1.cPropFrame));
                sord_Etabs.Add(CSiInterfacesETABS.cPropMaterial, typeof(ETABSv1.cPropMaterial));
                sord_Etabs.Add(CSiInterfacesETABS.cAreaObj, typeof(ETABSv1.cAreaObj));
                sord_Etabs.Add(CSiInterfacesETABS.cFrameObj, typeof(ETABSv1.cFrameObj));
                sord_Etabs.Add(CSiInterfacesETABS.cPointObj, typeof(ETABSv1.cPointObj));
            }
            if (m_soft == CSiSoftLine.Sap2000)
            {
                sord_Sap.Add(CSiInterfacesSAP.SapModel, typeof(SAP2000v1.cSapModel));
                sord_Sap.Add(CSiInterfacesSAP.cPropArea, typeof(SAP2000v1.cPropArea));
                sord_Sap.Add(CSiInterfacesSAP.cPropFrame, typeof(SAP2000v1.cPropFrame));
                sord_Sap.Add(CSiInterfacesSAP.cPropMaterial, typeof(SAP2000v1.cPropMaterial));
                sord_Sap.Add(CSiInterfacesSAP.cAreaObj, typeof(SAP2000v1.cAreaObj));
                sord_Sap.Add(CSiInterfacesSAP.cFrameObj, typeof(SAP2000v1.cFrameObj));
                sord_Sap.Add(CSiInterfacesSAP.cPointObj, typeof(SAP2000v1.cPointObj));
            }
            if (m_soft == CSiSoftLine.CSiBridge)
            {
                sord_Bridge.Add(CSiInterfacesBRIDGE.cSapModel, typeof(CSiBridge1.cSapModel));
                sord_Bridge.Add(CSiInterfacesBRIDGE.cPropArea, typeof(CSiBridge1.cPropArea));
                sord_Bridge.Add(CSiInterfacesBRIDGE.cPropFrame, typeof(CSiBridge1.cPropFrame));
                sord_Bridge.Add(CSiInterfacesBRIDGE.cPropMaterial, typeof(CSiBridge1.cPropMaterial));
                sord_Bridge.Add(CSiInterfacesBRIDGE.cAreaObj, typeof(CSiBridge1.cAreaObj));
                sord_Bridge.Add(CSiInterfacesBRIDGE.cFrameObj, typeof(CSiBridge1.cFrameObj));
                sord_Bridge.Add(CSiInterfacesBRIDGE.cPointObj, typeof(CSiBridge1.cPointObj));
            }
        }
        protected AbsCSiBaseClass()
        {
        }

    }

 
        
}
