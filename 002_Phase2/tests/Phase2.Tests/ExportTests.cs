using System;
using System.IO;
using System.Linq;
using System.Text;
using OfficeOpenXml;
using Xunit;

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
        public void LandsDExportWritesLeaseRequirementsAndLot()
        {
            Assert.Equal(500.0, Convert.ToDouble(Figure(3, "LeaseRequirements", "LND-Lease-Req-Domestic_Max_GFA_Area")));
            Assert.Equal("Lot 123", Figure(3, "Site", "LND-GBP-Site-Lot_No"));
        }
    }
}
