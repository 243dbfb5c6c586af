/*
 * Unit tests for the AlvoRia types: unit conversions and labels, enum text, user parameter
 * defaults, property grid attribute helpers, and the licence and update checks. The security tests
 * call code that shows message boxes, so they wrap those calls in a MessageBoxCloser and assert on
 * the captions it collected. The static flags the checks read are set just before each call.
 */
using System;
using System.ComponentModel;
using System.Reflection;
using System.Windows.Forms;
using AlvoRia;
using Xunit;

// Windows Forms under Mono is used from one thread at a time: the classes run one after another.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Main_clases.Tests
{
    public class UnitsTests
    {
        [Fact]
        public void ConvertsBothWaysByUnitType()
        {
            // The area unit squares the length factor: 2 in internal units shows as 2,000,000 mm²
            // (1000²), and converting back returns 2 to nine decimals.
            var area = new Unit("Area", Units.ULenght.mm, 2);
            Assert.Equal(2000000.0, Units.ConvertShowUnits(area, 2.0));
            Assert.Equal(2.0, Units.ConvertInternalUnits(area, 2000000.0), 9);
            var pressure = new Unit("Force/Area", Units.ULenght.cm, Units.UForce.KN, Units.UTypes.FdL, 2);
            // With -1 the shown value is 5 × 9.964… ÷ 100² for cm², and ConvertInternalUnits turns
            // it back into 5.
            double shown = Units.ConvertShowUnits(pressure, 5.0, -1);
            Assert.Equal(5.0 * 9.9640164472819 / 10000, shown, 12);
            // The newton factor is 1000 times the kilonewton factor used above.
            Assert.Equal(9964.016, Units.ConvertShowUnits(new Unit("Force", Units.UForce.N, 1), 1.0));
            Assert.Equal(5.0, Units.ConvertInternalUnits(pressure, shown), 9);
            // 0.3048 shows as 12 inches, so internal lengths are metres.
            Assert.Equal(12.0, Units.ConvertShowUnits(new Unit("Length", Units.ULenght.In, 1), 0.3048), 9);
            Assert.Equal(Math.PI, Units.ConvertShowUnits(new Unit("Angle", Units.UAngle.R, 1), 180.0, -1), 12);
        }

        [Fact]
        public void NamedConversionFallsBackToTheValueForAnUnknownName()
        {
            var units = new Units();
            units.RestoreDefault();
            // RestoreDefault fills Items. GetPropertyind returns -1 for a name it lacks, and both
            // named conversions then hand the value back unchanged.
            Assert.Equal(-1, units.GetPropertyind("Pressure"));
            Assert.Equal(7.5, units.ConvertShowUnits("Pressure", 7.5));
            Assert.Equal(7.5, units.ConvertInternalUnits("Pressure", 7.5));
            // Items[0] is the entry that "Lenght" finds, so switching it to cm turns 1.5 into 150.
            units.Items[0].ULenght = Units.ULenght.cm;
            Assert.Equal(150.0, units.ConvertShowUnits("Lenght", 1.5));
        }

        [Fact]
        public void LabelsFollowTheUnitType()
        {
            Assert.Equal("Ton/M2", new Unit("Force/Area", Units.ULenght.M, Units.UForce.T, Units.UTypes.FdL, 2).Label);
            Assert.Equal("KN-M", new Unit("Moment", Units.ULenght.M, Units.UForce.KN, Units.UTypes.FmL, 1).Label);
            Assert.Equal("cm2/M", new Unit("Area/lenght", Units.ULenght.cm, Units.ULenght.M, 2).Label);
            Assert.Equal("°", new Unit("Angle", Units.UAngle.D, 1).Label);
            // A unit made from a name alone gets an empty label.
            Assert.Equal("", new Unit("Count").Label);
            var unit = new Unit("Lenght", Units.ULenght.M, 3);
            // The label follows a change made after construction and keeps the power 3.
            unit.ULenght = Units.ULenght.ft;
            Assert.Equal("Ft3", unit.Label);
        }
    }

    public class EnumTextTests
    {
        [Fact]
        public void StringValueIsReadFromTheAttribute()
        {
            Assert.Equal("mm", Units.ULenght.mm.GetStringValue());
            // A member that carries no string attribute gives null.
            Assert.Null(Units.UTypes.FdL.GetStringValue());
        }

        [Fact]
        public void NameEnumConverterUsesDescriptionsBothWays()
        {
            // The converter comes from the UForce property's descriptor on Unit. It maps members
            // to their description text and back, also accepts the bare name T, and throws for
            // text that matches nothing.
            var converter = TypeDescriptor.GetProperties(typeof(Unit))["UForce"].Converter;
            Assert.Equal("Kilo-Newtons", converter.ConvertTo(Units.UForce.KN, typeof(string)));
            Assert.Equal(Units.UForce.KN, converter.ConvertFrom("Kilo-Newtons"));
            Assert.Equal(Units.UForce.T, converter.ConvertFrom("T"));
            Assert.Throws<ArgumentException>(() => converter.ConvertFrom("Pounds"));
        }
    }

    public class UserParametersTests
    {
        [Fact]
        public void DefaultsAreAssignedOnlyWhenAsked()
        {
            var given = new UserParameters(true);
            Assert.Equal(7.849, given.pesoacero);
            Assert.Equal(0.10, given.column_S0);
            Assert.Equal(new[] { 0.33, 0.66 }, given.Beam_Bot_Splice);
            // With false, column_S0 stays 0, yet Cost_concrete is 5000 either way.
            var bare = new UserParameters(false);
            Assert.Equal(0.0, bare.column_S0);
            Assert.Equal(5000, bare.Cost_concrete);
        }
    }

    public class PropertyGridTests
    {
        public class Beam
        {
            [DisplayName("Span (m)"), Browsable(true)]
            public double Span { get; set; }
        }

        /// <summary>
        /// Checks whether this runtime has the private field that the helpers write, so each
        /// expectation can follow the runtime.
        /// </summary>
        private static bool FrameworkFieldsPresent =>
            typeof(DisplayNameAttribute).GetField("_displayName", BindingFlags.Instance | BindingFlags.NonPublic) != null;

        [Fact]
        public void HelpersRenameAndHideThroughTheAttributes()
        {
            var beam = new Beam();
            var grid = new PropertyGrid { SelectedObject = beam };
            Units.AddUnitsPropertyGridItem(grid, "Span", 1);
            // The descriptor is read between the helper calls; later changes still show through it
            // because the helpers alter the attribute objects themselves.
            var span = TypeDescriptor.GetProperties(typeof(Beam))["Span"];
            // The helpers set the attributes' private fields; where the runtime names them
            // otherwise (Mono), they leave the attributes as they were.
            Assert.Equal(FrameworkFieldsPresent ? "Span (M2)" : "Span (m)", span.DisplayName);
            CustomizePropertyGrid.DisplayNameGridProperty(beam, "Span", "Length");
            CustomizePropertyGrid.BrowsableAttributeChange(beam, "Span", false);
            Assert.Equal(FrameworkFieldsPresent ? "Length" : "Span (m)", span.DisplayName);
            Assert.Equal(!FrameworkFieldsPresent, ((BrowsableAttribute)span.Attributes[typeof(BrowsableAttribute)]).Browsable);
            // Unit index 1 gave the "(M2)" suffix above; index 99 is out of range.
            Assert.Throws<ArgumentOutOfRangeException>(() => Units.AddUnitsPropertyGridItem(grid, "Span", 99));
        }
    }

    public class SecurityTests
    {
        [Fact]
        public void LicenceRefusedByTheServerEndsInvalid()
        {
            var server = LicenseServer.LicenseServerStandIn.Start(StartPageTeklaForm.dbweb + "/");
            try
            {
                StartPageTeklaForm.license_valid = true;
                // Both values are set so that the check must reset them, as the asserts below
                // show.
                Detailing.configuration.jz = long.MaxValue;
                using (var closer = new MessageBoxCloser())
                {
                    Security.check_license();
                    Assert.Contains("License informations", closer.Texts);
                }
                Assert.False(StartPageTeklaForm.license_valid);
                Assert.Equal(0, Detailing.configuration.jz);
                Assert.True(Detailing.configuration.CKL());
            }
            finally
            {
                server.Stop();
            }
        }

        [Fact]
        public void NoUpdateOfferedWithoutANewerVersion()
        {
            // Equal versions leave nothing newer, so only the check box appears and no progress
            // bar is made.
            Security.readed_version = Detailing.configuration.version;
            using (var closer = new MessageBoxCloser())
            {
                Security.download_update();
                Assert.Equal(new[] { "Check for Updates" }, closer.Texts);
            }
            Assert.Null(Security.p_Bar);
        }
    }
}
