/*
 * Abstract base that holds a link to one product's model object, typed as an ETABS, SAP2000 or
 * CSiBridge cSapModel. The object constructor converts the link according to the product into
 * MY_ClassET, MY_ClassSP or MY_ClassBR, and those are the fields the GetModel overloads return.
 * The three typed constructors fill MY_model_e, MY_model_s or MY_model_c instead. GetModel never
 * reads those fields, so after a typed constructor it returns null.
 */
namespace TalvoVo.ModelSpace

{
    public abstract class AbsObjectClassCSi
    {
        protected object MB_Link_model, MB_Link_child; protected ETABSv1.cSapModel MY_ClassET; protected SAP2000v1.cSapModel MY_ClassSP;

        protected CSiBridge1.cSapModel MY_ClassBR;

        protected ETABSv1.cSapModel MY_model_e;

        protected SAP2000v1.cSapModel MY_model_s;

        protected CSiBridge1.cSapModel MY_model_c;

        protected ObjectClassModelSpace m_model;

        protected ETABSv1.cPointObj objModel_ET;

        protected SAP2000v1.cPointObj objModel_SP;

        protected CSiBridge1.cPointObj objModel_BR;
        protected CSiSoftLine MB_soft { get; set; }
        protected int callresult = -1;
        protected int n_names = -1;
        protected string[] i_names = new string[0];
        /// <summary>
        /// MB_Link_model always receives the link. MB_Link_child and one typed field are set only
        /// for the three known products.
        /// </summary>
        protected AbsObjectClassCSi(object m_link, CSiSoftLine i_soft)
        {
            this.MB_Link_model = m_link;
            this.MB_soft = i_soft;
            switch (MB_soft)
            {
                case CSiSoftLine.Sap2000:
                    this.MB_Link_child = m_link;
                    // The dynamic conversion is checked at run time, so a link that is not this
                    // product's cSapModel fails here with an exception rather than at compile
                    // time.
                    this.MY_ClassSP = (dynamic)m_link;
                    break;
                case CSiSoftLine.Etabs:
                    this.MB_Link_child = m_link;
                    this.MY_ClassET = (dynamic)m_link;
                    break;
                case CSiSoftLine.CSiBridge:
                    this.MB_Link_child = m_link;
                    this.MY_ClassBR = (dynamic)m_link;
                    break;
                // Any other product value leaves MB_Link_child and all three MY_Class fields null.
                default:
                    break;
            }
        }
        protected AbsObjectClassCSi(ETABSv1.cSapModel m_link, CSiSoftLine i_soft)
        {
            this.MB_Link_model = m_link;
            this.MB_soft = i_soft;
            this.MY_model_e = m_link as ETABSv1.cSapModel;
        }
        protected AbsObjectClassCSi(SAP2000v1.cSapModel m_link, CSiSoftLine i_soft)
        {
            this.MB_Link_model = m_link;
            this.MB_soft = i_soft;
            this.MY_model_s = m_link as SAP2000v1.cSapModel;
        }
        protected AbsObjectClassCSi(CSiBridge1.cSapModel m_link, CSiSoftLine i_soft)
        {
            this.MB_Link_model = m_link;
            this.MB_soft = i_soft;
            this.MY_model_c = m_link as CSiBridge1.cSapModel;
        }
        /// <summary>
        /// Each enum has a single member. Its only use is to pick which GetModel overload runs, and
        /// the value passed is ignored.
        /// </summary>
        protected enum etabsenum { model = 0 }
        protected enum sapenum { model = 0 }
        protected enum bridgeenum { model = 0 }
        protected ETABSv1.cSapModel GetModel(etabsenum refre)
        {
            return MY_ClassET;
        }
        protected SAP2000v1.cSapModel GetModel(sapenum refre)
        {
            return MY_ClassSP;
        }
        protected CSiBridge1.cSapModel GetModel(bridgeenum refre)
        {
            return MY_ClassBR;
        }
    }
}
