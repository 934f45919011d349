/*
 * Names a rectangular block of cells in a workbook, and picks the longest comfort-check message
 * among areas. Makes the view-model from a loaded Document, and gathers and writes the figures of
 * the BD and LandsD exports into a workbook, one sheet of named figures per group.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.IO;
using System.Linq;
using Phase2.Model;
using Phase2.Model.Calculation;
using Phase2.Model.Report;
using Phase2.Service;
using Phase2.Utilities;
using Excel = Microsoft.Office.Interop.Excel;
using Workbook = Microsoft.Office.Interop.Excel.Workbook;
using Worksheet = Microsoft.Office.Interop.Excel.Worksheet;

namespace Phase2.ViewModel
{
    public partial class MainViewModel : INotifyPropertyChanged
    {
        /// <summary>
        /// The report rows: the loaded areas.
        /// </summary>
        public IEnumerable<AreaObject> AreaReport { get; set; }

        /// <summary>
        /// One entry per category the ...Checked setters show: 0 BD domestic GFA, 1 LandsD GFA,
        /// 2 UFA, 3 BD non-domestic GFA, 4 NOFA, 5 greenery, 6 site coverage, 7 open space.
        /// </summary>
        public List<ProjectParameter> ProjectParameters { get; set; }
        public ProjectPara SelectedPara { get; set; }

        public class ProjectParameter
        {
            public ProjectPara Project { get; set; }
        }

        /// <summary>
        /// The figures of one category, as text for display but SiteArea. GFA is the category's
        /// area; the concessions 01 to 05 are dedication (35), bonus at G/F and at other floors
        /// (37), the office/shop pedestrian walkway and all other concessions; Cumulative is the
        /// area of the concessions subject to the cap, and Percentage that area over GFA.
        /// </summary>
        public class ProjectPara
        {
            public string GFA { get; set; }
            public double SiteArea { get; set; }
            public string GFAConcession01 { get; set; }
            public string GFAConcession02 { get; set; }
            public string GFAConcession03 { get; set; }
            public string GFAConcession04 { get; set; }
            public string GFAConcession05 { get; set; }
            public string SubTotal { get; set; }
            public string Cumulative { get; set; }
            public string Percentage { get; set; }
        }

        /// <summary>
        /// Sets all that the calculation getters read, so the view-model is ready for the exports.
        /// </summary>
        public MainViewModel(Document doc)
        {
            Para = new Phase2.Model.Parameters.Parameters();
            AreaReport = doc.areas;
            TranslateHelper.Para = new TranslateHelper(doc.areas);
            LvswGFAAObj = TranslateHelper.Para.GetListofLevelswithGFAAreaObject().ToList();
            ConecissonValues = Para.UFAvalues;
            areaReportGFA = AreaReport.Where(a => Para.DomGFAvalues.Contains(a.GFA_Definition) || Para.NonDomGFAvalues.Contains(a.GFA_Definition)).ToList();
            var skyGardens = AreaReport.Where(a => a.Floor_Plate_Area == "Skygarden");
            var podiumGardens = AreaReport.Where(a => a.Floor_Plate_Area == "Podium garden" && Para.NonDomExemptAreavalues.Contains(a.GFA_Definition));
            gropForCommnSkyGardenT2 = skyGardens.Where(a => Para.DomExemptAreavalues.Contains(a.GFA_Definition)).GroupBy(a => (a.LevelName, a.PremiseLocation)).ToList();
            gropForCommnSkyGardenT2NonDom = skyGardens.Where(a => Para.NonDomExemptAreavalues.Contains(a.GFA_Definition)).GroupBy(a => (a.LevelName, a.PremiseLocation)).ToList();
            gropForPodiumGardenAllNonDom = podiumGardens.GroupBy(a => (a.LevelName, a.PremiseLocation)).ToList();
            gropForPodiumGardenAllNonDomgreen = podiumGardens.Where(a => a.GFA_Concession_Definition == Para.Concession08PodiumGardenGreeneryValue).GroupBy(a => (a.LevelName, a.PremiseLocation)).ToList();
            gropForCommnT2 = skyGardens.GroupBy(a => a.PremiseLocation).ToList();

            var categories = new List<double>
            {
                Picked(a => Para.DomGFAvalues.Contains(a.GFA_Definition)),
                Picked(a => Para.LNDDomGFAvalues.Contains(a.GFA_Definition) || Para.LNDNonDomGFAvalues.Contains(a.GFA_Definition)),
                Picked(a => Para.UFAvalues.Contains(a.UFA_Definition)),
                Picked(a => Para.NonDomGFAvalues.Contains(a.GFA_Definition)),
                Picked(a => a.NOFAClassification == Para.RevitBoolParaYesValue),
                AreaReport.Sum(a => a.PickedArea * a.GreeneryPercent),
                Picked(a => a.SiteCoverageDefinition == Para.DomSCvalue || a.SiteCoverageDefinition == Para.NonDomSCvalue),
                Picked(a => a.OpenSpaceClassification == Para.RevitBoolParaYesValue)
            };
            var named = new[] { Para.Dedicationvalue, Para.BonusGFvalue, Para.BonusOthervalue };
            double[] concessions =
            {
                Picked(a => a.GFA_Concession_Definition == named[0]),
                Picked(a => a.GFA_Concession_Definition == named[1]),
                Picked(a => a.GFA_Concession_Definition == named[2]),
                OfficeShopPedestrianWalkwayValue,
                Picked(a => !string.IsNullOrEmpty(a.GFA_Concession_Definition) && !named.Contains(a.GFA_Concession_Definition))
            };
            double cumulative = Picked(a => Para.ConcessionsWithCap.Contains(a.GFA_Concession_Definition));
            double siteArea = Sum(a => a.Site_Area_Defination == Para.SiteAreaValue) - Sum(a => a.Site_Area_Defination == Para.SiteAreaDeductValue);
            ProjectParameters = categories.Select(gfa => new ProjectParameter
            {
                Project = new ProjectPara
                {
                    GFA = Text(gfa),
                    SiteArea = siteArea,
                    GFAConcession01 = Text(concessions[0]),
                    GFAConcession02 = Text(concessions[1]),
                    GFAConcession03 = Text(concessions[2]),
                    GFAConcession04 = Text(concessions[3]),
                    GFAConcession05 = Text(concessions[4]),
                    SubTotal = Text(concessions.Sum()),
                    Cumulative = Text(cumulative),
                    Percentage = Text(gfa > 0 ? cumulative / gfa * 100 : 0)
                }
            }).ToList();
        }

        private double Picked(Func<AreaObject, bool> rows) => AreaReport.Where(rows).Sum(a => a.PickedArea);
        private double Sum(Func<AreaObject, bool> rows) => AreaReport.Where(rows).Sum(a => a.Area);
        private static string Text(double value) => Math.Round(value, 3).ToString(System.Globalization.CultureInfo.InvariantCulture);

        /// <summary>
        /// Each public property of a figures holder, by name.
        /// </summary>
        private static List<(string, object)> FiguresOf(object holder) =>
            holder.GetType().GetProperties().Select(p => (p.Name, p.GetValue(holder))).ToList();

        /// <summary>
        /// The Buildings Department figures, one group per sheet.
        /// </summary>
        public List<(string Sheet, List<(string, object)> Figures)> BDFigures(Document doc)
        {
            var gfa = GFACalculations;
            var cover = SetBackCoveradjustCalculations;
            double siteArea = ProjectParameters[0].Project.SiteArea;
            var site = AreaReport.FirstOrDefault(a => a.Site_Area_Defination == Para.SiteAreaValue);
            var actual = new ActualSCPR
            {
                GFA_D = gfa.Dom_GFA,
                GFA_ND = gfa.NonDom_GFA,
                SC_D_Over15mInArea = cover.Dom_OVERHEIGHT_TSE,
                SC_ND_Over15mInArea = cover.NonDom_OVERHEIGHT_TSE,
                SC_D_Over15mInPercentage = siteArea > 0 ? cover.Dom_OVERHEIGHT_TSE / siteArea * 100 : 0,
                SC_ND_Over15mInPercentage = siteArea > 0 ? cover.NonDom_OVERHEIGHT_TSE / siteArea * 100 : 0
            };
            Func<string, double> number = no => Picked(a => a.GFA_Concession_Definition?.Split(' ')[0] == no);
            Func<IEnumerable<string>, double> values = list => Picked(a => list.Contains(a.GFA_Concession_Definition));
            var concession = new ActualConcession
            {
                NonMandatoryPlantRoom = number("20"),
                NonMandatoryPipeDuct = number("22"),
                Chimney = number("19"),
                LiftShaft = values(new[] { Para.LSDomValue, Para.LSOfficeValue, Para.LSHotelValue }),
                CoveredWalkwayTrellisHorizontalScreen = number("17"),
                WiderCorridor = values(new[] { Para.WiderCorridorValue }),
                Balcony = values(new[] { Para.BalConcessionValue }),
                UtilityPlatform = values(new[] { Para.UPConcessionValue }),
                NonStructuralWall = number("11"),
                VoidoverEntrance = number("25"),
                ProjectionOver750mm = values(new[] { Para.Concession29OtherProjectionValue }),
                CaretakerWatchmanOffice = values(new[] { Para.Concession14CounterDomValue, Para.Concession14CounterNonDomValue }),
                OwnerCorporationOffice = values(new[] { Para.Concession14OwnerOfficeValue }),
                CareTakerQuarter = values(new[] { Para.Concession14CareTakerQuarterValue }),
                PrivateCarParkLUL = values(Para.CarParkValues),
                VoidforDuplex = values(new[] { Para.Concession26VoidDuplexValue })
            };
            return new List<(string, List<(string, object)>)>
            {
                ("GFA", FiguresOf(gfa)),
                ("TSE", FiguresOf(TSEsCalculations)),
                ("SetBackCover", FiguresOf(cover)),
                ("OpenSpace", FiguresOf(OPENSPACECalculations)),
                ("Definitions", FiguresOf(DEFINITIONSCalculations)),
                ("FloorRatio", FiguresOf(FloorRatio)),
                ("Schedule", FiguresOf(ScheduleCalculations)),
                ("CarPark", FiguresOf(Calculations)),
                ("PermittedSCPR", FiguresOf(new PermittedSCPR(site?.Building_Heigh ?? 0, site?.ClassofSite))),
                ("ActualSCPR", FiguresOf(actual)),
                ("ActualConcession", FiguresOf(concession)),
                ("SanitaryFitment", SanitaryFitmentFigures(doc)),
                ("CarParkProvision", Collector.GetParkingFamilyinstance(doc).GroupBy(p => p.Carpark_Carpark_Provision)
                    .Select(g => (g.Key, (object)g.Count())).ToList())
            };
        }

        /// <summary>
        /// For each SF zone, its capacity and the fitments required (SanFit and SanFitCalculator)
        /// beside those provided: the fittings in the zone's rooms, counted by family and toilet type.
        /// </summary>
        private List<(string, object)> SanitaryFitmentFigures(Document doc)
        {
            var calculator = new SanFitCalculations.SanFitCalculator();
            var figures = new List<(string, object)>();
            string[] wc = { Para.WaterclosetSanFitFamily, Para.accessibleWCSSanFitFamily };
            string[] basin = { Para.BasinSanFitFamily };
            string[] urinal = { Para.UrinalSanFitFamily, Para.accessibleURNSanFitFamily };
            string[] bath = { Para.BathtubSanFitFamily, Para.ShowermixersSanFitFamily };
            string[] male = { Para.Male, Para.AccessibleMale }, female = { Para.Female, Para.AccessibleFemale }, share = { Para.Share_Domestic };
            string[] all = male.Concat(female).Concat(share).ToArray();
            foreach (var zone in AreaReport.Where(a => !string.IsNullOrEmpty(a.Object_SF_Zone)).GroupBy(a => a.Object_SF_Zone))
            {
                calculator.SFZoneRequirement(zone);
                var req = zone.First();
                var fittings = doc.plmSanFitfamilyInstanceObjs.Where(p => p.Obj_SF_Zone == zone.Key).ToList();
                Func<string[], string[], int> provided = (families, types) =>
                    fittings.Count(p => families.Contains(p.FamilyName) && types.Contains(p.ToiltetType));
                figures.Add((zone.Key + " Capacity", req.SFZoneCapacity));
                foreach (var (item, required, families, types) in new[]
                {
                    ("Male WC", req.SFMaleReqWC, wc, male), ("Female WC", req.SFFemaleReqWC, wc, female), ("Share WC", req.SFShareReqWC, wc, share),
                    ("Male Basin", req.SFMaleReqBasin, basin, male), ("Female Basin", req.SFFemaleReqBasin, basin, female), ("Share Basin", req.SFShareReqBasin, basin, share),
                    ("Male Urinal", req.SFMaleReqUrinal, urinal, male), ("Bath", req.SFShareReqBath, bath, all)
                })
                {
                    figures.Add((zone.Key + " " + item + " Required", required));
                    figures.Add((zone.Key + " " + item + " Provided", provided(families, types)));
                }
            }
            return figures;
        }

        /// <summary>
        /// The Lands Department figures: the area list of ShowGFAArea, the lease requirements that
        /// globals carry under the LND-Lease-Req names of Parameters, and the lot and address.
        /// </summary>
        public List<(string Sheet, List<(string, object)> Figures)> LandsDFigures(Document doc)
        {
            ShowGFAArea();
            var leaseNames = typeof(Phase2.Model.Parameters.Parameters).GetFields()
                .Where(f => f.Name.StartsWith("LND_Lease_Req_")).Select(f => (string)f.GetValue(Para));
            return new List<(string, List<(string, object)>)>
            {
                ("AreaList", FiguresOf(AreaListCalculations)),
                ("LeaseRequirements", leaseNames.Select(n => (n, (object)Collector.ReadNumericalGlobalParameterValue(doc, n))).ToList()),
                ("Site", new List<(string, object)>
                {
                    (Para.LND_GBP_Site_Lot_No, Collector.ReadStringGlobalParameterValue(doc, Para.LND_GBP_Site_Lot_No)),
                    (Para.LND_GBP_Site_Property_Address, Collector.ReadStringGlobalParameterValue(doc, Para.LND_GBP_Site_Property_Address))
                })
            };
        }

        /// <summary>
        /// Writes each group into the sheet of its name in the workbook at workbookPath (opened when
        /// it exists, else made new): a row per figure, its name in column 1 and its value in
        /// column 2, the block named after the sheet. Returns how many figures were written.
        /// </summary>
        public int ExportToWorkbook(string workbookPath, List<(string Sheet, List<(string, object)> Figures)> groups)
        {
            path = workbookPath;
            excelfilename = Path.GetFileName(path);
            resultcount = 0;
            var application = new Excel.Application();
            Workbook workbook = File.Exists(path) ? application.Workbooks.Open(path) : application.Workbooks.Add();
            foreach (var (sheet, figures) in groups)
            {
                Worksheet worksheet = workbook.Worksheets.Cast<Worksheet>().FirstOrDefault(w => w.Name == sheet);
                if (worksheet == null)
                {
                    worksheet = workbook.Worksheets.Add();
                    worksheet.Name = sheet;
                }
                for (int i = 0; i < figures.Count; i++)
                {
                    worksheet.Cells[i + 1, 1].Value2 = figures[i].Item1;
                    worksheet.Cells[i + 1, 2].Value2 = figures[i].Item2;
                }
                if (figures.Count > 0)
                    AddingNameForRange(workbook, worksheet, 1, figures.Count, 1, 2, sheet);
                resultcount += figures.Count;
            }
            workbook.SaveAs(path);
            workbook.Close();
            message = resultcount + " figures written to " + excelfilename;
            return resultcount;
        }

        public void AddingNameForRange(Workbook workbook, Worksheet worksheet, int startRow, int endRow, int startColumn, int endColumn, String rangeName)
        {
            // Corners are 1-based and inclusive, so rows 2–4 and columns 1–3 give A2:C4.
            Excel.Range range = worksheet.Range[worksheet.Cells[startRow, startColumn], worksheet.Cells[endRow, endColumn]];
            workbook.Names.Add(rangeName, range);
        }

        /// <summary>
        /// A null or empty collection yields null; missing checks or messages count as length zero,
        /// and ties keep the earliest area because OrderByDescending is stable.
        /// </summary>
        internal static string GetLongestComfortableCheckMessage(IEnumerable<AreaObject> collection)
=> collection?.Select(s => s.ComfortableCheck?.Message)
                    .OrderByDescending(or => or?.Length ?? 0)
                    .FirstOrDefault();
    }
}
