using ETABSv1;
using SAP2000v1;
using System;
using System.Collections.Generic;

namespace TalvoVo.ModelSpace
{
    /// <summary>
    /// Class to Manage all objects in model
    /// </summary>
    public class ObjectClassModelSpace : AbsCSiBaseClass
    {
        /// <summary>
        /// Each key can be added only once, so every constructor adds each element type exactly
        /// once. Only 12 of the 18 ElementsType values get an entry. Reading CableObj, the spring
        /// types, PropCable or PropRebar from this dictionary throws KeyNotFoundException.
        /// </summary>
        public Dictionary<ElementsType, int> DicCounter = new Dictionary<ElementsType, int>();
        public int m_Grids = 0;
        public int m_Obj_Points = 0;
        public int m_Obj_Frames = 0;
        public int m_Obj_Areas = 0;
        public int mm_prop_Mats = 0;
        public int mm_prop_Frames = 0;
        public int mm_prop_Areas = 0;
        TalvoVo.LibrarySpace.PropertyClassMaterials m_propmats;
        TalvoVo.LibrarySpace.PropertyClassFrames m_propframes;
        TalvoVo.LibrarySpace.PropertyClassAreas m_propareas;
        ObjectClassPoints m_objPoints;
        ObjectClassFrames m_objFrames;
        ObjectClassAreas m_objAreas;
        /// <summary>
        /// List of various materials in database
        /// </summary>
        public TalvoVo.LibrarySpace.PropertyClassMaterials DBase_Materials { get { return m_propmats; } }
        /// <summary>
        /// List of various profiles in database
        /// </summary>
        public TalvoVo.LibrarySpace.PropertyClassFrames DBase_ProfilesFrames { get { return m_propframes; } }
        /// <summary>
        /// List of various profiles in database
        /// </summary>
        public TalvoVo.LibrarySpace.PropertyClassAreas DBase_ProfilesAreas { get { return m_propareas; } }
        /// <summary>
        ///  Class Object of points , nodes in model
        /// </summary>
        public ObjectClassPoints Model_POINTS { get { return m_objPoints; } }
        /// <summary>
        /// Class Object of frames , lines in model
        /// </summary>
        public ObjectClassFrames Model_FRAMES { get { return m_objFrames; } }
        /// <summary>
        /// Class Object of areas , surfaces in model
        /// </summary>
        public ObjectClassAreas Model_AREAS { get { return m_objAreas; } }
        /// <summary>
        /// ModelSpace initial constructor for ETABS
        /// </summary>
        /// <param name="m_link">link cSapModel object from any CSi soft API</param>
        /// <param name="i_soft">Enum Software Type</param>
        public ObjectClassModelSpace(ETABSv1.cSapModel m_link,  CSiSoftLine i_soft) : base(m_link, i_soft)

        {
            // Counts are taken once, at construction. They do not follow later edits to the model
            // until a new instance is built.
            DicCounter.Add(ElementsType.PointObj, m_link.PointObj.Count());
            // The same "All" argument is used for m_Obj_Frames, so the dictionary entry and the
            // field report the same number.
            DicCounter.Add(ElementsType.FrameObj, m_link.FrameObj.Count("All"));
            DicCounter.Add(ElementsType.AreaObj, m_link.AreaObj.Count());
            DicCounter.Add(ElementsType.PropMaterial, m_link.PropMaterial.Count());
            DicCounter.Add(ElementsType.PropFrame, m_link.PropFrame.Count());
            // The same argument 0 is passed again for mm_prop_Areas, so both values stay in step.
            DicCounter.Add(ElementsType.PropArea, m_link.PropArea.Count(0));
            DicCounter.Add(ElementsType.PropLink, m_link.PropLink.Count());
            DicCounter.Add(ElementsType.PropTendon, m_link.PropTendon.Count());
            DicCounter.Add(ElementsType.LinkObj, m_link.LinkObj.Count());
            DicCounter.Add(ElementsType.TendonObj, m_link.TendonObj.Count());
            // In ETABS the Grids entry counts grid systems. The SAP2000 and CSiBridge constructors
            // fill it from CoordSys instead.
            DicCounter.Add(ElementsType.Grids, m_link.GridSys.Count());
            DicCounter.Add(ElementsType.GroupDef, m_link.GroupDef.Count());
            // These fields repeat values already stored in DicCounter, but each comes from its own
            // API call. A change to one call's arguments must be made in both places.
            m_Grids = m_link.GridSys.Count();
            m_Obj_Points = m_link.PointObj.Count();
            m_Obj_Frames = m_link.FrameObj.Count("All");
            m_Obj_Areas = m_link.AreaObj.Count();
            mm_prop_Mats = m_link.PropMaterial.Count();
            mm_prop_Frames = m_link.PropFrame.Count();
            mm_prop_Areas = m_link.PropArea.Count(0);
        }
        /// <summary>
        /// ModelSpace initial constructor for SAP2000
        /// </summary>
        /// <param name="m_link">link cSapModel object from any CSi soft API</param>
        /// <param name="i_soft">Enum Software Type</param>
        public ObjectClassModelSpace(SAP2000v1.cSapModel m_link, CSiSoftLine i_soft) : base(m_link, i_soft)
        {
            DicCounter.Add(ElementsType.PointObj, m_link.PointObj.Count());
            DicCounter.Add(ElementsType.FrameObj, m_link.FrameObj.Count("All"));
            DicCounter.Add(ElementsType.AreaObj, m_link.AreaObj.Count());
            DicCounter.Add(ElementsType.PropMaterial, m_link.PropMaterial.Count());
            DicCounter.Add(ElementsType.PropFrame, m_link.PropFrame.Count());
            DicCounter.Add(ElementsType.PropArea, m_link.PropArea.Count(0));
            DicCounter.Add(ElementsType.PropLink, m_link.PropLink.Count());
            DicCounter.Add(ElementsType.PropTendon, m_link.PropTendon.Count());
            DicCounter.Add(ElementsType.LinkObj, m_link.LinkObj.Count());
            DicCounter.Add(ElementsType.TendonObj, m_link.TendonObj.Count());
            // Here Grids is the coordinate system count, not a grid system count as in the ETABS
            // constructor.
            DicCounter.Add(ElementsType.Grids, m_link.CoordSys.Count());
            DicCounter.Add(ElementsType.GroupDef, m_link.GroupDef.Count());
            m_Grids = m_link.CoordSys.Count();
            m_Obj_Points = m_link.PointObj.Count();
            m_Obj_Frames = m_link.FrameObj.Count("All");
            m_Obj_Areas = m_link.AreaObj.Count();
            mm_prop_Mats = m_link.PropMaterial.Count();
            mm_prop_Frames = m_link.PropFrame.Count();
            mm_prop_Areas = m_link.PropArea.Count(0);
        }
        /// <summary>
        /// ModelSpace initial constructor for CSiBridge
        /// </summary>
        /// <param name="m_link">link cSapModel object from any CSi soft API</param>
        /// <param name="i_soft">Enum Software Type</param>
        public ObjectClassModelSpace(CSiBridge1.cSapModel m_link, CSiSoftLine i_soft) : base(m_link, i_soft)
        {
            DicCounter.Add(ElementsType.PointObj, m_link.PointObj.Count());
            DicCounter.Add(ElementsType.FrameObj, m_link.FrameObj.Count("All"));
            DicCounter.Add(ElementsType.AreaObj, m_link.AreaObj.Count());
            DicCounter.Add(ElementsType.PropMaterial, m_link.PropMaterial.Count());
            DicCounter.Add(ElementsType.PropFrame, m_link.PropFrame.Count());
            DicCounter.Add(ElementsType.PropArea, m_link.PropArea.Count(0));
            DicCounter.Add(ElementsType.PropLink, m_link.PropLink.Count());
            DicCounter.Add(ElementsType.PropTendon, m_link.PropTendon.Count());
            DicCounter.Add(ElementsType.LinkObj, m_link.LinkObj.Count());
            DicCounter.Add(ElementsType.TendonObj, m_link.TendonObj.Count());
            DicCounter.Add(ElementsType.Grids, m_link.CoordSys.Count());
            DicCounter.Add(ElementsType.GroupDef, m_link.GroupDef.Count());
            m_Grids = m_link.CoordSys.Count();
            m_Obj_Points = m_link.PointObj.Count();
            m_Obj_Frames = m_link.FrameObj.Count("All");
            m_Obj_Areas = m_link.AreaObj.Count();
            mm_prop_Mats = m_link.PropMaterial.Count();
            mm_prop_Frames = m_link.PropFrame.Count();
            mm_prop_Areas = m_link.PropArea.Count(0);
        }
        /// <summary>
        /// Method to update profiles and materials database reading
        /// </summary>
        public void UpDate_Reading_Properties()
        {
            // Each block casts link with "as". If link is a different type, the cast gives null
            // and the property access throws, which the catch swallows. A block that succeeds
            // overwrites the fields set by any earlier block. If every block fails, the fields
            // keep their previous values, which are null on the first call.
            try
            {
                ETABSv1.cSapModel m_link = link as ETABSv1.cSapModel;
                // The three assignments are not atomic. If a later constructor throws, the
                // materials are already replaced while frames or areas keep their old values.
                m_propmats = new LibrarySpace.PropertyClassMaterials(m_link.PropMaterial);
                m_propframes = new LibrarySpace.PropertyClassFrames(m_link.PropFrame);
                m_propareas = new LibrarySpace.PropertyClassAreas(m_link.PropArea);
            }
            catch (Exception)
            { //do nothing   
            }
            try
            {
                SAP2000v1.cSapModel m_link = link as SAP2000v1.cSapModel;
                m_propmats = new LibrarySpace.PropertyClassMaterials(m_link.PropMaterial);
                m_propframes = new LibrarySpace.PropertyClassFrames(m_link.PropFrame);
                m_propareas = new LibrarySpace.PropertyClassAreas(m_link.PropArea);
            }
            catch (Exception)
            {//do nothing   
            }
            try
            {
                CSiBridge1.cSapModel m_link = link as CSiBridge1.cSapModel;
                m_propmats = new LibrarySpace.PropertyClassMaterials(m_link.PropMaterial);
                m_propframes = new LibrarySpace.PropertyClassFrames(m_link.PropFrame);
                m_propareas = new LibrarySpace.PropertyClassAreas(m_link.PropArea);
            }
            catch (Exception)
            {//do nothing
            }
        }
        /// <summary>
        /// Method to Update, Read Objects in Model objective for more control of it on C# code
        /// </summary>
        public void UpDate_Reading_ModelObjects()
        {
            // The casts below are direct, so a link whose type does not match MySoft throws
            // InvalidCastException, and nothing here catches it. Any other MySoft value leaves the
            // model objects untouched.
            switch (MySoft)
            {
                case CSiSoftLine.Sap2000:
                    UpDate_Reading_ModelObjects((SAP2000v1.cSapModel)this.link);
                    break;
                case CSiSoftLine.Etabs:
                    UpDate_Reading_ModelObjects((ETABSv1.cSapModel)this.link);
                    break;
                case CSiSoftLine.CSiBridge:
                    UpDate_Reading_ModelObjects((CSiBridge1.cSapModel)this.link);
                    break;
            }
        }
        /// <summary>
        /// This overload ignores its parameter and reads link again. Unlike the SAP2000 and
        /// CSiBridge overloads, it swallows failures, so a partial read can leave new points next
        /// to old frames and areas.
        /// </summary>
        private void UpDate_Reading_ModelObjects(ETABSv1.cSapModel m_link)
        {
            try
            {
                ETABSv1.cSapModel c_link = link as ETABSv1.cSapModel;
                // Points must be built first, because the frame and area objects are given
                // m_objPoints.
                m_objPoints = new ObjectClassPoints(c_link.PointObj);
                m_objFrames = new ObjectClassFrames(c_link.FrameObj, m_objPoints);
                m_objAreas = new ObjectClassAreas(c_link.AreaObj, m_objPoints);
            }
            catch (Exception)
            {//do nothing   
            }
        }
        /// <summary>
        /// Method to Update, Read Objects in Model objective for more control of it on C# code
        /// </summary>
        /// <param name="m_link">link cSapModel object from any CSi soft API</param>
        public void UpDate_Reading_ModelObjects(SAP2000v1.cSapModel m_link)
        {
            var m_soft = this.MySoft;
            // Points come first for the same reason: frames and areas take m_objPoints. Exceptions
            // from these constructors reach the caller.
            m_objPoints = new ObjectClassPoints(m_link.PointObj);
            m_objFrames = new ObjectClassFrames(m_link.FrameObj, m_objPoints);
            m_objAreas = new ObjectClassAreas(m_link.AreaObj, m_objPoints);
        }
        /// <summary>
        /// Method to Update, Read Objects in Model objective for more control of it on C# code
        /// </summary>
        /// <param name="m_link">link cSapModel object from any CSi soft API</param>
        public void UpDate_Reading_ModelObjects(CSiBridge1.cSapModel m_link)
        {
            var m_soft = this.MySoft;
            m_objPoints = new ObjectClassPoints(m_link.PointObj);
            m_objFrames = new ObjectClassFrames(m_link.FrameObj, m_objPoints);
            m_objAreas = new ObjectClassAreas(m_link.AreaObj, m_objPoints);
        }
        /// <summary>
        /// enum types of elements, objects
        /// </summary>
        public enum ElementsType
        {
            /// <summary>
            /// Values are explicit and serve as DicCounter keys. Renaming a member keeps its
            /// number, but removing one breaks the constructors that add it.
            /// </summary>
            PointObj = 0,

            FrameObj = 1,

            AreaObj = 2,

            LinkObj = 3,

            TendonObj = 4,

            CableObj = 5,

            PropMaterial = 6,

            PropFrame = 7,

            PropArea = 8,

            AreaSpring = 9,

            PointSpring = 10,

            LineSpring = 11,

            PropTendon = 12,

            PropCable = 13,

            PropRebar = 14,

            PropLink = 15,

            Grids = 16,

            GroupDef = 17
        }
    }
}
