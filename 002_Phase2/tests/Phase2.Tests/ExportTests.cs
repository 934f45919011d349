using System;
using System.IO;
using System.Linq;
using System.Text;
using OfficeOpenXml;
using Phase2.Core.Commands;
using Phase2.ViewModel;
using Xunit;

// Program keeps its document and the view-model keeps its Parameters in static fields.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace Phase2.Tests
{
    public class ExportTests
    {
        // Runs Program as the README starts it, on a copy of example/, and reads back one sheet.
        private static object Figure(int type, string sheet, string name)
        {
            string dir = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString());
            Directory.CreateDirectory(dir);
            string example = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../../../../example");
            foreach (var file in Directory.GetFiles(example, "*.json"))
                File.Copy(file, Path.Combine(dir, Path.GetFileName(file)));
            string workbook = Path.Combine(dir, "report.xlsx");
            var main = typeof(Phase2.Core.Commands.BDExportCommand).Assembly.EntryPoint;
            main.Invoke(null, new object[] { new[] { type.ToString(), Convert.ToBase64String(Encoding.UTF8.GetBytes(workbook)) } });
            using (var package = new ExcelPackage(new FileInfo(workbook)))
            {
                var cells = package.Workbook.Worksheets[sheet].Cells;
                int row = Enumerable.Range(1, 100).First(r => (cells[r, 1].Value as string) == name);
                return cells[row, 2].Value;
            }
        }

        [Fact]
        public void BDExportWritesDomesticGFA() =>
            Assert.Equal(171.0, Convert.ToDouble(Figure(1, "GFA", "Dom_GFA")));

        [Fact]
        public void BDExportWritesRequiredBesideProvidedFitments()
        {
            Assert.Equal(2.0, Convert.ToDouble(Figure(1, "SanitaryFitment", "Z1 Share WC Required")));
            Assert.Equal(2.0, Convert.ToDouble(Figure(1, "SanitaryFitment", "Z2 Male Urinal Provided")));
        }

        [Fact]
        public void ViewModelGettersSumTheExampleAreas()
        {
            Figure(1, "GFA", "Dom_GFA");
            var viewModel = new MainViewModel(BDExportCommand.doc);
            // Domestic sums each row's Area (Flat A 90 + Flat B 81), non-domestic its Objects' PickedArea (60 + 120).
            Assert.Equal(171.0, viewModel.TSEsCalculations.Dom_TOTAL_POINT_TSE);
            Assert.Equal(180.0, viewModel.TSEsCalculations.NonDom_TOTAL_POINT_TSE);
            // Only the office lift shaft (8) is non-domestic lift-shaft GFA.
            Assert.Equal(8.0, viewModel.GFACalculations.NonDom_LS_GFA);
            // Only Flat B (1/F, 60 above ground) lies over 15 m.
            Assert.Equal(81.0, viewModel.SetBackCoveradjustCalculations.Dom_OVERHEIGHT_TSE);
            viewModel.LandsDFigures(BDExportCommand.doc);
            Assert.Equal(1000.0, viewModel.AreaListCalculations.SiteAreaValues);
        }

        [Fact]
        public void CheckedSetterShowsItsOwnCategory()
        {
            Figure(1, "GFA", "Dom_GFA");
            var viewModel = new MainViewModel(BDExportCommand.doc);
            // GFA2 shows entry 3, the non-domestic GFA (Shop 60 + Office 120), with the balcony 5
            // and lift shaft 8 among the other concessions.
            viewModel.GFA2Checked = true;
            Assert.Equal("180", viewModel.GFA);
            Assert.Equal(1000.0, viewModel.SiteArea);
            Assert.Equal("13", viewModel.Others);
            // Greenery counts the primary-zone lawn 40 whole and the pond 20 at half.
            viewModel.GreeneryChecked = true;
            Assert.Equal("50", viewModel.GFA);
        }

        [Fact]
        public void LandsDExportWritesLeaseRequirementsAndLot()
        {
            Assert.Equal(500.0, Convert.ToDouble(Figure(3, "LeaseRequirements", "LND-Lease-Req-Domestic_Max_GFA_Area")));
            Assert.Equal("Lot 123", Figure(3, "Site", "LND-GBP-Site-Lot_No"));
        }
    }
}
