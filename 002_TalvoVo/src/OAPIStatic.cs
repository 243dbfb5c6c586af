/*
 * Wraps one live CSi application link (ETABS, SAP2000 or CSiBridge) in a single object that
 * implements all three products' cOAPI interfaces. Each constructor stores the link in a dynamic
 * field and builds an ObjectClassModelSpace from that link's SapModel, tagged with the matching
 * CSiSoftLine. The control methods switch on MySoft, cast the dynamic link back to that product's
 * interface and forward the call. For the cast to succeed, MySoft and the stored link must name
 * the same product. The explicit interface members and the unit-taking ApplicationStart overloads
 * skip the switch and call through the dynamic link directly.
 */
using TalvoVo.ModelSpace;

namespace TalvoVo
{
    public class OAPIStatic : AbsCSiBaseClass, ETABSv1.cOAPI, SAP2000v1.cOAPI, CSiBridge1.cOAPI
    {
        #region prop
        /// <summary>
        /// Held as dynamic so one field can carry any of the three product links; members called on
        /// it are bound at runtime against the actual object.
        /// </summary>
        protected dynamic mi_Link;
        /// <summary>
        /// Built in each public constructor from the link's SapModel and handed out as is by
        /// CSiModel.
        /// </summary>
        protected ObjectClassModelSpace m_model;
        #endregion

        #region ini
        /// <summary>
        /// Leaves both fields null, so a derived class using this constructor has to assign mi_Link
        /// and m_model before CSiModel or any forwarding member is used.
        /// </summary>
        protected OAPIStatic() { }
        /// <summary>
        /// The three public constructors differ only in the link type and in the CSiSoftLine they
        /// pass to both the base class and ObjectClassModelSpace.
        /// </summary>
        public OAPIStatic(ETABSv1.cOAPI oapi) : base(oapi, CSiSoftLine.Etabs)
        {
            mi_Link = oapi;
            m_model = new ObjectClassModelSpace(oapi.SapModel, CSiSoftLine.Etabs);
        }
        public OAPIStatic(SAP2000v1.cOAPI oapi) : base(oapi, CSiSoftLine.Sap2000)
        {
            mi_Link = oapi;
            m_model = new ObjectClassModelSpace(oapi.SapModel, CSiSoftLine.Sap2000);
        }
        public OAPIStatic(CSiBridge1.cOAPI oapi) : base(oapi, CSiSoftLine.CSiBridge)
        {
            mi_Link = oapi;
            m_model = new ObjectClassModelSpace(oapi.SapModel, CSiSoftLine.CSiBridge);
        }
        #endregion

        #region 获取属性
        /// <summary>
        /// Csi 模型
        /// </summary>
            public ObjectClassModelSpace CSiModel
        {
            get { return m_model; }
        }

        /// <summary>
        /// Reads SapModel through the dynamic link and converts the result to ETABSv1.cSapModel at
        /// runtime. SAP2000 and CSiBridge callers get their own typed model through the explicit
        /// interface properties below.
        /// </summary>
        public ETABSv1.cSapModel SapModel
        {
            get { return mi_Link.SapModel; }
        }
        #endregion

        #region ctrl
        public int ApplicationExit(bool FileSave)
        {
            // Starts at -1, so a MySoft value that matches none of the three cases returns -1
            // without touching the link. Every switch-based method below follows this pattern.
            int r = -1;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        r = ((SAP2000v1.cOAPI)mi_Link).ApplicationExit(FileSave);
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        r = ((ETABSv1.cOAPI)mi_Link).ApplicationExit(FileSave);
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).ApplicationExit(FileSave);
                        break;
                    }
            }
            return r;
        }
        public int ApplicationStart()
        {
            int r = -1;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        // SAP2000 and CSiBridge are started with kip_in_F units, visible, and an
                        // empty file name. These are the same values as the defaults of the
                        // unit-taking overloads further down.
                        r = ((SAP2000v1.cOAPI)mi_Link).ApplicationStart(SAP2000v1.eUnits.kip_in_F, true, "");
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        // ETABS goes through its parameterless ApplicationStart, so no units or
                        // file name are passed.
                        r = ((ETABSv1.cOAPI)mi_Link).ApplicationStart();
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).ApplicationStart(CSiBridge1.eUnits.kip_in_F, true, "");
                        break;
                    }
            }
            return r;
        }
        public double GetOAPIVersionNumber()
        {
            double r = -1;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        r = ((SAP2000v1.cOAPI)mi_Link).GetOAPIVersionNumber();
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        r = ((ETABSv1.cOAPI)mi_Link).GetOAPIVersionNumber();
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).GetOAPIVersionNumber();
                        break;
                    }
            }
            return r;
        }
        public int Hide()
        {
            int r = -1;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        r = ((SAP2000v1.cOAPI)mi_Link).Hide();
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        r = ((ETABSv1.cOAPI)mi_Link).Hide();
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).Hide();
                        break;
                    }
            }
            return r;
        }
        public int InternalExec(int operation)
        {
            int r = -1;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        // The operation code is passed through unchanged to the selected product.
                        r = ((SAP2000v1.cOAPI)mi_Link).InternalExec(operation);
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        r = ((ETABSv1.cOAPI)mi_Link).InternalExec(operation);
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).InternalExec(operation);
                        break;
                    }
            }
            return r;
        }
        public int SetAsActiveObject()
        {
            int r = -1;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        r = ((SAP2000v1.cOAPI)mi_Link).SetAsActiveObject();
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        r = ((ETABSv1.cOAPI)mi_Link).SetAsActiveObject();
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).SetAsActiveObject();
                        break;
                    }
            }
            return r;
        }
        public int Unhide()
        {
            int r = -1;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        r = ((SAP2000v1.cOAPI)mi_Link).Unhide();
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        r = ((ETABSv1.cOAPI)mi_Link).Unhide();
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).Unhide();
                        break;
                    }
            }
            return r;
        }
        public int UnsetAsActiveObject()
        {
            int r = -1;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        r = ((SAP2000v1.cOAPI)mi_Link).UnsetAsActiveObject();
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        r = ((ETABSv1.cOAPI)mi_Link).UnsetAsActiveObject();
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).UnsetAsActiveObject();
                        break;
                    }
            }
            return r;
        }
        public bool Visible()
        {
            // Falls back to false because the result is a bool, so an unmatched MySoft reads as
            // not visible.
            bool r = false;
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    {
                        r = ((SAP2000v1.cOAPI)mi_Link).Visible();
                        break;
                    }
                case CSiSoftLine.Etabs:
                    {
                        r = ((ETABSv1.cOAPI)mi_Link).Visible();
                        break;
                    }
                case CSiSoftLine.CSiBridge:
                    {
                        r = ((CSiBridge1.cOAPI)mi_Link).Visible();
                        break;
                    }
            }
            return r;
        }
        #endregion

        #region 接口
        /// <summary>
        /// Explicit implementation so SAP2000 callers see a SAP2000v1.cSapModel. The value from the
        /// dynamic link is converted to that type at runtime.
        /// </summary>
        SAP2000v1.cSapModel SAP2000v1.cOAPI.SapModel { get { return mi_Link.SapModel; } }
        /// <summary>
        /// Forwards through the dynamic link rather than the MySoft switch, so the call binds to
        /// whatever ApplicationStart the stored link offers for these argument types. A bare
        /// ApplicationStart() call still resolves to the parameterless method above, because C#
        /// prefers a candidate that needs no default values.
        /// </summary>
        public int ApplicationStart(SAP2000v1.eUnits Units = SAP2000v1.eUnits.kip_in_F, bool visible = true, string FileName = "")
        {
            return mi_Link.ApplicationStart(Units, visible, FileName);
        }
        #endregion

        #region 接口
        /// <summary>
        /// Same pattern as the SAP2000 block, typed for CSiBridge1, so a caller holding this object
        /// as CSiBridge1.cOAPI gets a CSiBridge1.cSapModel.
        /// </summary>
        CSiBridge1.cSapModel CSiBridge1.cOAPI.SapModel { get { return mi_Link.SapModel; } }
        /// <summary>
        /// Shares its name and shape with the SAP2000 overload. Passing a CSiBridge1.eUnits value
        /// as the first argument selects this one, and a SAP2000v1.eUnits value selects the other.
        /// </summary>
        public int ApplicationStart(CSiBridge1.eUnits Units = CSiBridge1.eUnits.kip_in_F, bool visible = true, string FileName = "")
        {
            return mi_Link.ApplicationStart(Units, visible, FileName);
        }
        #endregion
    }
}
