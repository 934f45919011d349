/*
 * Tests for the model and view-model pieces. Most tests build AreaObjects or a Document in memory
 * and check one getter, while the two workbook tests save a temporary .xlsx and read it back
 * through EPPlus's ExcelPackage. SanFitCalculator is checked on its own, with no document.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using OfficeOpenXml;
using Phase2.Model;
using Phase2.Model.Calculation;
using Phase2.Model.Excel;
using Phase2.Model.Levels;
using Phase2.Model.Report;
using Phase2.ViewModel;
using SanFitCalculations;
using Xunit;
using Excel = Microsoft.Office.Interop.Excel;

namespace Phase2.Tests
{
    public class ModelTests
    {
        /// <summary>
        /// PremiseLocation is "Tower D" for every area, so the cases differ only in premise ID,
        /// level, Multiplex ID and concession.
        /// </summary>
        private static AreaObject Area(int id, string premise, Level level, string multiplex = null, string concession = null) =>
            new AreaObject { Id = id, PremiseLocation = "Tower D", PremiseID = premise, Level = level, Multiplex_ID = multiplex, GFA_Concession_Definition = concession };

        [Fact]
        public void MultiplexSearchWidensToTheWholeDuplex()
        {
            // The flat spans G/F and 1/F under two premise IDs, A and A2, tied by Multiplex ID
            // "M1"; B on G/F has none.
            Level gf = new Level { Name = "G/F" }, first = new Level { Name = "1/F" };
            var lower = Area(1, "A", gf, "M1");
            var upper = Area(2, "A2", first, "M1");
            var other = Area(3, "B", gf);
            var balcony = Area(4, "A", gf, concession: "05 Balcony");
            var platform = Area(5, "A2", first, concession: "12 Utility platform");
            var rooms = new[] { lower, upper, other };

            // The balcony sits on premise A, yet the expected rooms also include the 1/F room of
            // A2 through the shared Multiplex ID, and the A2 utility platform comes back as the
            // paired area rather than as a concession.
            var data = AreaObject.BalsorUPsSameMultiplexNew(new[] { balcony }, new[] { balcony, platform }, rooms, true);
            Assert.Equal(new[] { lower, upper }, data.UFSs);
            Assert.Equal(new[] { balcony }, data.ConcessionAObjs);
            Assert.Equal(new[] { platform }, data.OtherBalUPAObjs);
            // No Multiplex ID: the rooms stay those of the premises on its level.
            Assert.Equal(new[] { other }, AreaObject.SameRooms(other, rooms));
        }

        [Fact]
        public void GreeneryCountsWholeHalfOrNotAtAll()
        {
            // Only the definition and zone are set, so the percent depends on nothing else.
            Func<string, string, double> percent = (definition, zone) =>
                new AreaObject { GreeneryDefinition = definition, PrimaryZone = zone }.GreeneryPercent;
            // These expectations follow the rule in Greenery.findFeatureFactor: water features
            // count at half, a null zone gives 0, and a definition outside the greenery list gives
            // 0 even in the primary zone.
            Assert.Equal(1.0, percent("Uncovered Greenery Area", "Primary Zone"));
            Assert.Equal(0.5, percent("Water Features", "Non Primary Zone"));
            Assert.Equal(0.0, percent("Water Features", null));
            Assert.Equal(0.0, percent("Lawn", "Primary Zone"));
        }

        [Fact]
        public void ClassificationsOutsideTheTablesGiveNoRegulationOrFactor()
        {
            var n = new SanFitCalculator();
            // Known classifications yield a regulation string; unknown or null ones yield the
            // empty string.
            Assert.Equal("4", n.GetRegulation("1b_Flats not covered by the above"));
            Assert.Equal("", n.GetRegulation("4a_Others"));
            Assert.Equal("", n.GetRegulation(null));
            // An unlisted classification gives -1, while the listed cinema seating entry gives 0.
            Assert.Equal(-1.0, n.GetOccupancyFactor("4a_Others"));
            Assert.Equal(0.0, n.GetOccupancyFactor("5a_Cinemas/ Theatres (Seating areas)"));
        }

        [Fact]
        public void SmallWorkplaceSharesItsToilet()
        {
            var n = new SanFitCalculator();
            // One more person under regulation "5", 10 to 11, changes the result from 13 to 8.
            Assert.Equal(13, n.SF_GID("5", 10));
            Assert.Equal(8, n.SF_GID("5", 11));
            Assert.Equal("10", n.SanFitShareString(13, 10));
            // With result 13 the share string carries the person count and the male/female string
            // is "N/A".
            Assert.Equal("N/A", n.SanFitMaleOrFemaleString(13, 10));
        }

        [Fact]
        public void CapacityTakesPersonCountThenActualCountThenFactor()
        {
            var n = new SanFitCalculator();
            // Person_Count wins over the area, and Actual_No_of_Person is used even where the
            // classification has no factor (-1).
            Assert.Equal(7, n.SFCapacity(new AreaObject { Person_Count = 7, RoomArea = 90, Use_Classification = "2_Dormitories" }));
            Assert.Equal(12, n.SFCapacity(new AreaObject { Actual_No_of_Person = 12, RoomArea = 90, Use_Classification = "4a_Others" }));
            // With no counts the overriding factor applies: 91 / 5 = 18.2, rounded up to 19.
            Assert.Equal(19, n.SFCapacity(new AreaObject { RoomArea = 91, Overriding_Occupancy_Factor = 5, Use_Classification = "2_Dormitories" }));
        }

        [Fact]
        public void ExportToExcelWritesHeadersThenOneTextRowPerItem()
        {
            string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".xlsx");
            // The second item has a null Name to show how a missing value is written.
            new[] { new { Name = "Flat A", Area = 90.0 }, new { Name = (string)null, Area = 81.5 } }.ExportToExcel(path);
            using (var package = new ExcelPackage(new FileInfo(path)))
            {
                var cells = package.Workbook.Worksheets["Sheet1"].Cells;
                // Row 1 holds the property names; values come back as text ("90", not 90.0), and
                // the null Name reads as empty or null.
                Assert.Equal(new object[] { "Name", "Area", "Flat A", "90", "", "81.5" },
                    new[] { (1, 1), (1, 2), (2, 1), (2, 2), (3, 1), (3, 2) }.Select(c => cells[c.Item1, c.Item2].Value ?? ""));
            }
        }

        [Fact]
        public void LiftShaftsAndSetbacksCountOnTheirOwnSide()
        {
            // Each disregard definition counts on one side only, so the same rooms give different
            // BD and LandsD totals.
            const string bdOnly = "Non-domestic area to be disregarded from BD GFA calculations only";
            const string landsDOnly = "Non-domestic area to be disregarded from LandsD GFA calculations only";
            var doc = new Document
            {
                globalParams = new Dictionary<string, object>(),
                areas = new List<AreaObject>
                {
                    new AreaObject { GFA_Definition = "Non-domestic area", RoomArea = 100 },
                    new AreaObject { GFA_Definition = bdOnly, GFA_Concession_Definition = "18 Larger lift shaft - Office", RoomArea = 8 },
                    new AreaObject { GFA_Definition = landsDOnly, RoomArea = 4 },
                    new AreaObject { GFA_Definition = landsDOnly, GFA_Concession_Definition = "18 Larger lift shaft - Hotel", RoomArea = 6 },
                    new AreaObject { SiteSetback = "Setback for domestic buildings under PNAP APP-132", RoomArea = 7 }
                }
            };
            var viewModel = new MainViewModel(doc);
            viewModel.LandsDFigures(doc);
            // The lift shafts are left out of the non-domestic GFA kept via LS.
            Assert.Equal(100.0, viewModel.AreaListCalculations.ExcemptedGfaForNonDomviaLS);
            // On the LandsD side the plain 4 counts, while the 6 with a hotel lift shaft is left
            // out.
            Assert.Equal(4.0, viewModel.AreaListCalculations.ExcemptedGfaForNonDomviaLSLands);
            // The domestic setback of 7 lands only in the domestic total.
            Assert.Equal(7.0, viewModel.SetBackCoveradjustCalculations.DomSetback);
            Assert.Equal(0.0, viewModel.SetBackCoveradjustCalculations.NonDomSetback);
        }

        [Fact]
        public void AddingNameForRangeNamesTheCornersInclusive()
        {
            string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".xlsx");
            var workbook = new Excel.Application().Workbooks.Add();
            Excel.Worksheet worksheet = workbook.Worksheets.Add();
            worksheet.Name = "Plan";
            // An empty area list is enough to construct the view-model for this call.
            new MainViewModel(new Document { areas = new List<AreaObject>() }).AddingNameForRange(workbook, worksheet, 2, 4, 1, 3, "Block");
            // Rows 2 to 4 and columns 1 to 3 (A to C) should become the inclusive block A2:C4.
            workbook.SaveAs(path);
            workbook.Close();
            using (var package = new ExcelPackage(new FileInfo(path)))
                Assert.Equal("'Plan'!$A$2:$C$4", package.Workbook.Names["Block"].Address);
        }
    }
}
