// Stand-in for the CSi programs: the objects behind the API's interfaces, each working on the
// in-memory model of one running program. Not the real API; see Model.cs for the model file.
using System;
using System.Collections.Generic;
using System.Linq;

#if ETABS
namespace ETABSv1
#elif SAP2000
namespace SAP2000v1
#elif BRIDGE
namespace CSiBridge1
#else
namespace CSiAPIv1
#endif
{
    using StandIn;

    /// <summary>Finds or starts a running program by its ProgID.</summary>
    public class Helper : cHelper
    {
        public cOAPI GetObject(string typeName)
        {
            return new StandIn.OAPI(ModelData.Attach(typeName));
        }
        public cOAPI CreateObjectProgID(string progID)
        {
            return new StandIn.OAPI(ModelData.Start(progID));
        }
    }

    // The enumerations the project uses. Numbers follow the project's own mirror enums where it
    // has them (eMatType, eFramePropType, eFrameDesignOrientation).
    public enum eFramePropType
    {
        I = 1, Channel = 2, T = 3, Angle = 4, DblAngle = 5, Box = 6, Pipe = 7, Rectangular = 8, Circle = 9, General = 10,
        DbChannel = 11, Auto = 12, SD = 13, Variable = 14, Joist = 15, Bridge = 16, Cold_C = 17, Cold_2C = 18, Cold_Z = 19,
        Cold_L = 20, Cold_2L = 21, Cold_Hat = 22, BuiltupICoverplate = 23, PCCGirderI = 24, PCCGirderU = 25, BuiltupIHybrid = 26,
        BuiltupUHybrid = 27, Concrete_L = 28, FilledTube = 29, FilledPipe = 30, EncasedRectangle = 31, EncasedCircle = 32,
        BucklingRestrainedBrace = 33, CoreBrace_BRB = 34, ConcreteTee = 35, ConcreteBox = 36, ConcretePipe = 37, ConcreteCross = 38,
        SteelPlate = 39, SteelRod = 40, PCCGirderSuperT = 41, Cold_Box = 42, Cold_I = 43, Cold_Pipe = 44, Cold_T = 45, Trapezoidal = 46
    }
#if !CSIAPI
    /// <summary>Force, length and temperature units; 7 is kgf, mm, C.</summary>
    public enum eUnits
    {
        lb_in_F = 1, lb_ft_F = 2, kip_in_F = 3, kip_ft_F = 4, kN_mm_C = 5, kN_m_C = 6, kgf_mm_C = 7, kgf_m_C = 8,
        N_mm_C = 9, N_m_C = 10, Ton_mm_C = 11, Ton_m_C = 12, kN_cm_C = 13, kgf_cm_C = 14, N_cm_C = 15, Ton_cm_C = 16
    }
#endif
    public enum eMatType { Steel = 1, Concrete = 2, NoDesign = 3, Aluminum = 4, ColdFormed = 5, Rebar = 6, Tendon = 7, Masonry = 8 }
#if ETABS
    public enum eForce { lb = 1, kip = 2, N = 3, kN = 4, kgf = 5, tonf = 6 }
    public enum eLength { inch = 1, ft = 2, micron = 3, mm = 4, cm = 5, m = 6 }
    public enum eTemperature { F = 1, C = 2 }
    public enum eFrameDesignOrientation { Column = 1, Beam = 2, Brace = 3, Null = 4, Other = 5 }
    public enum eAreaDesignOrientation { Wall = 1, Floor = 2, Ramp = 3, Null = 4, Other = 5 }
    public enum eShellType { ShellThin = 1, ShellThick = 2, Membrane = 3, Layered = 4 }
    public enum eSlabType { Slab = 0, Drop = 1, Stiff = 2, Ribbed = 3, Waffle = 4 }
    public enum eWallPropType { Specified = 1, AutoSelectList = 2 }
    public enum eDeckType { Filled = 1, Unfilled = 2, SolidSlab = 3 }
    public enum eTendonGeometryType { Parabola = 1 }
#elif !CSIAPI
    public enum eMatTypeSteel { ASTM_A36 = 1, ASTM_A53GrB = 2, ASTM_A500GrB_Fy42 = 3, ASTM_A500GrB_Fy46 = 4, ASTM_A572Gr50 = 5, ASTM_A913Gr50 = 6, ASTM_A992_Fy50 = 7 }
    public enum eMatTypeConcrete { FC3000NormalWeight = 1, FC4000NormalWeight = 2, FC5000NormalWeight = 3 }
    public enum eMatTypeAluminum { AA6061_T6 = 1 }
    public enum eMatTypeColdFormed { ASTM_A653SQGr33 = 1, ASTM_A653SQGr50 = 2 }
    public enum eMatTypeRebar { ASTM_A615Gr40 = 1, ASTM_A615Gr60 = 2 }
    public enum eMatTypeTendon { ASTM_A416Gr250 = 1, ASTM_A416Gr270 = 2 }
#endif
#if SAP2000
    public enum e3DFrameType { OpenFrame = 0, PerimeterFrame = 1 }
#endif
#if BRIDGE
    public enum eItemType { Objects = 0, Group = 1, SelectedObjects = 2 }
#endif
}

#if ETABS
namespace ETABSv1.StandIn
#elif SAP2000
namespace SAP2000v1.StandIn
#elif BRIDGE
namespace CSiBridge1.StandIn
#else
namespace CSiAPIv1.StandIn
#endif
{
    public abstract class Part
    {
        protected readonly ModelData M;
        protected Part(ModelData model) { M = model; }
        protected static int Names<T>(IEnumerable<KeyValuePair<string, T>> items, ref int NumberNames, ref string[] MyName)
        {
            MyName = items.Select(i => i.Key).ToArray();
            NumberNames = MyName.Length;
            return 0;
        }
    }

    public class OAPI : Part, cOAPI
    {
        public OAPI(ModelData model) : base(model) { }
        public cSapModel SapModel { get { return new SapModelApi(M); } }
#if !CSIAPI
        private bool visible = true;
        public int ApplicationExit(bool FileSave) { return FileSave ? M.Save("") : 0; }
#if ETABS
        public int ApplicationStart() { return 0; }
#else
        public int ApplicationStart(eUnits Units, bool Visible, string FileName) { M.Units = (int)Units; visible = Visible; return 0; }
#endif
        public double GetOAPIVersionNumber() { return 1.0; }
        public int Hide() { visible = false; return 0; }
        public int Unhide() { visible = true; return 0; }
        public int InternalExec(int operation) { return 0; }
        public int SetAsActiveObject() { return 0; }
        public int UnsetAsActiveObject() { return 0; }
        public bool Visible() { return visible; }
#endif
    }

    public class SapModelApi : Part, cSapModel
    {
        public SapModelApi(ModelData model) : base(model) { }
        public cPropMaterial PropMaterial { get { return new PropMaterialApi(M); } }
        public cPropFrame PropFrame { get { return new PropFrameApi(M); } }
        public cPropArea PropArea { get { return new PropAreaApi(M); } }
        public cAreaObj AreaObj { get { return new AreaObjApi(M); } }
        public int GetVersion(ref string Version, ref double MyVersionNumber)
        {
            Version = "Stand-in " + typeof(ModelData).Namespace.Split('.')[0];
            MyVersionNumber = 1.0;
            return 0;
        }
#if !CSIAPI
        public cFrameObj FrameObj { get { return new FrameObjApi(M); } }
        public cPointObj PointObj { get { return new PointObjApi(M); } }
        public cSelect SelectObj { get { return new SelectApi(M); } }
        public cFile File { get { return new FileApi(M); } }
        public cView View { get { return new ViewApi(M); } }
        public cDatabaseTables DatabaseTables { get { return new DatabaseTablesApi(M); } }
        public cPropLink PropLink { get { return new CountApi(M, "PropLink"); } }
        public cPropTendon PropTendon { get { return new CountApi(M, "PropTendon"); } }
        public cLinkObj LinkObj { get { return new CountApi(M, "LinkObj"); } }
        public cTendonObj TendonObj { get { return new CountApi(M, "TendonObj"); } }
        public cGroup GroupDef { get { return new CountApi(M, "GroupDef"); } }
        public int SetPresentUnits(eUnits Units) { M.Units = (int)Units; return 0; }
#endif
#if ETABS
        public cGridSys GridSys { get { return new GridSysApi(M); } }
        public cStory Story { get { return new StoryApi(M); } }
        public int SetPresentUnits_2(eForce forceUnits, eLength lengthUnits, eTemperature temperatureUnits) { M.Units = (int)forceUnits * 100 + (int)lengthUnits * 10 + (int)temperatureUnits; return 0; }
#elif !CSIAPI
        public cCoordSys CoordSys { get { return new CoordSysApi(M); } }
#endif
#if ETABS || SAP2000
        public int InitializeNewModel(eUnits Units) { M.Clear(); M.Units = (int)Units; return 0; }
#endif
#if BRIDGE
        public cBridgeObj BridgeObj { get { return new BridgeObjApi(M); } }
#endif
    }

    public class PropMaterialApi : Part, cPropMaterial
    {
        public PropMaterialApi(ModelData model) : base(model) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName, eMatType MatType = 0)
        {
            return Names(M.Materials.Where(m => MatType == 0 || m.Value.Type == (int)MatType), ref NumberNames, ref MyName);
        }
        public int Delete(string Name) { return M.Materials.Remove(Name) ? 0 : 1; }
#if !CSIAPI
        public int Count() { return M.Materials.Count; }
        public int GetMaterial(string Name, ref eMatType MatType, ref int Color, ref string Notes, ref string GUID)
        {
            Material m;
            if (!M.Materials.TryGetValue(Name, out m)) return 1;
            MatType = (eMatType)m.Type; Color = m.Color; Notes = m.Notes; GUID = m.GUID;
            return 0;
        }
        public int GetWeightAndMass(string Name, ref double W, ref double M_, double Temp = 0)
        {
            Material m;
            if (!M.Materials.TryGetValue(Name, out m)) return 1;
            W = m.Weight; M_ = m.Mass;
            return 0;
        }
        public int ChangeName(string Name, string NewName)
        {
            Material m;
            if (!M.Materials.TryGetValue(Name, out m) || M.Materials.ContainsKey(NewName)) return 1;
            M.Materials.Remove(Name);
            M.Materials[NewName] = m;
            foreach (var s in M.FrameSections.Values.Where(s => s.Material == Name)) s.Material = NewName;
            foreach (var s in M.AreaSections.Values.Where(s => s.Material == Name)) s.Material = NewName;
            return 0;
        }
#endif
#if ETABS
        public int AddMaterial(ref string Name, eMatType MatType, string Region, string Standard, string Grade, string UserName = "")
        {
            Name = UserName != "" ? UserName : Grade != "" && !M.Materials.ContainsKey(Grade) ? Grade : ModelData.NextName(M.Materials, Grade == "" ? "Mat" : Grade + " ");
            M.Materials[Name] = new Material { Type = (int)MatType, Region = Region, Standard = Standard, Grade = Grade, GUID = ModelData.NewGuid() };
            return 0;
        }
#elif !CSIAPI
        public int GetTypeOAPI(string Name, ref eMatType MatType, ref int SymType)
        {
            Material m;
            if (!M.Materials.TryGetValue(Name, out m)) return 1;
            MatType = (eMatType)m.Type; SymType = m.SymType;
            return 0;
        }
        public int AddQuick(ref string Name, eMatType MatType, eMatTypeSteel SteelType = 0, eMatTypeConcrete ConcreteType = 0, eMatTypeAluminum AluminumType = 0, eMatTypeColdFormed ColdFormedType = 0, eMatTypeRebar RebarType = 0, eMatTypeTendon TendonType = 0, string UserName = "")
        {
            string grade = MatType == eMatType.Steel ? SteelType.ToString() : MatType == eMatType.Concrete ? ConcreteType.ToString() : MatType == eMatType.Aluminum ? AluminumType.ToString()
                : MatType == eMatType.ColdFormed ? ColdFormedType.ToString() : MatType == eMatType.Rebar ? RebarType.ToString() : MatType == eMatType.Tendon ? TendonType.ToString() : MatType.ToString();
            Name = UserName != "" ? UserName : !M.Materials.ContainsKey(grade) ? grade : ModelData.NextName(M.Materials, grade + " ");
            M.Materials[Name] = new Material { Type = (int)MatType, Grade = grade, GUID = ModelData.NewGuid() };
            return 0;
        }
#endif
#if SAP2000
        public int GetMPIsotropic(string Name, ref double E, ref double U, ref double A, ref double Temp)
        {
            Material m;
            if (!M.Materials.TryGetValue(Name, out m)) return 1;
            E = m.E; U = m.U; A = m.A;
            return 0;
        }
#endif
#if BRIDGE
        public int SetWeightAndMass(string Name, int MyOption, double Value, double Temp = 0)
        {
            Material m;
            if (!M.Materials.TryGetValue(Name, out m)) return 1;
            if (MyOption == 1) m.Weight = Value; else m.Mass = Value;
            return 0;
        }
#endif
    }

    public class PropFrameApi : Part, cPropFrame
    {
        public PropFrameApi(ModelData model) : base(model) { }

        /// <summary>The section, when it exists and is of one of the types; else null.</summary>
        private FrameSection Sec(string name, params eFramePropType[] types)
        {
            FrameSection s;
            return name != null && M.FrameSections.TryGetValue(name, out s) && (types.Length == 0 || types.Contains((eFramePropType)s.Type)) ? s : null;
        }

        /// <summary>Adds or replaces a section; values come in name/value pairs.</summary>
        private int Put(string name, eFramePropType type, string mat, int color, string notes, string guid, params object[] pairs)
        {
            FrameSection old;
            M.FrameSections.TryGetValue(name, out old);
            var s = new FrameSection { Type = (int)type, Material = mat, Color = color, Notes = notes ?? "", GUID = string.IsNullOrEmpty(guid) ? old?.GUID ?? ModelData.NewGuid() : guid, RebarType = old?.RebarType ?? -1 };
            for (int i = 0; i < pairs.Length; i += 2)
            {
                string key = (string)pairs[i];
                object v = pairs[i + 1];
                if (v is double[]) s.Arrays[key] = (double[])v;
                else if (v is string) s.Texts[key] = (string)v;
                else if (v is bool) s.Flags[key] = (bool)v;
                else s.Values[key] = Convert.ToDouble(v);
            }
            M.FrameSections[name] = s;
            return 0;
        }

        private static int Out(FrameSection s, ref string MatProp, ref int Color, ref string Notes, ref string GUID)
        {
            MatProp = s.Material; Color = s.Color; Notes = s.Notes; GUID = s.GUID;
            return 0;
        }

        public int GetNameList(ref int NumberNames, ref string[] MyName) { return Names(M.FrameSections, ref NumberNames, ref MyName); }
        public int Delete(string Name) { return M.FrameSections.Remove(Name) ? 0 : 1; }
        public int GetRectangle(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.Rectangular, eFramePropType.SteelPlate);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); T2 = s.V("T2");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int GetCircle(string Name, ref string FileName, ref string MatProp, ref double T3, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.Circle, eFramePropType.SteelRod);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int SetPipe(string Name, string MatProp, double T3, double Tw) { return Put(Name, eFramePropType.Pipe, MatProp, -1, "", "", "T3", T3, "Tw", Tw); }
        public int GetPipe(string Name, ref string FileName, ref string MatProp, ref double T3, ref double Tw, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.Pipe);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); Tw = s.V("Tw");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int SetTube(string Name, string MatProp, double T3, double T2, double Tf, double Tw) { return Put(Name, eFramePropType.Box, MatProp, -1, "", "", "T3", T3, "T2", T2, "Tf", Tf, "Tw", Tw); }
        public int GetTube(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID)
        {
            return Get4(Name, eFramePropType.Box, ref FileName, ref MatProp, ref T3, ref T2, ref Tf, ref Tw, ref Color, ref Notes, ref GUID);
        }
        public int GetTee(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID)
        {
            return Get4(Name, eFramePropType.T, ref FileName, ref MatProp, ref T3, ref T2, ref Tf, ref Tw, ref Color, ref Notes, ref GUID);
        }
        public int GetAngle(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID)
        {
            return Get4(Name, eFramePropType.Angle, ref FileName, ref MatProp, ref T3, ref T2, ref Tf, ref Tw, ref Color, ref Notes, ref GUID);
        }
        public int GetChannel(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID)
        {
            return Get4(Name, eFramePropType.Channel, ref FileName, ref MatProp, ref T3, ref T2, ref Tf, ref Tw, ref Color, ref Notes, ref GUID);
        }
        private int Get4(string Name, eFramePropType type, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, type);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); T2 = s.V("T2"); Tf = s.V("Tf"); Tw = s.V("Tw");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int GetISection(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double T2b, ref double Tfb, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.I);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); T2 = s.V("T2"); Tf = s.V("Tf"); Tw = s.V("Tw"); T2b = s.V("T2b"); Tfb = s.V("Tfb");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int GetCoverPlatedI(string Name, ref string SectName, ref double FyTopFlange, ref double FyWeb, ref double FyBotFlange, ref double Tc, ref double Bc, ref string MatPropTop, ref double Tcb, ref double Bcb, ref string MatPropBot, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.BuiltupICoverplate);
            if (s == null) return 1;
            SectName = s.S("SectName"); FyTopFlange = s.V("FyTopFlange"); FyWeb = s.V("FyWeb"); FyBotFlange = s.V("FyBotFlange");
            Tc = s.V("Tc"); Bc = s.V("Bc"); MatPropTop = s.S("MatPropTop"); Tcb = s.V("Tcb"); Bcb = s.V("Bcb"); MatPropBot = s.S("MatPropBot");
            Color = s.Color; Notes = s.Notes; GUID = s.GUID;
            return 0;
        }
#if !ETABS
        public int GetPrecastI_1(string Name, ref string FileName, ref string MatProp, ref double[] B, ref double[] D, ref double[] T, ref double C, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.PCCGirderI);
            if (s == null) return 1;
            FileName = s.FileName; B = s.A("B"); D = s.A("D"); T = s.A("T"); C = s.V("C");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
#endif
#if !CSIAPI
        public int Count() { return M.FrameSections.Count; }
        public cPropFrameSD SDShape { get { return new SDShapeApi(M); } }
        public int GetMaterial(string Name, ref string MatProp)
        {
            var s = Sec(Name);
            if (s == null) return 1;
            MatProp = s.Material;
            return 0;
        }
        public int GetTypeOAPI(string Name, ref eFramePropType PropType)
        {
            var s = Sec(Name);
            if (s == null) return 1;
            PropType = (eFramePropType)s.Type;
            return 0;
        }
        public int GetTypeRebar(string Name, ref int MyType)
        {
            var s = Sec(Name);
            if (s == null) return 1;
            MyType = s.RebarType;
            return 0;
        }
        public int GetRebarBeam(string Name, ref string MatPropLong, ref string MatPropConfine, ref double CoverTop, ref double CoverBot, ref double TopLeftArea, ref double TopRightArea, ref double BotLeftArea, ref double BotRightArea)
        {
            var s = Sec(Name);
            if (s == null || s.RebarType != 2) return 1;
            MatPropLong = s.S("MatPropLong"); MatPropConfine = s.S("MatPropConfine"); CoverTop = s.V("CoverTop"); CoverBot = s.V("CoverBot");
            TopLeftArea = s.V("TopLeftArea"); TopRightArea = s.V("TopRightArea"); BotLeftArea = s.V("BotLeftArea"); BotRightArea = s.V("BotRightArea");
            return 0;
        }
        public int SetRebarBeam(string Name, string MatPropLong, string MatPropConfine, double CoverTop, double CoverBot, double TopLeftArea, double TopRightArea, double BotLeftArea, double BotRightArea)
        {
            var s = Sec(Name);
            if (s == null) return 1;
            s.RebarType = 2;
            s.Texts["MatPropLong"] = MatPropLong; s.Texts["MatPropConfine"] = MatPropConfine;
            s.Values["CoverTop"] = CoverTop; s.Values["CoverBot"] = CoverBot; s.Values["TopLeftArea"] = TopLeftArea;
            s.Values["TopRightArea"] = TopRightArea; s.Values["BotLeftArea"] = BotLeftArea; s.Values["BotRightArea"] = BotRightArea;
            return 0;
        }
        public int SetRebarColumn(string Name, string MatPropLong, string MatPropConfine, int Pattern, int ConfineType, double Cover, int NumberCBars, int NumberR3Bars, int NumberR2Bars, string RebarSize, string TieSize, double TieSpacingLongit, int Number2DirTieBars, int Number3DirTieBars, bool ToBeDesigned)
        {
            var s = Sec(Name);
            if (s == null) return 1;
            s.RebarType = 1;
            s.Texts["MatPropLong"] = MatPropLong; s.Texts["MatPropConfine"] = MatPropConfine; s.Texts["RebarSize"] = RebarSize; s.Texts["TieSize"] = TieSize;
            s.Values["Pattern"] = Pattern; s.Values["ConfineType"] = ConfineType; s.Values["Cover"] = Cover; s.Values["NumberCBars"] = NumberCBars;
            s.Values["NumberR3Bars"] = NumberR3Bars; s.Values["NumberR2Bars"] = NumberR2Bars; s.Values["TieSpacingLongit"] = TieSpacingLongit;
            s.Values["Number2DirTieBars"] = Number2DirTieBars; s.Values["Number3DirTieBars"] = Number3DirTieBars; s.Flags["ToBeDesigned"] = ToBeDesigned;
            return 0;
        }
        public int SetGeneral(string Name, string MatProp, double T3, double T2, double Area, double As2, double As3, double Torsion, double I22, double I33, double S22, double S33, double Z22, double Z33, double R22, double R33, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, eFramePropType.General, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2, "Area", Area, "As2", As2, "As3", As3, "Torsion", Torsion,
                "I22", I22, "I33", I33, "S22", S22, "S33", S33, "Z22", Z22, "Z33", Z33, "R22", R22, "R33", R33);
        }
        public int SetRectangle(string Name, string MatProp, double T3, double T2, int Color = -1, string Notes = "", string GUID = "") { return Put(Name, eFramePropType.Rectangular, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2); }
        public int SetCircle(string Name, string MatProp, double T3, int Color = -1, string Notes = "", string GUID = "") { return Put(Name, eFramePropType.Circle, MatProp, Color, Notes, GUID, "T3", T3); }
        public int SetTee(string Name, string MatProp, double T3, double T2, double Tf, double Tw, int Color = -1, string Notes = "", string GUID = "") { return Put(Name, eFramePropType.T, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2, "Tf", Tf, "Tw", Tw); }
        public int SetAngle(string Name, string MatProp, double T3, double T2, double Tf, double Tw, int Color = -1, string Notes = "", string GUID = "") { return Put(Name, eFramePropType.Angle, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2, "Tf", Tf, "Tw", Tw); }
        public int SetChannel(string Name, string MatProp, double T3, double T2, double Tf, double Tw, int Color = -1, string Notes = "", string GUID = "") { return Put(Name, eFramePropType.Channel, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2, "Tf", Tf, "Tw", Tw); }
        public int SetISection(string Name, string MatProp, double T3, double T2, double Tf, double Tw, double T2b, double Tfb, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, eFramePropType.I, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2, "Tf", Tf, "Tw", Tw, "T2b", T2b, "Tfb", Tfb);
        }
        public int SetCoverPlatedI(string Name, string SectName, double FyTopFlange, double FyWeb, double FyBotFlange, double Tc, double Bc, string MatPropTop, double Tcb, double Bcb, string MatPropBot, int Color = -1, string Notes = "", string GUID = "")
        {
            var core = Sec(SectName, eFramePropType.I);
            if (core == null) return 1;
            return Put(Name, eFramePropType.BuiltupICoverplate, core.Material, Color, Notes, GUID, "SectName", SectName, "FyTopFlange", FyTopFlange, "FyWeb", FyWeb, "FyBotFlange", FyBotFlange,
                "Tc", Tc, "Bc", Bc, "MatPropTop", MatPropTop, "Tcb", Tcb, "Bcb", Bcb, "MatPropBot", MatPropBot);
        }
        public int GetNonPrismatic(string Name, ref int NumberItems, ref string[] StartSec, ref string[] EndSec, ref double[] MyLength, ref int[] MyType, ref int[] EI33, ref int[] EI22, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.Variable);
            if (s == null) return 1;
            StartSec = s.S("StartSec").Split(';'); EndSec = s.S("EndSec").Split(';'); NumberItems = StartSec.Length;
            MyLength = s.A("MyLength"); MyType = s.A("MyType").Select(v => (int)v).ToArray(); EI33 = s.A("EI33").Select(v => (int)v).ToArray(); EI22 = s.A("EI22").Select(v => (int)v).ToArray();
            Color = s.Color; Notes = s.Notes; GUID = s.GUID;
            return 0;
        }
        public int GetSDSection(string Name, ref string MatProp, ref int NumberShapes, ref string[] ShapeName, ref int[] MyType, ref int DesignType, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.SD);
            if (s == null) return 1;
            ShapeName = s.Shapes.Keys.ToArray(); MyType = s.Shapes.Values.Select(p => (int)p.V("ShapeType")).ToArray();
            NumberShapes = ShapeName.Length; DesignType = (int)s.V("DesignType");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int GetDblAngle(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double Dis, ref int Color, ref string Notes, ref string GUID)
        {
            int r = Get4(Name, eFramePropType.DblAngle, ref FileName, ref MatProp, ref T3, ref T2, ref Tf, ref Tw, ref Color, ref Notes, ref GUID);
            if (r == 0) Dis = Sec(Name).V("Dis");
            return r;
        }
        public int GetDblChannel(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double Dis, ref int Color, ref string Notes, ref string GUID)
        {
            int r = Get4(Name, eFramePropType.DbChannel, ref FileName, ref MatProp, ref T3, ref T2, ref Tf, ref Tw, ref Color, ref Notes, ref GUID);
            if (r == 0) Dis = Sec(Name).V("Dis");
            return r;
        }
#endif
#if ETABS
        public int SetConcreteL(string Name, string MatProp, double T3, double T2, double Tf, double TwC, double TwT, bool MirrorAbout2, bool MirrorAbout3, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, eFramePropType.Concrete_L, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2, "Tf", Tf, "TwC", TwC, "TwT", TwT, "MirrorAbout2", MirrorAbout2, "MirrorAbout3", MirrorAbout3);
        }
        public int GetConcreteL(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double TwC, ref double TwT, ref bool MirrorAbout2, ref bool MirrorAbout3, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.Concrete_L);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); T2 = s.V("T2"); Tf = s.V("Tf"); TwC = s.V("TwC"); TwT = s.V("TwT"); MirrorAbout2 = s.B("MirrorAbout2"); MirrorAbout3 = s.B("MirrorAbout3");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int SetConcreteTee(string Name, string MatProp, double T3, double T2, double Tf, double TwF, double TwT, bool MirrorAbout3, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, eFramePropType.ConcreteTee, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2, "Tf", Tf, "TwF", TwF, "TwT", TwT, "MirrorAbout3", MirrorAbout3);
        }
        public int GetConcreteTee(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Tf, ref double TwF, ref double TwT, ref bool MirrorAbout3, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.ConcreteTee);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); T2 = s.V("T2"); Tf = s.V("Tf"); TwF = s.V("TwF"); TwT = s.V("TwT"); MirrorAbout3 = s.B("MirrorAbout3");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
#endif
#if !SAP2000
        public int GetPlate(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.SteelPlate);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); T2 = s.V("T2");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
#endif
        public int GetRod(string Name, ref string FileName, ref string MatProp, ref double T3, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.SteelRod);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
#if ETABS
        public int GetAllFrameProperties(ref int NumberNames, ref string[] MyName, ref eFramePropType[] PropType, ref double[] T3, ref double[] T2, ref double[] Tf, ref double[] Tw, ref double[] T2b, ref double[] Tfb)
        {
            var all = M.FrameSections.ToList();
            NumberNames = all.Count; MyName = all.Select(p => p.Key).ToArray(); PropType = all.Select(p => (eFramePropType)p.Value.Type).ToArray();
            T3 = all.Select(p => p.Value.V("T3")).ToArray(); T2 = all.Select(p => p.Value.V("T2")).ToArray(); Tf = all.Select(p => p.Value.V("Tf")).ToArray();
            Tw = all.Select(p => p.Value.V("Tw")).ToArray(); T2b = all.Select(p => p.Value.V("T2b")).ToArray(); Tfb = all.Select(p => p.Value.V("Tfb")).ToArray();
            return 0;
        }
#elif !CSIAPI
        public int SetColdC(string Name, string MatProp, double T3, double T2, double Thickness, double Radius, double LipDepth, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, eFramePropType.Cold_C, MatProp, Color, Notes, GUID, "T3", T3, "T2", T2, "Thickness", Thickness, "Radius", Radius, "LipDepth", LipDepth);
        }
        public int GetColdC(string Name, ref string FileName, ref string MatProp, ref double T3, ref double T2, ref double Thickness, ref double Radius, ref double LipDepth, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.Cold_C);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); T2 = s.V("T2"); Thickness = s.V("Thickness"); Radius = s.V("Radius"); LipDepth = s.V("LipDepth");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int GetColdL(string Name, ref string FileName, ref string MatProp, ref double T3, ref double Thickness, ref double Radius, ref double LipDepth, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.Cold_L);
            if (s == null) return 1;
            FileName = s.FileName; T3 = s.V("T3"); Thickness = s.V("Thickness"); Radius = s.V("Radius"); LipDepth = s.V("LipDepth");
            return Out(s, ref MatProp, ref Color, ref Notes, ref GUID);
        }
        public int SetPrecastI_1(string Name, string MatProp, double[] B, double[] D, double[] T, double C, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, eFramePropType.PCCGirderI, MatProp, Color, Notes, GUID, "B", B, "D", D, "T", T, "C", C);
        }
        public int GetAutoSelectSteel(string Name, ref int NumberItems, ref string[] SectName, ref string StartSection, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.Auto);
            if (s == null) return 1;
            SectName = s.S("SectNames").Split(';'); NumberItems = SectName.Length; StartSection = s.S("StartSection"); Notes = s.Notes; GUID = s.GUID;
            return 0;
        }
        public int GetHybridISection(string Name, ref string MatPropTopFlange, ref string MatPropWeb, ref string MatPropBotFlange, ref double T3, ref double T2, ref double Tf, ref double Tw, ref double T2b, ref double Tfb, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, eFramePropType.BuiltupIHybrid);
            if (s == null) return 1;
            MatPropTopFlange = s.S("MatPropTopFlange"); MatPropWeb = s.S("MatPropWeb"); MatPropBotFlange = s.S("MatPropBotFlange");
            T3 = s.V("T3"); T2 = s.V("T2"); Tf = s.V("Tf"); Tw = s.V("Tw"); T2b = s.V("T2b"); Tfb = s.V("Tfb"); Color = s.Color; Notes = s.Notes; GUID = s.GUID;
            return 0;
        }
#endif
    }
#if !CSIAPI
    public class SDShapeApi : Part, cPropFrameSD
    {
        public SDShapeApi(ModelData model) : base(model) { }
        private FrameSection Shape(string name, string shape, int shapeType)
        {
            FrameSection s, p;
            return M.FrameSections.TryGetValue(name, out s) && s.Shapes.TryGetValue(shape ?? "", out p) && (int)p.V("ShapeType") == shapeType ? p : null;
        }
        public int GetSolidRect(string Name, string ShapeName, ref string MatProp, ref string SSOverwrite, ref int Color, ref double XCenter, ref double YCenter, ref double H, ref double W, ref double Rotation, ref bool Reinforcing, ref string RebarSize)
        {
            var p = Shape(Name, ShapeName, 101);
            if (p == null) return 1;
            MatProp = p.Material; SSOverwrite = p.S("SSOverwrite"); Color = p.Color; XCenter = p.V("XCenter"); YCenter = p.V("YCenter");
            H = p.V("H"); W = p.V("W"); Rotation = p.V("Rotation"); Reinforcing = p.B("Reinforcing"); RebarSize = p.S("RebarSize");
            return 0;
        }
        public int GetSolidCircle(string Name, string ShapeName, ref string MatProp, ref string SSOverwrite, ref int Color, ref double XCenter, ref double YCenter, ref double Diameter, ref bool Reinforcing, ref int NumberBars, ref double Rotation, ref double Cover, ref string RebarSize, ref string TieSize)
        {
            var p = Shape(Name, ShapeName, 102);
            if (p == null) return 1;
            MatProp = p.Material; SSOverwrite = p.S("SSOverwrite"); Color = p.Color; XCenter = p.V("XCenter"); YCenter = p.V("YCenter"); Diameter = p.V("Diameter");
            Reinforcing = p.B("Reinforcing"); NumberBars = (int)p.V("NumberBars"); Rotation = p.V("Rotation"); Cover = p.V("Cover"); RebarSize = p.S("RebarSize"); TieSize = p.S("TieSize");
            return 0;
        }
        private int Flanged(string Name, string ShapeName, int shapeType, ref string MatProp, ref string PropName, ref int Color, ref double XCenter, ref double YCenter, ref double H, ref double Bf, ref double Tf, ref double Tw, ref double Rotation)
        {
            var p = Shape(Name, ShapeName, shapeType);
            if (p == null) return 1;
            MatProp = p.Material; PropName = p.S("PropName"); Color = p.Color; XCenter = p.V("XCenter"); YCenter = p.V("YCenter");
            H = p.V("H"); Bf = p.V("Bf"); Tf = p.V("Tf"); Tw = p.V("Tw"); Rotation = p.V("Rotation");
            return 0;
        }
#if ETABS
        public int GetConcreteTee(string Name, string ShapeName, ref string MatProp, ref string PropName, ref int Color, ref double XCenter, ref double YCenter, ref double H, ref double Bf, ref double Tf, ref double Tw, ref double Rotation, ref bool Mirror)
        {
            int r = Flanged(Name, ShapeName, 61, ref MatProp, ref PropName, ref Color, ref XCenter, ref YCenter, ref H, ref Bf, ref Tf, ref Tw, ref Rotation);
            if (r == 0) Mirror = Shape(Name, ShapeName, 61).B("Mirror");
            return r;
        }
        public int GetConcreteL(string Name, string ShapeName, ref string MatProp, ref string PropName, ref int Color, ref double XCenter, ref double YCenter, ref double H, ref double Bf, ref double Tf, ref double Tw, ref double Rotation, ref bool MirrorAbout2, ref bool MirrorAbout3)
        {
            int r = Flanged(Name, ShapeName, 62, ref MatProp, ref PropName, ref Color, ref XCenter, ref YCenter, ref H, ref Bf, ref Tf, ref Tw, ref Rotation);
            if (r == 0) { MirrorAbout2 = Shape(Name, ShapeName, 62).B("MirrorAbout2"); MirrorAbout3 = Shape(Name, ShapeName, 62).B("MirrorAbout3"); }
            return r;
        }
#else
        public int GetTee(string Name, string ShapeName, ref string MatProp, ref string PropName, ref int Color, ref double XCenter, ref double YCenter, ref double H, ref double Bf, ref double Tf, ref double Tw, ref double Rotation)
        {
            return Flanged(Name, ShapeName, 61, ref MatProp, ref PropName, ref Color, ref XCenter, ref YCenter, ref H, ref Bf, ref Tf, ref Tw, ref Rotation);
        }
        public int GetAngle(string Name, string ShapeName, ref string MatProp, ref string PropName, ref int Color, ref double XCenter, ref double YCenter, ref double H, ref double Bf, ref double Tf, ref double Tw, ref double Rotation)
        {
            return Flanged(Name, ShapeName, 62, ref MatProp, ref PropName, ref Color, ref XCenter, ref YCenter, ref H, ref Bf, ref Tf, ref Tw, ref Rotation);
        }
#endif
    }
#endif

    public class PropAreaApi : Part, cPropArea
    {
        public PropAreaApi(ModelData model) : base(model) { }
        private AreaSection Sec(string name, string kind)
        {
            AreaSection s;
            return name != null && M.AreaSections.TryGetValue(name, out s) && (kind == null || s.Kind == kind) ? s : null;
        }
        private int Put(string name, AreaSection s)
        {
            AreaSection old;
            if (M.AreaSections.TryGetValue(name, out old) && string.IsNullOrEmpty(s.GUID)) s.GUID = old.GUID;
            if (string.IsNullOrEmpty(s.GUID)) s.GUID = ModelData.NewGuid();
            M.AreaSections[name] = s;
            return 0;
        }
        public int GetNameList(ref int NumberNames, ref string[] MyName, int PropType = 0)
        {
            return Names(M.AreaSections.Where(a => PropType == 0 || a.Value.Type == PropType), ref NumberNames, ref MyName);
        }
        public int Delete(string Name) { return M.AreaSections.Remove(Name) ? 0 : 1; }
#if !CSIAPI
        public int Count(int PropType = 0) { return M.AreaSections.Count(a => PropType == 0 || a.Value.Type == PropType); }
#endif
#if ETABS
        public int SetSlab(string Name, eSlabType SlabType, eShellType ShellType, string MatProp, double Thickness, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, new AreaSection { Kind = "Slab", Type = (int)SlabType, ShellType = (int)ShellType, Material = MatProp, Thickness = Thickness, Bending = Thickness, Color = Color, Notes = Notes, GUID = GUID });
        }
        public int SetWall(string Name, eWallPropType WallPropType, eShellType ShellType, string MatProp, double Thickness, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, new AreaSection { Kind = "Wall", Type = (int)WallPropType, ShellType = (int)ShellType, Material = MatProp, Thickness = Thickness, Bending = Thickness, Color = Color, Notes = Notes, GUID = GUID });
        }
        private int Get(string Name, string kind, ref int Type, ref eShellType ShellType, ref string MatProp, ref double Thickness, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, kind);
            if (s == null) return 1;
            Type = s.Type; ShellType = (eShellType)s.ShellType; MatProp = s.Material; Thickness = s.Thickness; Color = s.Color; Notes = s.Notes; GUID = s.GUID;
            return 0;
        }
        public int GetSlab(string Name, ref eSlabType SlabType, ref eShellType ShellType, ref string MatProp, ref double Thickness, ref int Color, ref string Notes, ref string GUID)
        {
            int t = 0, r = Get(Name, "Slab", ref t, ref ShellType, ref MatProp, ref Thickness, ref Color, ref Notes, ref GUID);
            if (r == 0) SlabType = (eSlabType)t;
            return r;
        }
        public int GetWall(string Name, ref eWallPropType WallPropType, ref eShellType ShellType, ref string MatProp, ref double Thickness, ref int Color, ref string Notes, ref string GUID)
        {
            int t = 0, r = Get(Name, "Wall", ref t, ref ShellType, ref MatProp, ref Thickness, ref Color, ref Notes, ref GUID);
            if (r == 0) WallPropType = (eWallPropType)t;
            return r;
        }
        public int GetDeck(string Name, ref eDeckType DeckType, ref eShellType ShellType, ref string DeckMatProp, ref double DeckThickness, ref int Color, ref string Notes, ref string GUID)
        {
            int t = 0, r = Get(Name, "Deck", ref t, ref ShellType, ref DeckMatProp, ref DeckThickness, ref Color, ref Notes, ref GUID);
            if (r == 0) DeckType = (eDeckType)t;
            return r;
        }
        /// <summary>Reads the named dimensions of a slab or deck section of the given type into the outputs, in order.</summary>
        private int Dims(string Name, string kind, int type, string[] keys, double[] values)
        {
            var s = Sec(Name, kind);
            if (s == null || s.Type != type) return 1;
            for (int i = 0; i < keys.Length; i++) values[i] = s.V(keys[i]);
            return 0;
        }
        public int GetSlabWaffle(string Name, ref double OverallDepth, ref double SlabThickness, ref double StemWidthTop, ref double StemWidthBot, ref double RibSpacingDir1, ref double RibSpacingDir2)
        {
            var v = new double[6];
            int r = Dims(Name, "Slab", (int)eSlabType.Waffle, new[] { "OverallDepth", "SlabThickness", "StemWidthTop", "StemWidthBot", "RibSpacingDir1", "RibSpacingDir2" }, v);
            OverallDepth = v[0]; SlabThickness = v[1]; StemWidthTop = v[2]; StemWidthBot = v[3]; RibSpacingDir1 = v[4]; RibSpacingDir2 = v[5];
            return r;
        }
        public int GetSlabRibbed(string Name, ref double OverallDepth, ref double SlabThickness, ref double StemWidthTop, ref double StemWidthBot, ref double RibSpacing, ref int RibsParallelTo)
        {
            var v = new double[6];
            int r = Dims(Name, "Slab", (int)eSlabType.Ribbed, new[] { "OverallDepth", "SlabThickness", "StemWidthTop", "StemWidthBot", "RibSpacing", "RibsParallelTo" }, v);
            OverallDepth = v[0]; SlabThickness = v[1]; StemWidthTop = v[2]; StemWidthBot = v[3]; RibSpacing = v[4]; RibsParallelTo = (int)v[5];
            return r;
        }
        public int GetDeckFilled(string Name, ref double SlabDepth, ref double RibDepth, ref double RibWidthTop, ref double RibWidthBot, ref double RibSpacing, ref double ShearThickness, ref double UnitWeight, ref double ShearStudDia, ref double ShearStudHt, ref double ShearStudFu)
        {
            var v = new double[10];
            int r = Dims(Name, "Deck", (int)eDeckType.Filled, new[] { "SlabDepth", "RibDepth", "RibWidthTop", "RibWidthBot", "RibSpacing", "ShearThickness", "UnitWeight", "ShearStudDia", "ShearStudHt", "ShearStudFu" }, v);
            SlabDepth = v[0]; RibDepth = v[1]; RibWidthTop = v[2]; RibWidthBot = v[3]; RibSpacing = v[4]; ShearThickness = v[5]; UnitWeight = v[6]; ShearStudDia = v[7]; ShearStudHt = v[8]; ShearStudFu = v[9];
            return r;
        }
        public int GetDeckSolidSlab(string Name, ref double SlabDepth, ref double ShearStudDia, ref double ShearStudHt, ref double ShearStudFu)
        {
            var v = new double[4];
            int r = Dims(Name, "Deck", (int)eDeckType.SolidSlab, new[] { "SlabDepth", "ShearStudDia", "ShearStudHt", "ShearStudFu" }, v);
            SlabDepth = v[0]; ShearStudDia = v[1]; ShearStudHt = v[2]; ShearStudFu = v[3];
            return r;
        }
        public int GetDeckUnfilled(string Name, ref double RibDepth, ref double RibWidthTop, ref double RibWidthBot, ref double RibSpacing, ref double ShearThickness, ref double UnitWeight)
        {
            var v = new double[6];
            int r = Dims(Name, "Deck", (int)eDeckType.Unfilled, new[] { "RibDepth", "RibWidthTop", "RibWidthBot", "RibSpacing", "ShearThickness", "UnitWeight" }, v);
            RibDepth = v[0]; RibWidthTop = v[1]; RibWidthBot = v[2]; RibSpacing = v[3]; ShearThickness = v[4]; UnitWeight = v[5];
            return r;
        }
#elif !CSIAPI
        public int SetShell(string Name, int ShellType, string MatProp, double MatAng, double Thickness, double Bending, int Color = -1, string Notes = "", string GUID = "")
        {
            return Put(Name, new AreaSection { Kind = "Shell", Type = 1, ShellType = ShellType, Material = MatProp, MatAng = MatAng, Thickness = Thickness, Bending = Bending, Color = Color, Notes = Notes, GUID = GUID });
        }
        public int GetShell(string Name, ref int ShellType, ref string MatProp, ref double MatAng, ref double Thickness, ref double Bending, ref int Color, ref string Notes, ref string GUID)
        {
            var s = Sec(Name, "Shell");
            if (s == null) return 1;
            ShellType = s.ShellType; MatProp = s.Material; MatAng = s.MatAng; Thickness = s.Thickness; Bending = s.Bending; Color = s.Color; Notes = s.Notes; GUID = s.GUID;
            return 0;
        }
#endif
    }

#if !CSIAPI
    public class PointObjApi : Part, cPointObj
    {
        public PointObjApi(ModelData model) : base(model) { }
        public int Count() { return M.Points.Count; }
        public int GetNameList(ref int NumberNames, ref string[] MyName) { return Names(M.Points, ref NumberNames, ref MyName); }
        public int GetCoordCartesian(string Name, ref double X, ref double Y, ref double Z, string CSys = "Global")
        {
            Point p;
            if (!M.Points.TryGetValue(Name ?? "", out p)) return 1;
            X = p.X; Y = p.Y; Z = p.Z;
            return 0;
        }
        public int GetGUID(string Name, ref string GUID)
        {
            Point p;
            if (!M.Points.TryGetValue(Name ?? "", out p)) return 1;
            GUID = p.GUID;
            return 0;
        }
#if ETABS
        public int GetAllPoints(ref int NumberNames, ref string[] MyName, ref double[] X, ref double[] Y, ref double[] Z, string CSys = "Global")
        {
            NumberNames = M.Points.Count; MyName = M.Points.Keys.ToArray();
            X = M.Points.Values.Select(p => p.X).ToArray(); Y = M.Points.Values.Select(p => p.Y).ToArray(); Z = M.Points.Values.Select(p => p.Z).ToArray();
            return 0;
        }
#endif
    }

    public class FrameObjApi : Part, cFrameObj
    {
        public FrameObjApi(ModelData model) : base(model) { }
        private Frame F(string name) { Frame f; return M.Frames.TryGetValue(name ?? "", out f) ? f : null; }
        public int Count(string MyType = "All") { return M.Frames.Count; }
        public int GetNameList(ref int NumberNames, ref string[] MyName) { return Names(M.Frames, ref NumberNames, ref MyName); }
        public int GetPoints(string Name, ref string Point1, ref string Point2)
        {
            var f = F(Name);
            if (f == null) return 1;
            Point1 = f.Point1; Point2 = f.Point2;
            return 0;
        }
        public int GetSection(string Name, ref string PropName, ref string SAuto)
        {
            var f = F(Name);
            if (f == null) return 1;
            PropName = f.Section; SAuto = "";
            return 0;
        }
        public int GetGUID(string Name, ref string GUID)
        {
            var f = F(Name);
            if (f == null) return 1;
            GUID = f.GUID;
            return 0;
        }
        public int GetEndLengthOffset(string Name, ref bool AutoOffset, ref double Length1, ref double Length2, ref double RZ)
        {
            var f = F(Name);
            if (f == null) return 1;
            AutoOffset = f.AutoOffset; Length1 = f.Length1; Length2 = f.Length2; RZ = f.RZ;
            return 0;
        }
        public int GetInsertionPoint(string Name, ref int CardinalPoint, ref bool Mirror2, ref bool StiffTransform, ref double[] Offset1, ref double[] Offset2, ref string CSys)
        {
            var f = F(Name);
            if (f == null) return 1;
            CardinalPoint = f.CardinalPoint; Mirror2 = f.Mirror2; StiffTransform = f.StiffTransform; Offset1 = f.Offset1.ToArray(); Offset2 = f.Offset2.ToArray(); CSys = f.CSys;
            return 0;
        }
        public int GetLocalAxes(string Name, ref double Ang, ref bool Advanced)
        {
            var f = F(Name);
            if (f == null) return 1;
            Ang = f.Angle; Advanced = f.Advanced;
            return 0;
        }
        public int GetGroupAssign(string Name, ref int NumberGroups, ref string[] Groups)
        {
            var f = F(Name);
            if (f == null) return 1;
            Groups = f.Groups.ToArray(); NumberGroups = Groups.Length;
            return 0;
        }
        public int GetTransformationMatrix(string Name, ref double[] Value, bool IsGlobal = true)
        {
            var f = F(Name);
            if (f == null || !M.Points.ContainsKey(f.Point1) || !M.Points.ContainsKey(f.Point2)) return 1;
            double[] rows = M.LocalAxes(f);
            // Column j holds local axis j + 1 in global coordinates.
            Value = new double[9];
            for (int i = 0; i < 3; i++) for (int j = 0; j < 3; j++) Value[i * 3 + j] = rows[j * 3 + i];
            return 0;
        }
        /// <summary>Adds a frame between two points (joined to any point already there); Name is the new frame's name.</summary>
        public int AddByCoord(double xi, double yi, double zi, double xj, double yj, double zj, ref string Name, string PropName = "Default", string UserName = "", string CSys = "Global")
        {
            if (!string.IsNullOrEmpty(PropName) && PropName != "Default" && PropName != "None" && !M.FrameSections.ContainsKey(PropName)) return 1;
            if (!string.IsNullOrEmpty(UserName) && M.Frames.ContainsKey(UserName)) return 1;
            var f = new Frame { Point1 = M.PointAt(xi, yi, zi), Point2 = M.PointAt(xj, yj, zj), Section = string.IsNullOrEmpty(PropName) ? "Default" : PropName, GUID = ModelData.NewGuid() };
            Name = string.IsNullOrEmpty(UserName) ? ModelData.NextName(M.Frames, "") : UserName;
            f.DesignOrientation = M.FrameOrientation(f);
            f.Label = (f.DesignOrientation == 1 ? "C" : f.DesignOrientation == 2 ? "B" : "D") + Name;
            f.Story = M.StoryAt(Math.Max(zi, zj));
            M.Frames[Name] = f;
            return 0;
        }
#if BRIDGE
        public int SetLocalAxes(string Name, double Ang, eItemType ItemType = eItemType.Objects)
#else
        public int SetLocalAxes(string Name, double Ang)
#endif
        {
            var f = F(Name);
            if (f == null) return 1;
            f.Angle = Ang;
            return 0;
        }
#if BRIDGE
        public int SetInsertionPoint(string Name, int CardinalPoint, bool Mirror2, bool StiffTransform, ref double[] Offset1, ref double[] Offset2, string CSys = "Global", eItemType ItemType = eItemType.Objects)
#else
        public int SetInsertionPoint(string Name, int CardinalPoint, bool Mirror2, bool StiffTransform, ref double[] Offset1, ref double[] Offset2, string CSys = "Global")
#endif
        {
            var f = F(Name);
            if (f == null) return 1;
            f.CardinalPoint = CardinalPoint; f.Mirror2 = Mirror2; f.StiffTransform = StiffTransform; f.Offset1 = Offset1.ToArray(); f.Offset2 = Offset2.ToArray(); f.CSys = CSys;
            return 0;
        }
#if ETABS || SAP2000
        public int GetDesignProcedure(string Name, ref int MyType)
        {
            var f = F(Name);
            if (f == null) return 1;
            MyType = f.DesignProcedure;
            return 0;
        }
#endif
#if ETABS
        public int GetSelected(string Name, ref bool Selected)
        {
            if (F(Name) == null) return 1;
            Selected = M.Selected.Any(s => s.Type == 2 && s.Name == Name);
            return 0;
        }
        public int GetLabelFromName(string Name, ref string Label, ref string Story)
        {
            var f = F(Name);
            if (f == null) return 1;
            Label = f.Label; Story = f.Story;
            return 0;
        }
        public int GetLabelNameList(ref int NumberNames, ref string[] MyName, ref string[] MyLabel, ref string[] MyStory)
        {
            NumberNames = M.Frames.Count; MyName = M.Frames.Keys.ToArray();
            MyLabel = M.Frames.Values.Select(f => f.Label).ToArray(); MyStory = M.Frames.Values.Select(f => f.Story).ToArray();
            return 0;
        }
        public int GetDesignOrientation(string Name, ref eFrameDesignOrientation DesignOrientation)
        {
            var f = F(Name);
            if (f == null) return 1;
            DesignOrientation = (eFrameDesignOrientation)(f.DesignOrientation != 0 ? f.DesignOrientation : M.FrameOrientation(f));
            return 0;
        }
        public int GetModifiers(string Name, ref double[] Value)
        {
            var f = F(Name);
            if (f == null) return 1;
            Value = f.Modifiers.ToArray();
            return 0;
        }
        public int GetAllFrames(ref int NumberNames, ref string[] MyName, ref string[] PropName, ref string[] StoryName, ref string[] PointName1, ref string[] PointName2, ref double[] Point1X, ref double[] Point1Y, ref double[] Point1Z, ref double[] Point2X, ref double[] Point2Y, ref double[] Point2Z, ref double[] Angle, ref double[] Offset1X, ref double[] Offset2X, ref double[] Offset1Y, ref double[] Offset2Y, ref double[] Offset1Z, ref double[] Offset2Z, ref int[] CardinalPoint, string csys = "Global")
        {
            var all = M.Frames.ToList();
            Func<Func<Frame, double>, double[]> d = g => all.Select(p => g(p.Value)).ToArray();
            NumberNames = all.Count; MyName = all.Select(p => p.Key).ToArray(); PropName = all.Select(p => p.Value.Section).ToArray();
            StoryName = all.Select(p => p.Value.Story).ToArray(); PointName1 = all.Select(p => p.Value.Point1).ToArray(); PointName2 = all.Select(p => p.Value.Point2).ToArray();
            Point1X = d(f => M.Points[f.Point1].X); Point1Y = d(f => M.Points[f.Point1].Y); Point1Z = d(f => M.Points[f.Point1].Z);
            Point2X = d(f => M.Points[f.Point2].X); Point2Y = d(f => M.Points[f.Point2].Y); Point2Z = d(f => M.Points[f.Point2].Z);
            Angle = d(f => f.Angle); Offset1X = d(f => f.Offset1[0]); Offset2X = d(f => f.Offset2[0]); Offset1Y = d(f => f.Offset1[1]);
            Offset2Y = d(f => f.Offset2[1]); Offset1Z = d(f => f.Offset1[2]); Offset2Z = d(f => f.Offset2[2]);
            CardinalPoint = all.Select(p => p.Value.CardinalPoint).ToArray();
            return 0;
        }
#endif
    }
#endif

    public class AreaObjApi : Part, cAreaObj
    {
        public AreaObjApi(ModelData model) : base(model) { }
        private Area A(string name) { Area a; return M.Areas.TryGetValue(name ?? "", out a) ? a : null; }
        public int GetNameList(ref int NumberNames, ref string[] MyName) { return Names(M.Areas, ref NumberNames, ref MyName); }
        public int GetPoints(string Name, ref int NumberPoints, ref string[] Point)
        {
            var a = A(Name);
            if (a == null) return 1;
            Point = a.Points.ToArray(); NumberPoints = Point.Length;
            return 0;
        }
        public int GetProperty(string Name, ref string PropName)
        {
            var a = A(Name);
            if (a == null) return 1;
            PropName = a.Section;
            return 0;
        }
        public int GetGUID(string Name, ref string GUID)
        {
            var a = A(Name);
            if (a == null) return 1;
            GUID = a.GUID;
            return 0;
        }
#if !ETABS
        public int GetThickness(string Name, ref int ThicknessType, ref string ThicknessPattern, ref double ThicknessPatternSF, ref double[] Thickness)
        {
            var a = A(Name);
            if (a == null) return 1;
            ThicknessType = a.ThicknessType; ThicknessPattern = a.ThicknessPattern; ThicknessPatternSF = a.ThicknessPatternSF; Thickness = a.Thickness.ToArray();
            return 0;
        }
#endif
#if !CSIAPI
        public int Count() { return M.Areas.Count; }
        public int GetOpening(string Name, ref bool IsOpening)
        {
            var a = A(Name);
            if (a == null) return 1;
            IsOpening = a.IsOpening;
            return 0;
        }
        public int GetLocalAxes(string Name, ref double Ang, ref bool Advanced)
        {
            var a = A(Name);
            if (a == null) return 1;
            Ang = a.Angle; Advanced = a.Advanced;
            return 0;
        }
        public int GetModifiers(string Name, ref double[] Value)
        {
            var a = A(Name);
            if (a == null) return 1;
            Value = a.Modifiers.ToArray();
            return 0;
        }
        /// <summary>Adds an area through the points (joined to any point already there); Name is the new area's name.</summary>
        public int AddByCoord(int NumberPoints, ref double[] X, ref double[] Y, ref double[] Z, ref string Name, string PropName = "Default", string UserName = "", string CSys = "Global")
        {
            if (NumberPoints < 3 || X.Length < NumberPoints || Y.Length < NumberPoints || Z.Length < NumberPoints) return 1;
            if (PropName != "Default" && PropName != "None" && !M.AreaSections.ContainsKey(PropName ?? "")) return 1;
            if (!string.IsNullOrEmpty(UserName) && M.Areas.ContainsKey(UserName)) return 1;
            var a = new Area { Section = PropName, IsOpening = PropName == "None", GUID = ModelData.NewGuid() };
            for (int i = 0; i < NumberPoints; i++) a.Points.Add(M.PointAt(X[i], Y[i], Z[i]));
            Name = string.IsNullOrEmpty(UserName) ? ModelData.NextName(M.Areas, "") : UserName;
            a.Label = (a.IsOpening ? "A" : Z.Take(NumberPoints).Distinct().Count() == 1 ? "F" : "W") + Name;
            a.Story = M.StoryAt(Z.Take(NumberPoints).Max());
            M.Areas[Name] = a;
            return 0;
        }
#endif
#if ETABS
        public int GetOffsets3(string Name, ref int NumberPoints, ref double[] Offsets)
        {
            var a = A(Name);
            if (a == null) return 1;
            Offsets = a.Offsets.Length == a.Points.Count ? a.Offsets.ToArray() : new double[a.Points.Count]; NumberPoints = Offsets.Length;
            return 0;
        }
        public int GetLabelFromName(string Name, ref string Label, ref string Story)
        {
            var a = A(Name);
            if (a == null) return 1;
            Label = a.Label; Story = a.Story;
            return 0;
        }
        public int GetLabelNameList(ref int NumberNames, ref string[] MyName, ref string[] MyLabel, ref string[] MyStory)
        {
            NumberNames = M.Areas.Count; MyName = M.Areas.Keys.ToArray();
            MyLabel = M.Areas.Values.Select(a => a.Label).ToArray(); MyStory = M.Areas.Values.Select(a => a.Story).ToArray();
            return 0;
        }
        /// <summary>Every area with its boundary points, listed one after another; PointDelimiter holds each area's last index.</summary>
        public int GetAllAreas(ref int NumberNames, ref string[] MyName, ref eAreaDesignOrientation[] DesignOrientation, ref int NumberBoundaryPts, ref int[] PointDelimiter, ref string[] PointNames, ref double[] PointX, ref double[] PointY, ref double[] PointZ)
        {
            var all = M.Areas.ToList();
            NumberNames = all.Count; MyName = all.Select(a => a.Key).ToArray();
            DesignOrientation = all.Select(a => a.Value.IsOpening ? eAreaDesignOrientation.Null
                : a.Value.Points.Select(p => M.Points[p].Z).Distinct().Count() == 1 ? eAreaDesignOrientation.Floor : eAreaDesignOrientation.Wall).ToArray();
            PointNames = all.SelectMany(a => a.Value.Points).ToArray(); NumberBoundaryPts = PointNames.Length;
            int last = -1;
            PointDelimiter = all.Select(a => last += a.Value.Points.Count).ToArray();
            PointX = PointNames.Select(p => M.Points[p].X).ToArray(); PointY = PointNames.Select(p => M.Points[p].Y).ToArray(); PointZ = PointNames.Select(p => M.Points[p].Z).ToArray();
            return 0;
        }
#elif !CSIAPI
        public int GetOffsets(string Name, ref int OffsetType, ref string OffsetPattern, ref double OffsetPatternSF, ref double[] Offset)
        {
            var a = A(Name);
            if (a == null) return 1;
            OffsetType = a.OffsetType; OffsetPattern = a.OffsetPattern; OffsetPatternSF = a.OffsetPatternSF; Offset = a.Offsets.ToArray();
            return 0;
        }
        public int GetMaterialOverwrite(string Name, ref string PropName)
        {
            var a = A(Name);
            if (a == null) return 1;
            PropName = a.MaterialOverwrite;
            return 0;
        }
#endif
    }

#if ETABS
    public class GridSysApi : Part, cGridSys
    {
        public GridSysApi(ModelData model) : base(model) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName) { return Names(M.GridSystems, ref NumberNames, ref MyName); }
        public int Count() { return M.GridSystems.Count; }
        public int GetGridSysType(string Name, ref string GridSysType)
        {
            GridSystem g;
            if (!M.GridSystems.TryGetValue(Name ?? "", out g)) return 1;
            GridSysType = g.Type;
            return 0;
        }
        public int GetNameTypeList(ref int NumberNames, ref string[] MyName, ref string[] MyType)
        {
            NumberNames = M.GridSystems.Count; MyName = M.GridSystems.Keys.ToArray(); MyType = M.GridSystems.Values.Select(g => g.Type).ToArray();
            return 0;
        }
        private static void Lines(GridSystem g, string axis, ref int n, ref string[] ids, ref double[] ordinates, ref bool[] visible, ref string[] bubble)
        {
            var lines = g.Lines.Where(l => l.Axis == axis).ToList();
            n = lines.Count; ids = lines.Select(l => l.ID).ToArray(); ordinates = lines.Select(l => l.Ordinate).ToArray();
            visible = lines.Select(l => l.Visible).ToArray(); bubble = lines.Select(l => l.BubbleLoc).ToArray();
        }
        public int GetGridSys_2(string Name, ref double Xo, ref double Yo, ref double RZ, ref string GridSysType, ref int NumXLines, ref int NumYLines, ref string[] GridLineIDX, ref string[] GridLineIDY, ref double[] OrdinateX, ref double[] OrdinateY, ref bool[] VisibleX, ref bool[] VisibleY, ref string[] BubbleLocX, ref string[] BubbleLocY)
        {
            GridSystem g;
            if (!M.GridSystems.TryGetValue(Name ?? "", out g)) return 1;
            Xo = g.X; Yo = g.Y; RZ = g.RZ; GridSysType = g.Type;
            Lines(g, "X", ref NumXLines, ref GridLineIDX, ref OrdinateX, ref VisibleX, ref BubbleLocX);
            Lines(g, "Y", ref NumYLines, ref GridLineIDY, ref OrdinateY, ref VisibleY, ref BubbleLocY);
            return 0;
        }
        public int GetGridSysCylindrical(string Name, ref double Xo, ref double Yo, ref double RZ, ref bool StoryRangeIsDefault, ref string TopStory, ref string BottomStory, ref double BubbleSize, ref int GridColor, ref int NumRLines, ref string[] GridLineIDR, ref double[] OrdinateR, ref bool[] VisibleR, ref string[] BubbleLocR, ref int NumTLines, ref string[] GridLineIDT, ref double[] OrdinateT, ref bool[] VisibleT, ref string[] BubbleLocT)
        {
            GridSystem g;
            if (!M.GridSystems.TryGetValue(Name ?? "", out g) || g.Type != "Cylindrical") return 1;
            Xo = g.X; Yo = g.Y; RZ = g.RZ; StoryRangeIsDefault = true; TopStory = M.Stories.Count > 0 ? M.Stories.Last().Name : ""; BottomStory = "Base"; BubbleSize = 0; GridColor = -1;
            Lines(g, "R", ref NumRLines, ref GridLineIDR, ref OrdinateR, ref VisibleR, ref BubbleLocR);
            Lines(g, "T", ref NumTLines, ref GridLineIDT, ref OrdinateT, ref VisibleT, ref BubbleLocT);
            return 0;
        }
        public int SetGridSys(string Name, double x, double y, double RZ)
        {
            GridSystem g;
            if (!M.GridSystems.TryGetValue(Name ?? "", out g)) M.GridSystems[Name] = g = new GridSystem();
            g.X = x; g.Y = y; g.RZ = RZ;
            return 0;
        }
    }

    public class StoryApi : Part, cStory
    {
        public StoryApi(ModelData model) : base(model) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName)
        {
            MyName = new[] { "Base" }.Concat(M.Stories.Select(s => s.Name)).ToArray(); NumberNames = MyName.Length;
            return 0;
        }
        public int GetStories_2(ref double BaseElevation, ref int NumberStories, ref string[] StoryNames, ref double[] StoryElevations, ref double[] StoryHeights, ref bool[] IsMasterStory, ref string[] SimilarToStory, ref bool[] SpliceAbove, ref double[] SpliceHeight, ref int[] color)
        {
            BaseElevation = M.BaseElevation; NumberStories = M.Stories.Count; StoryNames = M.Stories.Select(s => s.Name).ToArray();
            StoryElevations = M.StoryElevations(); StoryHeights = M.Stories.Select(s => s.Height).ToArray(); IsMasterStory = M.Stories.Select(s => s.IsMaster).ToArray();
            SimilarToStory = M.Stories.Select(s => s.SimilarTo).ToArray(); SpliceAbove = M.Stories.Select(s => s.SpliceAbove).ToArray();
            SpliceHeight = M.Stories.Select(s => s.SpliceHeight).ToArray(); color = M.Stories.Select(s => s.Color).ToArray();
            return 0;
        }
        public int SetStories_2(double BaseElevation, int NumberStories, ref string[] StoryNames, ref double[] StoryHeights, ref bool[] IsMasterStory, ref string[] SimilarToStory, ref bool[] SpliceAbove, ref double[] SpliceHeight, ref int[] color)
        {
            if (NumberStories < 1 || StoryNames.Length < NumberStories || StoryHeights.Length < NumberStories) return 1;
            M.BaseElevation = BaseElevation;
            M.Stories = new List<StandIn.Story>();
            for (int i = 0; i < NumberStories; i++)
                M.Stories.Add(new StandIn.Story
                {
                    Name = StoryNames[i], Height = StoryHeights[i], IsMaster = IsMasterStory == null || i >= IsMasterStory.Length || IsMasterStory[i],
                    SimilarTo = SimilarToStory != null && i < SimilarToStory.Length ? SimilarToStory[i] ?? "" : "", SpliceAbove = SpliceAbove != null && i < SpliceAbove.Length && SpliceAbove[i],
                    SpliceHeight = SpliceHeight != null && i < SpliceHeight.Length ? SpliceHeight[i] : 0, Color = color != null && i < color.Length ? color[i] : -1
                });
            return 0;
        }
    }
#elif !CSIAPI
    public class CoordSysApi : Part, cCoordSys
    {
        public CoordSysApi(ModelData model) : base(model) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName) { return Names(M.GridSystems, ref NumberNames, ref MyName); }
        public int Count() { return M.GridSystems.Count; }
        public int GetCoordSysType(string Name, ref string CSType)
        {
            GridSystem g;
            if (!M.GridSystems.TryGetValue(Name ?? "", out g)) return 1;
            CSType = g.Type;
            return 0;
        }
        private static void Lines(GridSystem g, string axis, ref int n, ref string[] ids, ref double[] ordinates, ref string[] lineType, ref bool[] visible, ref string[] bubble, ref int[] color)
        {
            var lines = g.Lines.Where(l => l.Axis == axis).ToList();
            n = lines.Count; ids = lines.Select(l => l.ID).ToArray(); ordinates = lines.Select(l => l.Ordinate).ToArray(); lineType = lines.Select(l => l.LineType).ToArray();
            visible = lines.Select(l => l.Visible).ToArray(); bubble = lines.Select(l => l.BubbleLoc).ToArray(); color = lines.Select(l => l.Color).ToArray();
        }
        private int Get(string Name, string type, string[] axes, ref double Xo, ref double Yo, ref double Zo, ref double RZ, ref double RY, ref double RX, ref int Num1, ref int Num2, ref int Num3, ref string[] ID1, ref string[] ID2, ref string[] ID3, ref double[] Ordinate1, ref double[] Ordinate2, ref double[] Ordinate3, ref string[] LineType1, ref string[] LineType2, ref string[] LineType3, ref bool[] Visible1, ref bool[] Visible2, ref bool[] Visible3, ref string[] BubbleLoc1, ref string[] BubbleLoc2, ref string[] BubbleLoc3, ref int[] Color1, ref int[] Color2, ref int[] Color3)
        {
            GridSystem g;
            if (!M.GridSystems.TryGetValue(Name ?? "", out g) || (type != null && g.Type != type)) return 1;
            Xo = g.X; Yo = g.Y; Zo = g.Z; RZ = g.RZ; RY = g.RY; RX = g.RX;
            Lines(g, axes[0], ref Num1, ref ID1, ref Ordinate1, ref LineType1, ref Visible1, ref BubbleLoc1, ref Color1);
            Lines(g, axes[1], ref Num2, ref ID2, ref Ordinate2, ref LineType2, ref Visible2, ref BubbleLoc2, ref Color2);
            Lines(g, axes[2], ref Num3, ref ID3, ref Ordinate3, ref LineType3, ref Visible3, ref BubbleLoc3, ref Color3);
            return 0;
        }
        public int GetCoordSys_2(string Name, ref double Xo, ref double Yo, ref double Zo, ref double RZ, ref double RY, ref double RX, ref int NumXLines, ref int NumYLines, ref int NumZLines, ref string[] GridLineIDX, ref string[] GridLineIDY, ref string[] GridLineIDZ, ref double[] OrdinateX, ref double[] OrdinateY, ref double[] OrdinateZ, ref string[] LineTypeX, ref string[] LineTypeY, ref string[] LineTypeZ, ref bool[] VisibleX, ref bool[] VisibleY, ref bool[] VisibleZ, ref string[] BubbleLocX, ref string[] BubbleLocY, ref string[] BubbleLocZ, ref int[] ColorX, ref int[] ColorY, ref int[] ColorZ)
        {
            return Get(Name, null, new[] { "X", "Y", "Z" }, ref Xo, ref Yo, ref Zo, ref RZ, ref RY, ref RX, ref NumXLines, ref NumYLines, ref NumZLines, ref GridLineIDX, ref GridLineIDY, ref GridLineIDZ, ref OrdinateX, ref OrdinateY, ref OrdinateZ,
                ref LineTypeX, ref LineTypeY, ref LineTypeZ, ref VisibleX, ref VisibleY, ref VisibleZ, ref BubbleLocX, ref BubbleLocY, ref BubbleLocZ, ref ColorX, ref ColorY, ref ColorZ);
        }
        public int GetCoordSysCylindrical(string Name, ref double Xo, ref double Yo, ref double Zo, ref double RZ, ref double RY, ref double RX, ref int NumRLines, ref int NumTLines, ref int NumZLines, ref string[] GridLineIDR, ref string[] GridLineIDT, ref string[] GridLineIDZ, ref double[] OrdinateR, ref double[] OrdinateT, ref double[] OrdinateZ, ref string[] LineTypeR, ref string[] LineTypeT, ref string[] LineTypeZ, ref bool[] VisibleR, ref bool[] VisibleT, ref bool[] VisibleZ, ref string[] BubbleLocR, ref string[] BubbleLocT, ref string[] BubbleLocZ, ref int[] ColorR, ref int[] ColorT, ref int[] ColorZ)
        {
            return Get(Name, "Cylindrical", new[] { "R", "T", "Z" }, ref Xo, ref Yo, ref Zo, ref RZ, ref RY, ref RX, ref NumRLines, ref NumTLines, ref NumZLines, ref GridLineIDR, ref GridLineIDT, ref GridLineIDZ, ref OrdinateR, ref OrdinateT, ref OrdinateZ,
                ref LineTypeR, ref LineTypeT, ref LineTypeZ, ref VisibleR, ref VisibleT, ref VisibleZ, ref BubbleLocR, ref BubbleLocT, ref BubbleLocZ, ref ColorR, ref ColorT, ref ColorZ);
        }
        public int SetCoordSys(string Name, double X, double Y, double Z, double RZ, double RY, double RX)
        {
            GridSystem g;
            if (!M.GridSystems.TryGetValue(Name ?? "", out g)) M.GridSystems[Name] = g = new GridSystem();
            g.X = X; g.Y = Y; g.Z = Z; g.RZ = RZ; g.RY = RY; g.RX = RX;
            return 0;
        }
    }
#endif

#if !CSIAPI
    public class SelectApi : Part, cSelect
    {
        public SelectApi(ModelData model) : base(model) { }
        public int GetSelected(ref int NumberItems, ref int[] ObjectType, ref string[] ObjectName)
        {
            NumberItems = M.Selected.Count; ObjectType = M.Selected.Select(s => s.Type).ToArray(); ObjectName = M.Selected.Select(s => s.Name).ToArray();
            return 0;
        }
        public int All(bool DeSelect = false)
        {
            M.Selected.Clear();
            if (!DeSelect)
                M.Selected.AddRange(M.Points.Keys.Select(n => new Selection { Type = 1, Name = n })
                    .Concat(M.Frames.Keys.Select(n => new Selection { Type = 2, Name = n }))
                    .Concat(M.Areas.Keys.Select(n => new Selection { Type = 5, Name = n })));
            return 0;
        }
        public int ClearSelection() { M.Selected.Clear(); return 0; }
    }

    public class FileApi : Part, cFile
    {
        public FileApi(ModelData model) : base(model) { }
        public int Save(string FileName = "") { return M.Save(FileName); }
#if ETABS || SAP2000
        public int NewBlank() { int units = M.Units; M.Clear(); M.Units = units; return 0; }
#endif
#if ETABS
        /// <summary>A new model with a grid of nx by ny lines at the given spans and its stories.</summary>
        public int NewGridOnly(int NumberStorys, double TypicalStoryHeight, double BottomStoryHeight, int NumberLines_X, int NumberLines_Y, double SpacingX, double SpacingY)
        {
            if (NumberStorys < 1 || NumberLines_X < 1 || NumberLines_Y < 1) return 1;
            NewBlank();
            var g = new GridSystem();
            for (int i = 0; i < NumberLines_X; i++) g.Lines.Add(new GridLine { Axis = "X", ID = ((char)('A' + i % 26)).ToString() + (i >= 26 ? (i / 26).ToString() : ""), Ordinate = i * SpacingX });
            for (int j = 0; j < NumberLines_Y; j++) g.Lines.Add(new GridLine { Axis = "Y", ID = (j + 1).ToString(), Ordinate = j * SpacingY, BubbleLoc = "Start" });
            M.GridSystems["G1"] = g;
            for (int s = 0; s < NumberStorys; s++) M.Stories.Add(new StandIn.Story { Name = "Story" + (s + 1), Height = s == 0 ? BottomStoryHeight : TypicalStoryHeight });
            return 0;
        }
#endif
#if SAP2000
        /// <summary>A new model with the points and frames of a regular 3D frame of the given bays and stories.</summary>
        public int New3DFrame(e3DFrameType TempType, int NumberStorys, double StoryHeight, int NumberBaysX, double BayWidthX, int NumberBaysY, double BayWidthY, bool Restraint = true, string Beam = "Default", string Column = "Default", string Area = "Default", int NumberXDivisions = 4, int NumberYDivisions = 4)
        {
            if (NumberStorys < 1 || NumberBaysX < 1 || NumberBaysY < 1) return 1;
            NewBlank();
            var frames = new FrameObjApi(M);
            string name = "";
            for (int s = 0; s < NumberStorys; s++)
                for (int i = 0; i <= NumberBaysX; i++)
                    for (int j = 0; j <= NumberBaysY; j++)
                    {
                        double x = i * BayWidthX, y = j * BayWidthY, z0 = s * StoryHeight, z1 = z0 + StoryHeight;
                        frames.AddByCoord(x, y, z0, x, y, z1, ref name, Column);
                        if (i < NumberBaysX) frames.AddByCoord(x, y, z1, x + BayWidthX, y, z1, ref name, Beam);
                        if (j < NumberBaysY) frames.AddByCoord(x, y, z1, x, y + BayWidthY, z1, ref name, Beam);
                    }
            return 0;
        }
#endif
    }

    public class ViewApi : Part, cView
    {
        public ViewApi(ModelData model) : base(model) { }
        public int RefreshView(int Window = 0, bool Zoom = true) { return 0; }
    }

    public class DatabaseTablesApi : Part, cDatabaseTables
    {
        public DatabaseTablesApi(ModelData model) : base(model) { }
        public int GetTableForEditingCSVString(string TableKey, string GroupName, ref int TableVersion, ref string TableData, string sepChar)
        {
            string staged;
            TableData = M.StagedTables.TryGetValue(TableKey ?? "", out staged) ? staged.Substring(staged.IndexOf('\0') + 1) : Tables.Get(M, TableKey, sepChar);
            TableVersion = 1;
            return TableData == null ? 1 : 0;
        }
        public int SetTableForEditingCSVString(string TableKey, ref int TableVersion, ref string TableData, string sepChar)
        {
            if (!Tables.Available.Contains(TableKey) || TableData == null) return 1;
            M.StagedTables[TableKey] = sepChar + "\0" + TableData;
            return 0;
        }
        public int CancelTableEditing() { M.StagedTables.Clear(); return 0; }
        public int ApplyEditedTables(bool FillImportLog, ref int NumFatalErrors, ref int NumErrorMsgs, ref int NumWarnMsgs, ref int NumInfoMsgs, ref string ImportLog)
        {
            NumFatalErrors = NumWarnMsgs = NumErrorMsgs = 0;
            // Systems first, so that the lines find their system's type.
            foreach (var t in M.StagedTables.OrderBy(t => t.Key == Tables.Systems ? 0 : 1))
            {
                int cut = t.Value.IndexOf('\0');
                NumErrorMsgs += Tables.Apply(M, t.Key, t.Value.Substring(cut + 1), t.Value.Substring(0, cut));
            }
            NumInfoMsgs = M.StagedTables.Count;
            ImportLog = FillImportLog ? NumInfoMsgs + " table(s) applied, " + NumErrorMsgs + " row(s) rejected." : "";
            M.StagedTables.Clear();
            return NumErrorMsgs == 0 ? 0 : 1;
        }
#if BRIDGE
        public int GetAvailableTables(ref int NumberTables, ref string[] TableKey, ref string[] TableName, ref int[] ImportType)
        {
            TableKey = Tables.Available.ToArray(); TableName = TableKey.ToArray(); ImportType = TableKey.Select(k => 3).ToArray(); NumberTables = TableKey.Length;
            return 0;
        }
#endif
    }

    /// <summary>Objects and properties the project only counts.</summary>
    public class CountApi : Part, cPropLink, cPropTendon, cLinkObj, cTendonObj, cGroup
    {
        private readonly string kind;
        public CountApi(ModelData model, string kind) : base(model) { this.kind = kind; }
        public int Count() { List<string> names; return M.Others.TryGetValue(kind, out names) ? names.Count : 0; }
    }
#endif

#if BRIDGE
    public class BridgeObjApi : Part, cBridgeObj
    {
        public BridgeObjApi(ModelData model) : base(model) { }
        public int GetNameList(ref int NumberNames, ref string[] MyName) { return Names(M.Bridges, ref NumberNames, ref MyName); }
        public int GetBridgeLayoutLine(string Name, ref string LayoutLine)
        {
            Bridge b;
            if (!M.Bridges.TryGetValue(Name ?? "", out b)) return 1;
            LayoutLine = b.LayoutLine;
            return 0;
        }
        public int GetBridgeSpanSections(string Name, ref int NumberSpans, ref string[] SectionName)
        {
            Bridge b;
            if (!M.Bridges.TryGetValue(Name ?? "", out b)) return 1;
            SectionName = b.SpanSections.ToArray(); NumberSpans = SectionName.Length;
            return 0;
        }
    }
#endif
}
