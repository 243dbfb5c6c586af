using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using TalvoVo.BimLink.ModelSpace;
using TalvoVo.LibrarySpace;
using TalvoVo.LibrarySpace.Catalogs.Concrete_CIP;
using TalvoVo.LibrarySpace.Catalogs.Steel_HotRolled;
using TalvoVo.ModelSpace;
using Xunit;

namespace TalvoVo.Tests
{
    public class CsiReadingTests
    {
        private static T Field<T>(object owner, string name)
        {
            // Reads an instance field of any visibility by its name.
            return (T)owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(owner);
        }

        private static void AssertObjectsRead(ObjectClassModelSpace space)
        {
            Assert.Equal(6, space.Model_POINTS.sord_POINTS.Count);
            Assert.Equal(3000.0, space.Model_POINTS.sord_POINTS["2"].Z);
            var frames = Field<SortedDictionary<string, ObjectClassFrame>>(space.Model_FRAMES, "sord_FRAMES");
            // The keys come back in ordinal order because the collection is a SortedDictionary.
            Assert.Equal(new[] { "B1", "C1", "C2", "D1" }, frames.Keys);
            Assert.Equal(6000.0, frames["B1"].P2.X);
            // C1 is vertical and B1 horizontal, which is the split these subtypes are checked
            // against.
            Assert.Equal(ObjectClassFrame.FrameDesignOrientation.COLUMN, frames["C1"].FrameSubtype);
            Assert.Equal(ObjectClassFrame.FrameDesignOrientation.BEAM, frames["B1"].FrameSubtype);
            var areas = Field<SortedDictionary<string, ObjectClassArea>>(space.Model_AREAS, "sord_AREAS");
            Assert.Equal(4, areas["F1"].N_Size);
            // W1 lists points 1, 3, 4 and 2, so its X values are 0, 6000, 6000 and 0.
            Assert.Equal(new[] { 0.0, 6000.0, 6000.0, 0.0 }, areas["W1"].X);
            Assert.Equal(new[] { 3000.0, 3000.0, 3000.0, 3000.0 }, areas["F1"].Z);
        }

        [Fact]
        public void Etabs_CountsPropertiesAndObjectsAreRead()
        {
            Models.Write("ETABS_MODEL", Models.Csi(false));
            var api = new OAPIStatic(new ETABSv1.Helper().GetObject("CSI.ETABS.API.ETABSObject"));
            var space = api.CSiModel;
            // Calls on the wrapper reach the program it was built on.
            Assert.Equal(2, api.SapModel.PropMaterial.Count());
            Assert.Equal(6, space.DicCounter[ObjectClassModelSpace.ElementsType.PointObj]);
            Assert.Equal(4, space.DicCounter[ObjectClassModelSpace.ElementsType.FrameObj]);
            Assert.Equal(2, space.DicCounter[ObjectClassModelSpace.ElementsType.AreaObj]);
            Assert.Equal(2, space.DicCounter[ObjectClassModelSpace.ElementsType.PropMaterial]);
            Assert.Equal(4, space.DicCounter[ObjectClassModelSpace.ElementsType.PropFrame]);
            // G1 is one grid system with two lines, so it counts once.
            Assert.Equal(1, space.DicCounter[ObjectClassModelSpace.ElementsType.Grids]);

            space.UpDate_Reading_Properties();
            // The catalog asks the program for its steel materials only.
            var steel = Assert.Single(space.DBase_Materials.ExportOnlyMaterials());
            Assert.Equal("MATERIAL_STEEL", steel.MateralItemType);
            Assert.Equal(7850.0, steel.Weight);
            var sections = space.DBase_ProfilesFrames.Sord_tItems;
            // Type 8 with rebar type 1 reads as a rectangular column and with 2 as a rectangular
            // beam; type 9 reads as a circular column and type 1 as an I-section.
            Assert.IsType<ClassRectangularColumn>(sections["R300x500"].Profile);
            Assert.Equal(500.0, ((ClassRectangularColumn)sections["R300x500"].Profile).T3);
            Assert.IsType<ClassRectangularBeam>(sections["B300x600"].Profile);
            Assert.IsType<ClassCircularColumn>(sections["D500"].Profile);
            Assert.Equal(360.0, Assert.IsType<ISection>(sections["W360"].Profile).T3);
            Assert.Equal("S275", sections["W360"].Material);
            var areas = Field<Dictionary<string, PropertyClassArea>>(space.DBase_ProfilesAreas, "DictIdtems");
            Assert.Equal(250.0, areas["WALL250"].Thickness);

            space.UpDate_Reading_ModelObjects();
            AssertObjectsRead(space);
        }

        [Fact]
        public void Sap2000_PropertiesAndObjectsAreRead()
        {
            Models.Write("SAP2000_MODEL", Models.Csi(true));
            var space = new OAPIStatic(new SAP2000v1.Helper().GetObject("CSI.SAP2000.API.SapObject")).CSiModel;
            space.UpDate_Reading_Properties();
            Assert.Equal(new[] { "S275" }, space.DBase_Materials.ExportOnlyNames());
            // The Shell-kind sections from Csi(true) still yield their thickness.
            Assert.IsType<ClassRectangularBeam>(space.DBase_ProfilesFrames.Sord_tItems["B300x600"].Profile);
            Assert.Equal(200.0, Field<Dictionary<string, PropertyClassArea>>(space.DBase_ProfilesAreas, "DictIdtems")["SLAB200"].Thickness);
            space.UpDate_Reading_ModelObjects();
            AssertObjectsRead(space);
        }

        [Fact]
        public void CsiBridge_PropertiesAndObjectsAreRead()
        {
            Models.Write("CSIBRIDGE_MODEL", Models.Csi(true));
            var space = new OAPIStatic(new CSiBridge1.Helper().GetObject("CSI.CSiBridge.API.SapObject")).CSiModel;
            space.UpDate_Reading_Properties();
            Assert.Equal(new[] { "S275" }, space.DBase_Materials.ExportOnlyNames());
            Assert.IsType<ClassCircularColumn>(space.DBase_ProfilesFrames.Sord_tItems["D500"].Profile);
            space.UpDate_Reading_ModelObjects();
            AssertObjectsRead(space);
        }

        [Fact]
        public void CatalogClassFollowsShapeAndRebarType()
        {
            Models.Write("ETABS_MODEL", new
            {
                FrameSections = new
                {
                    ROD20 = new { Type = 9, Material = "S275", Values = new { T3 = 20.0 } },
                    ROD0 = new { Type = 9, Material = "S275", RebarType = 0, Values = new { T3 = 20.0 } },
                    R1 = new { Type = 8, Material = "C30", RebarType = -1, Values = new { T3 = 500.0, T2 = 300.0 } }
                }
            });
            // The frame catalog is built straight from the PropFrame interface, with no model
            // space.
            var frames = new PropertyClassFrames(new ETABSv1.Helper().GetObject("CSI.ETABS.API.ETABSObject").SapModel.PropFrame);
            // A circle with no rebar is a steel rod, whether the program gives no type or type 0;
            // a rectangle with no rebar matches no catalog class.
            Assert.IsType<Rod>(frames.Sord_tItems["ROD20"].Profile);
            Assert.IsType<Rod>(frames.Sord_tItems["ROD0"].Profile);
            // R1 has rebar type -1, which leaves its list of candidate profiles empty.
            Assert.Empty(frames.Sord_tItems["R1"].LOF_prob_Profile);
        }

        [Fact]
        public void Sap2000_AreaOnAMissingPointIsLeftOut()
        {
            Models.Write("SAP2000_MODEL", new
            {
                Points = new Models.Dictionary { ["1"] = new { X = 0.0, Y = 0.0, Z = 0.0 } },
                Areas = new { A1 = new { Points = new[] { "1", "2", "3" } }, A2 = new { Points = new[] { "1" } } }
            });
            var space = new OAPIStatic(new SAP2000v1.Helper().GetObject("CSI.SAP2000.API.SapObject")).CSiModel;
            space.UpDate_Reading_ModelObjects();
            // Points 2 and 3 are absent, so A1 is dropped, while the single-point A2 is kept.
            Assert.Single(space.Model_POINTS.sord_POINTS);
            // The areas after it are still read.
            Assert.Equal(new[] { "A2" }, Field<SortedDictionary<string, ObjectClassArea>>(space.Model_AREAS, "sord_AREAS").Keys);
        }

        [Fact]
        public void AttachingFailsWithoutARunningProgram()
        {
            // Clearing the setting means no model is open, so attaching throws.
            Environment.SetEnvironmentVariable("ETABS_MODEL", null);
            Assert.Throws<InvalidOperationException>(() => new ETABSv1.Helper().GetObject("CSI.ETABS.API.ETABSObject"));
        }
    }

    public class TeklaAndAttachTests
    {
        [Fact]
        public void ClassModel_CountsEachObjectType()
        {
            Models.Write("TEKLA_MODEL", new
            {
                Beams = new[]
                {
                    new { Type = 0, StartPoint = new { X = 0.0, Y = 0.0, Z = 3000.0 }, EndPoint = new { X = 6000.0, Y = 0.0, Z = 3000.0 }, Profile = new { ProfileString = "300*600" } },
                    new { Type = 4, StartPoint = new { X = 0.0, Y = 0.0, Z = 0.0 }, EndPoint = new { X = 0.0, Y = 0.0, Z = 3000.0 }, Profile = new { ProfileString = "300*500" } }
                },
                PolyBeams = new[] { new { Contour = new { ContourPoints = new[] { new { X = 0.0, Y = 0.0, Z = 0.0 }, new { X = 1.0, Y = 0.0, Z = 0.0 } } } } },
                Grids = new[] { new { CoordinateX = "0 6000", LabelX = "A B" } }
            });
            var counts = new ClassModel();
            // The Type 4 column is counted among the beams, giving 2.
            Assert.Equal(2, counts.m_beams);
            Assert.Equal(1, counts.m_polybeams);
            Assert.Equal(0, counts.m_contourplates);
            Assert.Equal(1, counts.m_grids);
            Assert.Equal(0, counts.m_radialgrids);
        }

        [Fact]
        public void TormeNiaStatic_AttachesToTheRunningEtabs()
        {
            Models.Write("ETABS_MODEL", Models.Csi(false));
            var etabs = (ETABSv1.cOAPI)TormeNiaStatic.GetInstance();
            Assert.Equal(2, etabs.SapModel.PropMaterial.Count());
            // Repeated calls return the same object, so the instance is kept after the first
            // attach.
            Assert.Same(TormeNiaStatic.GetInstance(), TormeNiaStatic.GetInstance());
        }
    }
}
