/*
 * Turns the rows of AreaReport into planning-report area figures and feeds the form the values of
 * the category the user picks. Each ...Checked setter copies the Project of one ProjectParameters
 * entry into SelectedPara and the bound display properties, raising PropertyChanged for each.
 * Calculation getters build a fresh result object on every read by filtering AreaReport on
 * definition strings from the static Para. They sum either each row's own Area or PickedArea, or
 * the PickedArea of its Objects. ShowGFAArea stores its figures in AreaListCalculations and shows
 * exceptions in a message box. Para, ConecissonValues, LvswGFAAObj and the grouping fields must be
 * set before the members that read them run.
 */
using Microsoft.Win32;
using Phase2.Model;
using Phase2.Model.Calculation;
using Phase2.Model.Exports;
using Phase2.Model.Levels;
using Phase2.Model.Parameters;
using Phase2.Model.Report;
using Phase2.Utilities;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Linq;

namespace Phase2.ViewModel
{
    public partial class MainViewModel : INotifyPropertyChanged
    {
        /// <summary>
        /// Selects the project held in ProjectParameters entry 0 for display. The setter runs its
        /// copy whether value is true or false, so when one option is cleared and another is set,
        /// whichever setter runs last decides the values on screen. The other seven ...Checked
        /// properties repeat this body with a different entry: GFA2 uses 3, GFA3 uses 1, UFA 2,
        /// NOFA 4, Greenery 5, SiteCoverage 6 and OpenSpace 7.
        /// </summary>
        public bool GFA1Checked
        {
            get => gfA1Checked; set
            {
                // SelectedPara is assigned first because every following line reads from it. Each
                // display assignment raises its own PropertyChanged, so bound controls update one
                // field at a time before the flag itself changes.
                SelectedPara = ProjectParameters[0].Project;
                GFA = SelectedPara.GFA;
                SiteArea = SelectedPara.SiteArea;
                Dedication = SelectedPara.GFAConcession01;
                BonusGF = SelectedPara.GFAConcession02;
                BonusOther = SelectedPara.GFAConcession03;
                OfficeShopPedestrianWalkway = SelectedPara.GFAConcession04;
                Others = SelectedPara.GFAConcession05;
                SubTotal = SelectedPara.SubTotal;
                CumulativeConcession = SelectedPara.Cumulative;
                CumulativeConcessionPercentage = SelectedPara.Percentage;
                // The flag is stored after the copy, so its PropertyChanged is the last event of
                // the group. The setter does not compare against the old value, so setting the
                // same value again repeats the whole copy and all of its events.
                gfA1Checked = value;
                OnPropertyChanged(nameof(GFA1Checked));
            }
        }
        /// <summary>
        /// Reads entry 3, not 1. The order of the options does not follow the order of
        /// ProjectParameters, so changing an index here changes which category this option shows.
        /// </summary>
        public bool GFA2Checked
        {
            get => gfA2Checked; set
            {
                SelectedPara = ProjectParameters[3].Project;
                GFA = SelectedPara.GFA;
                SiteArea = SelectedPara.SiteArea;
                Dedication = SelectedPara.GFAConcession01;
                BonusGF = SelectedPara.GFAConcession02;
                BonusOther = SelectedPara.GFAConcession03;
                OfficeShopPedestrianWalkway = SelectedPara.GFAConcession04;
                Others = SelectedPara.GFAConcession05;
                SubTotal = SelectedPara.SubTotal;
                CumulativeConcession = SelectedPara.Cumulative;
                CumulativeConcessionPercentage = SelectedPara.Percentage;
                gfA2Checked = value;
                OnPropertyChanged(nameof(GFA2Checked));
            }
        }
        /// <summary>
        /// Reads entry 1; see GFA2Checked for the out-of-order mapping.
        /// </summary>
        public bool GFA3Checked
        {
            get => gfA3Checked; set
            {
                SelectedPara = ProjectParameters[1].Project;
                GFA = SelectedPara.GFA;
                SiteArea = SelectedPara.SiteArea;
                Dedication = SelectedPara.GFAConcession01;
                BonusGF = SelectedPara.GFAConcession02;
                BonusOther = SelectedPara.GFAConcession03;
                OfficeShopPedestrianWalkway = SelectedPara.GFAConcession04;
                Others = SelectedPara.GFAConcession05;
                SubTotal = SelectedPara.SubTotal;
                CumulativeConcession = SelectedPara.Cumulative;
                CumulativeConcessionPercentage = SelectedPara.Percentage;
                gfA3Checked = value;
                OnPropertyChanged(nameof(GFA3Checked));
            }
        }
        /// <summary>
        /// Reads entry 6. Only SiteArea among the copied display values is typed as a number; the
        /// rest are strings copied from the project as they stand.
        /// </summary>
        public bool SiteCoverageChecked
        {
            get => siteCoverageChecked; set
            {
                SelectedPara = ProjectParameters[6].Project;
                GFA = SelectedPara.GFA;
                SiteArea = SelectedPara.SiteArea;
                Dedication = SelectedPara.GFAConcession01;
                BonusGF = SelectedPara.GFAConcession02;
                BonusOther = SelectedPara.GFAConcession03;
                OfficeShopPedestrianWalkway = SelectedPara.GFAConcession04;
                Others = SelectedPara.GFAConcession05;
                SubTotal = SelectedPara.SubTotal;
                CumulativeConcession = SelectedPara.Cumulative;
                CumulativeConcessionPercentage = SelectedPara.Percentage;
                siteCoverageChecked = value;
                OnPropertyChanged(nameof(SiteCoverageChecked));
            }
        }
        /// <summary>
        /// Reads entry 5. The same eleven assignments are made as for every other option, so all
        /// categories fill the same display fields.
        /// </summary>
        public bool GreeneryChecked
        {
            get => greeneryChecked; set
            {
                SelectedPara = ProjectParameters[5].Project;
                GFA = SelectedPara.GFA;
                SiteArea = SelectedPara.SiteArea;
                Dedication = SelectedPara.GFAConcession01;
                BonusGF = SelectedPara.GFAConcession02;
                BonusOther = SelectedPara.GFAConcession03;
                OfficeShopPedestrianWalkway = SelectedPara.GFAConcession04;
                Others = SelectedPara.GFAConcession05;
                SubTotal = SelectedPara.SubTotal;
                CumulativeConcession = SelectedPara.Cumulative;
                CumulativeConcessionPercentage = SelectedPara.Percentage;
                greeneryChecked = value;
                OnPropertyChanged(nameof(GreeneryChecked));
            }
        }
        /// <summary>
        /// Reads entry 2. The calculation getters filter on Para and AreaReport, not on
        /// SelectedPara, so choosing this option changes only the copied display values and no
        /// computed figure.
        /// </summary>
        public bool UFAChecked
        {
            get => uFAChecked; set
            {
                SelectedPara = ProjectParameters[2].Project;
                GFA = SelectedPara.GFA;
                SiteArea = SelectedPara.SiteArea;
                Dedication = SelectedPara.GFAConcession01;
                BonusGF = SelectedPara.GFAConcession02;
                BonusOther = SelectedPara.GFAConcession03;
                OfficeShopPedestrianWalkway = SelectedPara.GFAConcession04;
                Others = SelectedPara.GFAConcession05;
                SubTotal = SelectedPara.SubTotal;
                CumulativeConcession = SelectedPara.Cumulative;
                CumulativeConcessionPercentage = SelectedPara.Percentage;
                uFAChecked = value;
                OnPropertyChanged(nameof(UFAChecked));
            }
        }
        /// <summary>
        /// Reads entry 4. Its backing field is norChecked, which the getter reads and the end of
        /// the setter writes.
        /// </summary>
        public bool NOFAChecked
        {
            get => norChecked; set
            {
                SelectedPara = ProjectParameters[4].Project;
                GFA = SelectedPara.GFA;
                SiteArea = SelectedPara.SiteArea;
                Dedication = SelectedPara.GFAConcession01;
                BonusGF = SelectedPara.GFAConcession02;
                BonusOther = SelectedPara.GFAConcession03;
                OfficeShopPedestrianWalkway = SelectedPara.GFAConcession04;
                Others = SelectedPara.GFAConcession05;
                SubTotal = SelectedPara.SubTotal;
                CumulativeConcession = SelectedPara.Cumulative;
                CumulativeConcessionPercentage = SelectedPara.Percentage;
                norChecked = value;
                OnPropertyChanged(nameof(NOFAChecked));
            }
        }
        /// <summary>
        /// Reads entry 7, the highest index any of these setters uses, so ProjectParameters must
        /// have an entry at index 7 for every option to work.
        /// </summary>
        public bool OpenSpaceChecked
        {
            get => openSpaceChecked; set
            {
                SelectedPara = ProjectParameters[7].Project;
                GFA = SelectedPara.GFA;
                SiteArea = SelectedPara.SiteArea;
                Dedication = SelectedPara.GFAConcession01;
                BonusGF = SelectedPara.GFAConcession02;
                BonusOther = SelectedPara.GFAConcession03;
                OfficeShopPedestrianWalkway = SelectedPara.GFAConcession04;
                Others = SelectedPara.GFAConcession05;
                SubTotal = SelectedPara.SubTotal;
                CumulativeConcession = SelectedPara.Cumulative;
                CumulativeConcessionPercentage = SelectedPara.Percentage;
                openSpaceChecked = value;
                OnPropertyChanged(nameof(OpenSpaceChecked));
            }
        }

        /// <summary>
        /// Shared by every MainViewModel instance because it is static. It supplies the definition
        /// strings and value lists that the calculation getters filter on, so it must be assigned
        /// before any of them is read, or they throw NullReferenceException.
        /// </summary>
        private static Phase2.Model.Parameters.Parameters Para;

        /// <summary>
        /// Rebuilds a GFACalculation from AreaReport on every read, so repeated reads re-run all of
        /// its queries. Most figures sum PickedArea over the Objects of rows selected by
        /// GFA_Definition, GFA_Concession_Definition or UFA_Definition. SiteArea_Value, Dom_UFA and
        /// NonDom_UFA instead sum each selected row's own Area.
        /// </summary>
        public virtual GFACalculation GFACalculations
        {
            get
            {
                // Domestic and non-domestic exempt areas take the rows whose GFA_Definition is in
                // the matching exempt list, flattened to their objects and summed below.
                var domExemptObjs = AreaReport.ToList().Where(x => Para.DomExemptAreavalues.Contains(x.GFA_Definition)).SelectMany(x => x.Objects);
                var nonDomExemptObjs = AreaReport.ToList().Where(x => Para.NonDomExemptAreavalues.Contains(x.GFA_Definition)).SelectMany(x => x.Objects);
                // The sums are plain additions over the flattened objects, so an empty selection
                // gives 0 rather than an error.
                double DomExempt = domExemptObjs.Sum(a => a.PickedArea);
                double NonDomExempt = nonDomExemptObjs.Sum(a => a.PickedArea);
                // Domestic GFA takes rows with a domestic GFA definition plus exempt rows whose
                // concession equals LSDomValue, so such an exempt row counts both here and in
                // DomExempt above.
                double DomGFA = AreaReport.ToList().Where(x => Para.DomGFAvalues.Contains(x.GFA_Definition)
                 || (Para.DomExemptAreavalues.Contains(x.GFA_Definition) && x.GFA_Concession_Definition == Para.LSDomValue)).SelectMany(x => x.Objects).Sum(a => a.PickedArea);

                // Non-domestic GFA works the same way, but admits exempt rows whose concession is
                // either the hotel LS value or the office LS value.
                double NonDomGFA = AreaReport.ToList().Where(x => Para.NonDomGFAvalues.Contains(x.GFA_Definition)
                    || (Para.NonDomExemptAreavalues.Contains(x.GFA_Definition) && (x.GFA_Concession_Definition == Para.LSHotelValue || x.GFA_Concession_Definition == Para.LSOfficeValue)))
                    .SelectMany(x => x.Objects).Sum(a => a.PickedArea);

                // Rows qualify by concession alone, whatever their GFA_Definition: any concession
                // in DomHotelLSValues or equal to LSOfficeValue.
                double DomLSGFA = AreaReport.ToList().Where(x => Para.DomHotelLSValues.Contains(x.GFA_Concession_Definition) || x.GFA_Concession_Definition == Para.LSOfficeValue).SelectMany(x => x.Objects).Sum(a => a.PickedArea);

                // Takes rows whose concession is in NonDomLSValues, whatever their GFA_Definition.
                double NonDomLSGFA = AreaReport.ToList().Where(x => Para.NonDomLSValues.Contains(x.GFA_Concession_Definition)).SelectMany(x => x.Objects).Sum(a => a.PickedArea);
                // Takes rows whose concession is not in NonDomLSValues, again without regard to
                // GFA_Definition.
                double NonDomOther = AreaReport.ToList().Where(x => !Para.NonDomLSValues.Contains(x.GFA_Concession_Definition)).SelectMany(x => x.Objects).Sum(a => a.PickedArea);

                // The shop UFA figures sum object PickedArea. Dom_UFA in the result sums the row
                // Area of the same DomUFSvalues rows, so the two can differ when a row's Area and
                // its objects' areas disagree.
                double DomConcessionshopUFA = AreaReport.ToList().Where(x => Para.DomUFSvalues.Contains(x.UFA_Definition)).SelectMany(x => x.Objects).Sum(a => a.PickedArea);
                double NonDomConcessionshopUFA = AreaReport.ToList().Where(x => Para.UFANonDomOtherValue == x.UFA_Definition).SelectMany(x => x.Objects).Sum(a => a.PickedArea);

                // The exempted totals add the exempt and LS sums: with DomExempt 120 and DomLSGFA
                // 30, DomExempted_Area is 150. NonDomExemptedDev, Dom_Reducion, NonDom_Reducion
                // and SiteArea_Ded are not set here and stay 0.
                return new GFACalculation()
                {

                    SiteArea_Value = AreaReport.Where(n => Para.SiteAreaValue == n.Site_Area_Defination).Sum(a => a.Area),
                    NonDom_Exempt_Value = NonDomExempt,
                    DomExemptValue = DomExempt,
                    DomExempted_Area = DomExempt + DomLSGFA,
                    Dom_GFA = DomGFA,
                    Non_Dom_Exempted_Area = NonDomExempt + NonDomLSGFA,
                    NonDom_GFA = NonDomGFA,
                    Dom_LS_GFA = DomLSGFA,
                    NonDom_LS_GFA = NonDomLSGFA,
                    NonDom_Other = NonDomOther,

                    Dom_UFA = AreaReport.Where(x => Para.DomUFSvalues.Contains(x.UFA_Definition)).Sum(a => a.Area),
                    NonDom_UFA = AreaReport.Where(x => Para.UFAvalues.Contains(x.UFA_Definition)).Sum(a => a.Area),
                    DomConcessionshopUFA = DomConcessionshopUFA,
                    NonDomConcessionshopUFA = NonDomConcessionshopUFA

                };

            }
        }

        /// <summary>
        /// Rebuilt on every read. The domestic total sums the row Area of rows whose
        /// SiteCoverageDefinition equals DomSCvalue. The non-domestic total sums object PickedArea
        /// over rows matching either NonDomSCvalue or NonDomSCDeductvalue, so the two sides use
        /// different measures and filters.
        /// </summary>
        public virtual TSEs TSEsCalculations
        {
            get
            {
                return new TSEs()
                {

                    Dom_TOTAL_POINT_TSE = AreaReport.Where(n => Para.DomSCvalue == n.SiteCoverageDefinition).Sum(a => a.Area),
                    NonDom_TOTAL_POINT_TSE = AreaReport.ToList().Where(x => Para.NonDomSCvalue == x.SiteCoverageDefinition || Para.NonDomSCDeductvalue == x.SiteCoverageDefinition).SelectMany(x => x.Objects).Sum(a => a.PickedArea)
                };

            }
        }
        /// <summary>
        /// Splits site-coverage rows by height above street level. The level list comes from
        /// TranslateHelper.Para, and the local StreetLevel here hides the StreetLevel field, which
        /// ScheduleCalculations reads instead.
        /// </summary>
        public virtual SetBackCover SetBackCoveradjustCalculations
        {
            get
            {
                var LvswGFAAObj = TranslateHelper.Para.GetListofLevelswithGFAAreaObject().ToList();
                // Street level is the ProjectElevation of the level named "S"; when no such level
                // exists, the fixed fallback 1.143 is used. It is subtracted as is, while each
                // row's Elevation first goes through UnitConversion.FeettoM.
                var StreetLevel = LvswGFAAObj.FirstOrDefault(w => w.Name == "S")?.ProjectElevation ?? 1.143;
                // Each matching row lands on one side of the 15.0 split. A row converting to 20.0
                // with street level 1.143 gives 18.857, which is above 15.0, so it counts as
                // over-height. One converting to 16.0 gives 14.857 and counts as rebate setback.
                // The two setback figures sum object PickedArea of rows whose SiteSetback equals
                // one of the two setback parameters.
                return new SetBackCover()
                {

                    Dom_OVERHEIGHT_TSE = AreaReport.Where(n => n.SiteCoverageDefinition == Para.DomSCvalue && UnitConversion.FeettoM(n.Elevation) - StreetLevel > 15.0).Sum(a => a.Area),
                    Dom_REBATE_SETBACK_TSE = AreaReport.Where(n => n.SiteCoverageDefinition == Para.DomSCvalue && UnitConversion.FeettoM(n.Elevation) - StreetLevel <= 15.0).Sum(a => a.Area),
                    NonDom_OVERHEIGHT_TSE = AreaReport.Where(n => n.SiteCoverageDefinition == Para.NonDomSCvalue && UnitConversion.FeettoM(n.Elevation) - StreetLevel > 15.0).Sum(a => a.Area),
                    NonDom_REBATE_SETBACK_TSE = AreaReport.Where(n => n.SiteCoverageDefinition == Para.NonDomSCvalue && UnitConversion.FeettoM(n.Elevation) - StreetLevel <= 15.0).Sum(a => a.Area),
                    DomSetback = AreaReport.Where(pr => pr.SiteSetback == Para.SetbackDomValue).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    NonDomSetback = AreaReport.Where(pr => pr.SiteSetback == Para.SetbackNonDomValue).SelectMany(x => x.Objects).Sum(a => a.PickedArea)
                };

            }
        }

        ObservableCollection<GreeneryRep> GreeneryReports = new ObservableCollection<GreeneryRep>();

        private double siteArea;
        private int resiterQRno = 1;
        private bool gfA1Checked;
        private bool gfA2Checked;
        private bool gfA3Checked;
        private bool siteCoverageChecked;
        private bool greeneryChecked;
        private bool uFAChecked;
        private bool norChecked;
        private bool openSpaceChecked;
        /// <summary>
        /// Backing strings for the display values. They hold whatever the selected project
        /// supplies, with no parsing or formatting here.
        /// </summary>
        private string gFA;
        private string dedication;
        private string bonusGF;
        private string bonusOther;
        private string officeShopPedestrianWalkway;
        private string others;
        private string subTotal;
        private string cumulativeConcession;
        private string cumulativeConcessionPercentage;

        /// <summary>
        /// Each setter stores the value and raises PropertyChanged unconditionally, even when the
        /// value is unchanged.
        /// </summary>
        public double SiteArea { get => siteArea; set { siteArea = value; OnPropertyChanged(nameof(SiteArea)); } }
        public string GFA { get => gFA; set { gFA = value; OnPropertyChanged(nameof(GFA)); } }
        public string Dedication { get => dedication; set { dedication = value; OnPropertyChanged(nameof(Dedication)); } }
        public string BonusGF { get => bonusGF; set { bonusGF = value; OnPropertyChanged(nameof(BonusGF)); } }
        public string BonusOther { get => bonusOther; set { bonusOther = value; OnPropertyChanged(nameof(BonusOther)); } }
        public string OfficeShopPedestrianWalkway { get => officeShopPedestrianWalkway; set { officeShopPedestrianWalkway = value; OnPropertyChanged(nameof(OfficeShopPedestrianWalkway)); } }
        public string Others { get => others; set { others = value; OnPropertyChanged(nameof(Others)); } }
        public string SubTotal { get => subTotal; set { subTotal = value; OnPropertyChanged(nameof(SubTotal)); } }
        public string CumulativeConcession { get => cumulativeConcession; set { cumulativeConcession = value; OnPropertyChanged(nameof(CumulativeConcession)); } }
        public string CumulativeConcessionPercentage { get => cumulativeConcessionPercentage; set { cumulativeConcessionPercentage = value; OnPropertyChanged(nameof(CumulativeConcessionPercentage)); } }
        /// <summary>
        /// A plain auto property filled by ShowGFAArea. Replacing it raises no PropertyChanged, so
        /// bound views see a new value only when they read it again.
        /// </summary>
        public AreaListCalculation AreaListCalculations { get; set; }


        public ExFAR ExtGFAFAR { get; set; }
        public ExTSE ExtTSE { get; set; }
        public event PropertyChangedEventHandler PropertyChanged;
        /// <summary>
        /// Groupings keyed by a pair of strings. ShowGFAArea checks each report row's LevelName and
        /// PremiseLocation against the elements of gropForCommnSkyGardenT2,
        /// gropForCommnSkyGardenT2NonDom and gropForPodiumGardenAllNonDom, so these must be set
        /// before it runs.
        /// </summary>
        public IEnumerable<IGrouping<(string, string), AreaObject>> gropForCommnSkyGardenT2, gropForCommnSkyGardenT2NonDom,
            gropForPodiumGardenAllNonDom, gropForPodiumGardenAllNonDomgreen;
        public IEnumerable<IGrouping<string, AreaObject>> gropForCommnT2;
        public IEnumerable<AreaObject> areaReportGFA;

        /// <summary>
        /// Holder for the sums GFACalculations computes; plain settable doubles with no logic of
        /// their own.
        /// </summary>
        public class GFACalculation
        {
            public double NonDom_Exempt_Value { get; set; }
            public double NonDomExemptedDev { get; set; }
            public double DomExemptValue { get; set; }
            public double DomExempted_Area { get; set; }
            public double Dom_GFA { get; set; }
            public double Non_Dom_Exempted_Area { get; set; }
            public double NonDom_GFA { get; set; }
            public double Dom_LS_GFA { get; set; }
            public double NonDom_LS_GFA { get; set; }
            public double NonDom_Other { get; set; }
            public double Dom_UFA { get; set; }
            public double NonDom_UFA { get; set; }
            public double DomConcessionshopUFA { get; set; }
            public double NonDomConcessionshopUFA { get; set; }
            public double Dom_Reducion { get; set; }
            public double NonDom_Reducion { get; set; }
            public double SiteArea_Value { get; set; }
            public double SiteArea_Ded { get; set; }
        }
        /// <summary>
        /// Holder for the two site-coverage totals from TSEsCalculations.
        /// </summary>
        public class TSEs
        {
            public double Dom_TOTAL_POINT_TSE { get; set; }
            public double NonDom_TOTAL_POINT_TSE { get; set; }
        }
        /// <summary>
        /// Holder for the height-split and setback sums from SetBackCoveradjustCalculations; each
        /// read of that getter builds a new instance.
        /// </summary>
        public class SetBackCover
        {
            public double Dom_OVERHEIGHT_TSE { get; set; }
            public double Dom_REBATE_SETBACK_TSE { get; set; }
            public double NonDom_OVERHEIGHT_TSE { get; set; }
            public double NonDom_REBATE_SETBACK_TSE { get; set; }
            public double DomSetback { get; set; }
            public double NonDomSetback { get; set; }
        }

        /// <summary>
        /// Value list matched against each row's UFA_Definition in OPENSPACECalculations to pick
        /// the rows for TOTAL_SITE_COVERAGE. It must be non-null before that getter is read.
        /// </summary>
        private List<string> ConecissonValues;

        public string Dom_SC { get; set; }
        public string NonDom_SC { get; set; }
        public string Dom_SCAdd { get; set; }
        public string NonDom_SCAdd { get; set; }
        /// <summary>
        /// Street level used by ScheduleCalculations for its 15.0 height split. It is separate from
        /// the value SetBackCoveradjustCalculations finds on each call, and it reads 0 until
        /// assigned.
        /// </summary>
        private double StreetLevel;
        public class GFAParameters
        {
            public string GFA1SubValues { get; set; }
            public string GFA2SubValues { get; set; }
            public string GFA3SubValues { get; set; }
        }
        public string Skygardcompliant { get; set; }
        public string Skygardthreshold { get; set; }
        public string Skygardcompliancededication { get; set; }
        public string Podiumgardenthreshold { get; set; }
        public string Podiumgardencompliant { get; set; }
        public string Podiumgarden { get; set; }
        public string Podiumgardencompliant1 { get; set; }
        public string Podiumgardenthreshold1 { get; set; }
        public string Podiumgarden1 { get; set; }

        string message;
        string excelfilename;
        string path;
        int resultcount;

        /// <summary>
        /// Fills AreaListCalculations with ground floor, storage, drainage reserve, sky garden,
        /// podium garden, site area, LS exemption and tagged exempt figures. The sky and podium
        /// garden figures need Floor_Plate_Area to be "Skygarden" or "Podium garden". They test
        /// LevelName and PremiseLocation separately against any group of the named grouping, so a
        /// row can match its level in one group and its location in another. Several figures repeat
        /// a filter: Commercial_Accommodation equals Others_Greenery, Others equals Roof_GFA, and
        /// Skycrapers equals Commercialgarden.
        /// </summary>
        private void ShowGFAArea()
        {
            // The ground floor figure takes "Ground Floor" rows whose concession is not
            // TranslateHelper.Para.CarparkAboveGround. The two storage figures take rows equal to
            // DomExemptAreavalue and keep objects whose own GFA_Definition or UFA_Definition is in
            // the domestic lists. Drainage_Reserve adds the domestic and non-domestic LandsD
            // exempt sums.
            try
            {
                // The object is built in full before it is assigned, so if any query throws,
                // AreaListCalculations keeps its previous value. SiteAreaValues subtracts the
                // deduction even when the deduction exceeds the site area, while SiteAreaDeduct is
                // 0 in that case. With 1000 and 200 they are 800 and 200; with 100 and 200 they
                // are -100 and 0. The BPIU figure keeps exempt rows with Area below 6.5, so a 5.0
                // row counts and a 6.5 row does not.
                AreaListCalculations = new AreaListCalculation()
                {
                    GroundFloor_AG = AreaReport.Where(pr => pr.Floor_Plate_Area == "Ground Floor" && pr.GFA_Concession_Definition != TranslateHelper.Para.CarparkAboveGround)
                    .SelectMany(pr => pr.Objects).Sum(a => a.PickedArea),
                    Office_Ancillary_Storage = AreaReport.ToList().Where(pr => pr.GFA_Definition == Para.DomExemptAreavalue)
                    .SelectMany(x => x.Objects).Where(n => Para.DomGFAvalues.Contains(n.GFA_Definition)).Sum(a => a.PickedArea),
                    Residential_Ancillary_Storage = AreaReport.ToList().Where(pr => pr.GFA_Definition == Para.DomExemptAreavalue)
                    .SelectMany(x => x.Objects).Where(n => Para.DomUFSvalues.Contains(n.UFA_Definition)).Sum(a => a.PickedArea),
                    Drainage_Reserve = AreaReport.Where(pr => pr.GFA_Definition == Para.LandsDDomExemptAreavalue).SelectMany(x => x.Objects).Sum(a => a.PickedArea)
                + AreaReport.Where(pr => pr.GFA_Definition == Para.LandsDNonDomExemptAreavalue).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Skycrapers = AreaReport.Where(pr => (pr.GFA_Concession_Definition == Para.Concession07SkyGardenNonGreeneryValue || pr.GFA_Concession_Definition == Para.Concession07SkyGardenGreeneryValue)
                && pr.Floor_Plate_Area == "Skygarden" && gropForCommnSkyGardenT2.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName))
                && gropForCommnSkyGardenT2.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Commercial_Accommodation = AreaReport.Where(pr => pr.GFA_Concession_Definition == Para.Concession07SkyGardenNonGreeneryValue
                && pr.Floor_Plate_Area == "Skygarden" && gropForCommnSkyGardenT2.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName))
                && gropForCommnSkyGardenT2.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Others_Greenery = AreaReport.Where(pr => pr.GFA_Concession_Definition == Para.Concession07SkyGardenNonGreeneryValue
                && pr.Floor_Plate_Area == "Skygarden" && gropForCommnSkyGardenT2.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName))
                && gropForCommnSkyGardenT2.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Others = AreaReport.Where(pr => (pr.GFA_Concession_Definition == Para.Concession07SkyGardenNonGreeneryValue
                || pr.GFA_Concession_Definition == Para.Concession07SkyGardenGreeneryValue)
                && pr.Floor_Plate_Area == "Skygarden" && gropForCommnSkyGardenT2NonDom.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName))
                && gropForCommnSkyGardenT2NonDom.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Roof_GFA = AreaReport.Where(pr => (pr.GFA_Concession_Definition == Para.Concession07SkyGardenGreeneryValue || pr.GFA_Concession_Definition == Para.Concession07SkyGardenNonGreeneryValue)
                && pr.Floor_Plate_Area == "Skygarden" && gropForCommnSkyGardenT2NonDom.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName)) && gropForCommnSkyGardenT2NonDom.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Podiumgardengreenery = AreaReport.Where(pr => pr.GFA_Concession_Definition == Para.Concession08PodiumGardenNonGreeneryValue
                && pr.Floor_Plate_Area == "Podium garden" && gropForPodiumGardenAllNonDom.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName))
                && gropForPodiumGardenAllNonDom.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Commercialgardengreenery = AreaReport.Where(pr => (pr.GFA_Concession_Definition == Para.Concession08PodiumGardenNonGreeneryValue || pr.GFA_Concession_Definition == Para.Concession08PodiumGardenGreeneryValue)
                && pr.Floor_Plate_Area == "Podium garden" && gropForPodiumGardenAllNonDom.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName))
                && gropForPodiumGardenAllNonDom.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Commercialgarden = AreaReport.Where(pr => (pr.GFA_Concession_Definition == Para.Concession07SkyGardenNonGreeneryValue || pr.GFA_Concession_Definition == Para.Concession07SkyGardenGreeneryValue)
                && pr.Floor_Plate_Area == "Skygarden" && gropForCommnSkyGardenT2.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName))
                && gropForCommnSkyGardenT2.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Podiumgarden = AreaReport.Where(pr => pr.GFA_Concession_Definition == Para.Concession08PodiumGardenGreeneryValue
                && pr.Floor_Plate_Area == "Podium garden" && gropForPodiumGardenAllNonDom.Any(ve => ve.Select(s => s.LevelName).Contains(pr.LevelName))
                && gropForPodiumGardenAllNonDom.Any(ve => ve.Select(s => s.PremiseLocation).Contains(pr.PremiseLocation))).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    SiteAreaValues = AreaReport.Where(n => Para.SiteAreaValue == n.Site_Area_Defination).Sum(a => a.Area) - AreaReport.Where(w => w.Site_Area_Defination == Para.SiteAreaDeductValue).Sum(a => a.Area),

                    SiteAreaDef = AreaReport.Where(n => Para.SiteAreaValue == n.Site_Area_Defination).Sum(a => a.Area),

                    SiteAreaDeduct = AreaReport.Where(n => Para.SiteAreaValue == n.Site_Area_Defination).Sum(a => a.Area) < AreaReport.Where(w => w.Site_Area_Defination == Para.SiteAreaDeductValue).Sum(a => a.Area) ? 0 : AreaReport.Where(w => w.Site_Area_Defination == Para.SiteAreaDeductValue).Sum(a => a.Area),

                    ExcemptedGfaForDomviaLS = AreaReport.ToList().Where(x => Para.DomGFAvalues.Contains(x.GFA_Definition) || (Para.DomExemptAreavalues.Contains(x.GFA_Definition) && x.GFA_Concession_Definition == Para.LSDomValue))
                    .SelectMany(x => x.Objects).Where(n => Para.LNDDomGFAvalues.Contains(n.GFA_Definition) && n.GFA_Concession_Definition != Para.LSDomValue).Sum(a => a.PickedArea),

                    ExcemptedGfaForNonDomviaLS = AreaReport.ToList().Where(x => Para.NonDomGFAvalues.Contains(x.GFA_Definition) || (Para.NonDomExemptAreavalues.Contains(x.GFA_Definition)
                      && (x.GFA_Concession_Definition == Para.LSHotelValue || x.GFA_Concession_Definition == Para.LSOfficeValue)))
                    .SelectMany(x => x.Objects).Where(n => (Para.LNDNonDomGFAvalues.Contains(n.GFA_Definition)) && (n.GFA_Concession_Definition != Para.LSHotelValue && n.GFA_Concession_Definition != Para.LSOfficeValue)).Sum(a => a.PickedArea),

                    ExcemptedGfaForDomviaLSLands = AreaReport.ToList().Where(x => Para.DomGFAvalues.Contains(x.GFA_Definition) || (Para.DomExemptAreavalues.Contains(x.GFA_Definition) && x.GFA_Concession_Definition == Para.LSDomValue))
                    .SelectMany(x => x.Objects).Where(n => n.GFA_Definition == Para.LandsDDomExemptAreavalue && n.GFA_Concession_Definition != Para.LSDomValue).Sum(a => a.PickedArea),

                    ExcemptedGfaForNonDomviaLSLands = AreaReport.ToList().Where(x => Para.NonDomGFAvalues.Contains(x.GFA_Definition) || (Para.NonDomExemptAreavalues.Contains(x.GFA_Definition)
                     && (x.GFA_Concession_Definition == Para.LSHotelValue || x.GFA_Concession_Definition == Para.LSOfficeValue)))
                    .SelectMany(x => x.Objects).Where(n => (n.GFA_Definition == Para.LandsDNonDomExemptAreavalue) && (n.GFA_Concession_Definition != Para.LSHotelValue && n.GFA_Concession_Definition != Para.LSOfficeValue)).Sum(a => a.PickedArea),


                    Non_Domestic_UFA_Areas_not_meeting_BPIU_Requirement = AreaReport.ToList().Where(x => Para.DomExemptAreavalues.Contains(x.GFA_Definition) && x.Area < 6.5).SelectMany(x => x.Objects).Where(n => Para.DomExemptAreavalues.Contains(n.GFA_Definition)).Sum(a => a.PickedArea) +
                    AreaReport.ToList().Where(x => Para.NonDomExemptAreavalues.Contains(x.GFA_Definition) && x.Area < 6.5).SelectMany(x => x.Objects).Where(n => Para.NonDomExemptAreavalues.Contains(n.GFA_Definition)).Sum(a => a.PickedArea),

                    Total_Area_of_Unenclosed_Canopy_Drop_Off_Points = AreaReport.ToList().Where(x => Para.DomExemptAreavalues.Contains(x.GFA_Definition))
                    .SelectMany(x => x.Objects).Where(n => Para.DomExemptAreavalues.Contains(n.GFA_Definition)).Sum(a => a.PickedArea) +
                    AreaReport.ToList().Where(x => Para.NonDomExemptAreavalues.Contains(x.GFA_Definition))
                    .SelectMany(x => x.Objects).Where(n => Para.NonDomExemptAreavalues.Contains(n.GFA_Definition)).Sum(a => a.PickedArea)

                };

            }
            catch (Exception e)
            {
                // Only the exception's message is shown, under the title "Error...", and the
                // method returns normally without rethrowing.
                System.Windows.Forms.MessageBox.Show(e.Message, "Error...");
            }
        }

        /// <summary>
        /// Rebuilt on every read. TOTAL_SITE_COVERAGE sums object PickedArea of rows whose
        /// UFA_Definition is in ConecissonValues. The LS figures sum row Area by concession:
        /// domestic rows by LSDomValue, and non-domestic rows by membership in NonDomLSValues.
        /// </summary>
        public virtual OPENSPACE OPENSPACECalculations
        {
            get
            {
                // ToList copies AreaReport before filtering, so the objects summed are those
                // present in AreaReport at this read.
                var SiteCoverageReports = AreaReport.ToList().Where(x => ConecissonValues.Contains(x.UFA_Definition)).
           SelectMany(x => x.Objects);

                // These queries are deferred. They run only when summed in the initializer below,
                // against AreaReport as it is at that moment.
                var LS = AreaReport.Where(n => n.GFA_Concession_Definition == Para.LSDomValue);
                var NonDomLS = AreaReport.Where(n => Para.NonDomLSValues.Contains(n.GFA_Concession_Definition));
                // ufa and ufa2 hold the same filter; the two UFA figures differ only in the
                // PremiseLocation each keeps.
                var ufa = AreaReport.Where(w => Para.UFSvalues.Contains(w.UFA_Definition));
                var ufa2 = AreaReport.Where(w => Para.UFSvalues.Contains(w.UFA_Definition));

                // The UFA figures sum the row Area of UFSvalues rows whose PremiseLocation is
                // exactly "Tower D" for residential and "Tower M" for non-residential, so other
                // spellings are left out.
                return new OPENSPACE()
                {
                    TOTAL_SITE_COVERAGE = SiteCoverageReports.Sum(a => a.PickedArea),

                    DomestcLS4 = LS.Select(n => n.Area).Sum(),

                    NonDomestcLS5 = NonDomLS.Select(n => n.Area).Sum(),

                    UFA_Residential_Others_Concession = ufa.Where(w => w.PremiseLocation == "Tower D").Sum(a => a.Area),

                    UFA_Non_Residential_Others_Concession = ufa2.Where(w => w.PremiseLocation == "Tower M").Sum(a => a.Area)
                };
            }


        }

        /// <summary>
        /// Rebuilt on every read. Rows are kept when their Level.Name is among the names in
        /// LvswGFAAObj, and both TOTAL_FLOOR_AREA figures use that filter. TOTAL_UFA_AREA sums row
        /// PickedArea of UFSvalues rows, and Deltotal is left at 0.
        /// </summary>
        public virtual DEFINITIONS DEFINITIONSCalculations
        {
            get
            {
                var ufa = AreaReport.Where(w => Para.UFSvalues.Contains(w.UFA_Definition));
                // The level names are re-selected from LvswGFAAObj for every row tested. Every row
                // must have a Level, since Level.Name is read directly.
                var GrossFloorAreaObj = AreaReport.Where(n => LvswGFAAObj.Select(x => x.Name).Contains(n.Level.Name));
                var GrossFloorAreaArea = AreaReport.Where(n => LvswGFAAObj.Select(x => x.Name).Contains(n.Level.Name));

                // TOTAL_FLOOR_AREA_1 sums row PickedArea and TOTAL_FLOOR_AREA_2 sums row Area over
                // the same rows. Any gap between them therefore comes from a difference between
                // those two measures.
                return new DEFINITIONS()
                {
                    TOTAL_FLOOR_AREA_1 = GrossFloorAreaObj.Sum(a => a.PickedArea),

                    TOTAL_FLOOR_AREA_2 = GrossFloorAreaArea.Sum(a => a.Area),

                    TOTAL_UFA_AREA = ufa.Sum(a => a.PickedArea)

                };

            }


        }



        /// <summary>
        /// Levels whose names decide which rows count toward the floor-area totals in
        /// DEFINITIONSCalculations, FloorRatio, ScheduleCalculations and Calculations. It must be
        /// set before those getters run.
        /// </summary>
        List<Level> LvswGFAAObj;
        /// <summary>
        /// Rebuilt on every read. Its two figures use the same filters and sums as
        /// TOTAL_FLOOR_AREA_1 and TOTAL_UFA_AREA of DEFINITIONSCalculations, so both pairs match
        /// for the same AreaReport.
        /// </summary>
        public virtual GrossFloor FloorRatio
        {
            get
            {
                var ufa = AreaReport.Where(w => Para.UFSvalues.Contains(w.UFA_Definition));
                return new GrossFloor()
                {
                    TOTAL_FLOOR_AREA = AreaReport.Where(n => LvswGFAAObj.Select(x => x.Name).Contains(n.Level.Name)).Sum(a => a.PickedArea),

                    TOTAL_UFA_AREA = ufa.Sum(a => a.PickedArea)

                };

            }


        }

        public double OfficeShopPedestrianWalkwayValue { get; set; }
        public string TrellisGardenValue { get; set; }
        public double TrellisGardenValueUsed { get; set; }
        /// <summary>
        /// Rebuilt on every read; assembles the schedule figures. The site area deduction follows
        /// the same rule as in ShowGFAArea: it is reported as 0 when it exceeds the site area.
        /// Dom_GFA sums object PickedArea over rows with a domestic GFA definition and rows equal
        /// to DomExemptAreavalue. Non_Dom_UFA is the level-filtered PickedArea total minus the
        /// DomUFSvalues object PickedArea, so 5000 and 1200 give 3800.
        /// </summary>
        public virtual ScheduleCal ScheduleCalculations
        {
            // The over-height figures compare UnitConversion.FeettoM(Elevation) minus the
            // StreetLevel field with 15.0. The _TSE figures take rows above that height, while
            // Dom_SC_overheight and Non_Dom_SC_overheight take rows at or below it. The SetBkOn
            // figures convert the z of the first matching row, and pass 0 when no row matches.
            get
            {

                // The minus figures take object PickedArea from rows matching the SC value or its
                // deduct value, keeping objects whose named flags equal RevitBoolParaYesValue; the
                // Misc figures accept any of six flags. Dom_SC sums the row Area of DomSCvalue
                // rows only, while Dom_SCAdd sums row PickedArea of the same rows. The Features
                // figures keep greenery objects whose PrimaryZone starts with the primary or
                // non-primary prefix, skipping a null zone. Non_Dom_SC and Non_Dom_SC_minsetbk
                // share one query and give the same value.
                return new ScheduleCal()
                {
                    Proposed_Site_Area = AreaReport.Where(n => Para.SiteAreaValue == n.Site_Area_Defination).Sum(a => a.Area),

                    Proposed_Site_Area_Ded = AreaReport.Where(n => Para.SiteAreaValue == n.Site_Area_Defination).Sum(a => a.Area) < AreaReport.Where(w => w.Site_Area_Defination == Para.SiteAreaDeductValue).Sum(a => a.Area) ? 0 : AreaReport.Where(w => w.Site_Area_Defination == Para.SiteAreaDeductValue).Sum(a => a.Area),

                    Dom_GFA = AreaReport.ToList().Where(x => Para.DomGFAvalues.Contains(x.GFA_Definition) || Para.DomExemptAreavalue == x.GFA_Definition).SelectMany(x => x.Objects).Sum(a => a.PickedArea),


                    Dom_UFA = AreaReport.ToList().Where(pr => pr.GFA_Definition == Para.DomExemptAreavalue)
                    .SelectMany(x => x.Objects).Where(n => Para.DomGFAvalues.Contains(n.UFA_Definition)).Sum(a => a.PickedArea)
                    + AreaReport.ToList().Where(x => Para.DomUFSvalues.Contains(x.UFA_Definition)).SelectMany(x => x.Objects).Sum(a => a.PickedArea),

                    Tower_D_UFA = AreaReport.Where(w => w.PremiseLocation == "Tower D" && Para.UFSvalues.Contains(w.UFA_Definition)).Sum(a => a.Area),
                    Residential_Ancillary_Storage = AreaReport.ToList().Where(pr => pr.GFA_Definition == Para.DomExemptAreavalue)
                    .SelectMany(x => x.Objects).Where(n => Para.DomUFSvalues.Contains(n.UFA_Definition)).Sum(a => a.PickedArea),

                    Dom_GFA1 = AreaReport.Where(n => LvswGFAAObj.Select(x => x.Name).Contains(n.Level.Name)).Sum(a => a.PickedArea),

                    Non_Dom_GFA = AreaReport.Where(n => LvswGFAAObj.Select(x => x.Name).Contains(n.Level.Name)).Sum(a => a.Area),

                    Non_Dom_UFA = AreaReport.Where(n => LvswGFAAObj.Select(x => x.Name).Contains(n.Level.Name)).Sum(a => a.PickedArea) - AreaReport.ToList().Where(x => Para.DomUFSvalues.Contains(x.UFA_Definition)).
                               SelectMany(x => x.Objects).Sum(a => a.PickedArea),

                    SetBkOnNonDom_SC = Phase2.Model.Calculation.UnitConversion.FeettoM(AreaReport.FirstOrDefault(n => n.SiteCoverageDefinition == Para.NonDomSCvalue)?.z ?? 0),

                    SetBkOnDom_SC = Phase2.Model.Calculation.UnitConversion.FeettoM(AreaReport.FirstOrDefault(n => n.SiteCoverageDefinition == Para.DomSCvalue)?.z ?? 0),



                    #region Site coverage
                    Non_Dom_SC = AreaReport.ToList().Where(x =>
                                Para.NonDomSCvalue == x.SiteCoverageDefinition || Para.NonDomSCDeductvalue == x.SiteCoverageDefinition).
                                    SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Non_Dom_SC_minsetbk = AreaReport.ToList().Where(x => Para.NonDomSCvalue == x.SiteCoverageDefinition || Para.NonDomSCDeductvalue == x.SiteCoverageDefinition).
                                    SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Non_Dom_SC_overheight_TSE = AreaReport.Where(n => n.SiteCoverageDefinition == Para.NonDomSCvalue && UnitConversion.FeettoM(n.Elevation) - StreetLevel > 15.0).Sum(a => a.Area),

                    Dom_SC = AreaReport.Where(n => Para.DomSCvalue == n.SiteCoverageDefinition).Sum(a => a.Area),
                    Dom_SC_minsetbk = AreaReport.ToList().Where(x =>
                            Para.DomSCvalue == x.SiteCoverageDefinition || Para.DomSCDeductvalue == x.SiteCoverageDefinition).
                            SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    Dom_SC_overheight_TSE = AreaReport.Where(n => n.SiteCoverageDefinition == Para.DomSCvalue && UnitConversion.FeettoM(n.Elevation) - StreetLevel > 15.0).Sum(a => a.Area),


                    Dom_SC_Features = AreaReport.ToList().Where(x => Para.GreeneryValues.Contains(x.GreeneryDefinition)).
                    SelectMany(x => x.Objects).Where(w => w.PrimaryZone?.StartsWith(Para.GreeneryPrimaryZoneValue) ?? false).Sum(a => a.PickedArea)
                    ,
                    Non_Dom_SC_Features = AreaReport.ToList().Where(x => Para.GreeneryValues.Contains(x.GreeneryDefinition)).
                    SelectMany(x => x.Objects).Where(w => w.PrimaryZone != null && w.PrimaryZone.StartsWith(Para.GreeneryNonPrimaryZoneValue)).Sum(a => a.PickedArea)
                    ,
                    Dom_DED = AreaReport.ToList().Where(w => Para.DomUFSvalues.Contains(w.UFA_Definition)).
                              SelectMany(x => x.Objects).Sum(a => a.PickedArea),

                    NonDom_DED = AreaReport.ToList().Where(w => w.UFA_Definition == Para.UFANonDomOfficeShopValue || w.UFA_Definition == Para.UFANonDomOtherValue).
                             SelectMany(x => x.Objects).Sum(a => a.PickedArea),

                    NonDom_I_DED = AreaReport.ToList().Where(w => w.UFA_Definition == Para.UFANonDomIndustrialValue).
                             SelectMany(x => x.Objects).Sum(a => a.PickedArea),

                    NonDom_CO_DED = AreaReport.ToList().Where(w => Para.UFANonDomOfficeShopValue == w.UFA_Definition || Para.UFANonDomIndustrialValue == w.UFA_Definition).
                              SelectMany(x => x.Objects).Sum(a => a.PickedArea),

                    Dom_SC_overheight = AreaReport.Where(n => n.SiteCoverageDefinition == Para.DomSCvalue && UnitConversion.FeettoM(n.Elevation) - StreetLevel <= 15.0).Sum(a => a.Area),
                                        Non_Dom_SC_overheight = AreaReport.Where(n => n.SiteCoverageDefinition == Para.NonDomSCvalue && UnitConversion.FeettoM(n.Elevation) - StreetLevel <= 15.0).Sum(a => a.Area),
                    Dom_SC_minus_NOFA = AreaReport.ToList().Where(x => Para.DomSCvalue == x.SiteCoverageDefinition || Para.DomSCDeductvalue == x.SiteCoverageDefinition).
                             SelectMany(x => x.Objects).Where(w => w.NOFAClassification == Para.RevitBoolParaYesValue || w.NOFA_Misc_Deduction == Para.RevitBoolParaYesValue).
                             Sum(a => a.PickedArea),

                    Dom_SC_minus_OS = AreaReport.ToList().Where(x => Para.DomSCvalue == x.SiteCoverageDefinition || Para.DomSCDeductvalue == x.SiteCoverageDefinition).
                           SelectMany(x => x.Objects).Where(w => w.OpenSpaceClassification == Para.RevitBoolParaYesValue || w.OpenSpace_Misc_Deduction == Para.RevitBoolParaYesValue).
                           Sum(a => a.PickedArea),
                    Dom_SC_minus_Greenery = AreaReport.ToList().Where(x => Para.DomSCvalue == x.SiteCoverageDefinition || Para.DomSCDeductvalue == x.SiteCoverageDefinition).
                          SelectMany(x => x.Objects).Where(w => w.GreeneryGreenRoof == Para.RevitBoolParaYesValue || w.Greenery_Misc_Deduction == Para.RevitBoolParaYesValue).
                           Sum(a => a.PickedArea),

                    Dom_SC_minus_Misc = AreaReport.ToList().Where(x => Para.DomSCvalue == x.SiteCoverageDefinition || Para.DomSCDeductvalue == x.SiteCoverageDefinition).
                          SelectMany(x => x.Objects).Where(w => w.Dom_SC_Misc_Deduction == Para.RevitBoolParaYesValue
                          || w.SC_Owner_Office == Para.RevitBoolParaYesValue
                          || w.Sc_Curtain_Wall == Para.RevitBoolParaYesValue
                          || w.SC_Caretaker_Office == Para.RevitBoolParaYesValue
                          || w.SC_Caretaker_Quarter == Para.RevitBoolParaYesValue
                          || w.NonDom_SC_Misc_Deduction == Para.RevitBoolParaYesValue).
                           Sum(a => a.PickedArea),

                    #endregion
                    #region greenery
                    Non_Dom_SC_minus_NOFA = AreaReport.ToList().Where(x => Para.NonDomSCvalue == x.SiteCoverageDefinition || Para.NonDomSCDeductvalue == x.SiteCoverageDefinition).
                            SelectMany(x => x.Objects).Where(w => w.NOFAClassification == Para.RevitBoolParaYesValue || w.NOFA_Misc_Deduction == Para.RevitBoolParaYesValue).
                            Sum(a => a.PickedArea),

                    Non_Dom_SC_minus_OS = AreaReport.ToList().Where(x => Para.NonDomSCvalue == x.SiteCoverageDefinition || Para.NonDomSCDeductvalue == x.SiteCoverageDefinition).
                          SelectMany(x => x.Objects).Where(w => w.OpenSpaceClassification == Para.RevitBoolParaYesValue || w.OpenSpace_Misc_Deduction == Para.RevitBoolParaYesValue).
                          Sum(a => a.PickedArea),
                    Non_Dom_SC_minus_Greenery = AreaReport.ToList().Where(x => Para.NonDomSCvalue == x.SiteCoverageDefinition || Para.NonDomSCDeductvalue == x.SiteCoverageDefinition).
                          SelectMany(x => x.Objects).Where(w => w.GreeneryGreenRoof == Para.RevitBoolParaYesValue || w.Greenery_Misc_Deduction == Para.RevitBoolParaYesValue).
                          Sum(a => a.PickedArea),

                    Non_Dom_SC_minus_Misc = AreaReport.ToList().Where(x => Para.NonDomSCvalue == x.SiteCoverageDefinition || Para.NonDomSCDeductvalue == x.SiteCoverageDefinition).
                         SelectMany(x => x.Objects).Where(w => w.Dom_SC_Misc_Deduction == Para.RevitBoolParaYesValue
                         || w.SC_Owner_Office == Para.RevitBoolParaYesValue
                         || w.Sc_Curtain_Wall == Para.RevitBoolParaYesValue
                         || w.SC_Caretaker_Office == Para.RevitBoolParaYesValue
                         || w.SC_Caretaker_Quarter == Para.RevitBoolParaYesValue
                         || w.NonDom_SC_Misc_Deduction == Para.RevitBoolParaYesValue).
                          Sum(a => a.PickedArea),

                    #endregion Greenery
                    Dom_SCAdd = AreaReport.Where(n => n.SiteCoverageDefinition == Para.DomSCvalue).Sum(a => a.PickedArea),

                    NonDom_SCAdd = AreaReport.Where(n => n.SiteCoverageDefinition == Para.NonDomSCvalue).Sum(a => a.PickedArea),

                };

            }
        }

        /// <summary>
        /// Rebuilt on every read; gives the car park, MiC and greenery figures. CarparkExempt sums
        /// object PickedArea of rows whose concession is in CarParkValues, and the three Carpark
        /// figures each take a single concession value. NetFloorArea is the level-filtered row
        /// PickedArea total minus that car park sum, so 8000 and 1500 give 6500.
        /// </summary>
        public virtual Carcal Calculations
        {
            get
            {
                // MiC and MiC_Gfa select the same objects: those in rows whose second concession
                // equals MiCvalue and whose SiteCoverageDefinition is null or empty. MiC sums
                // their PickedArea and MiC_Gfa their GrossFloorArea. gfabuild sums GrossFloorArea
                // of greenery objects whose PrimaryZone starts with either prefix, counting each
                // object once even if it matches both. Car50percent, Car100percent and
                // OfficeShopPedestrianWalkwayValue are not set here, so they reach the caller as 0.
                return new Carcal()
                {
                    #region AreaReport0

                    CarparkExempt = AreaReport.ToList().Where(x => Para.CarParkValues.Contains(x.GFA_Concession_Definition)).
                    SelectMany(x => x.Objects).Sum(a => a.PickedArea)
                    ,
                    Carpark1 = AreaReport.ToList().Where(x => x.GFA_Concession_Definition == Para.Concession01CarparkProRataPercentValue).
                    SelectMany(x => x.Objects).Sum(a => a.PickedArea)
                    ,
                    Carpark100 = AreaReport.ToList().Where(x => x.GFA_Concession_Definition == Para.Concession01Carpark100PercentValue)
                    .SelectMany(x => x.Objects).Sum(a => a.PickedArea)
                    ,
                    Carpark50 = AreaReport.ToList().Where(x => x.GFA_Concession_Definition == Para.Concession01Carpark50PercentValue)
                    .SelectMany(x => x.Objects).Sum(a => a.PickedArea)
                    ,

                    #endregion

                    NetFloorArea = AreaReport.Where(n => LvswGFAAObj.Select(x => x.Name).Contains(n.Level.Name)).Sum(a => a.PickedArea) - AreaReport.ToList().Where(x => Para.CarParkValues.Contains(x.GFA_Concession_Definition))
                        .SelectMany(x => x.Objects).Sum(a => a.PickedArea),

                    MiC = AreaReport.ToList().Where(pr => pr.GFA_Concession_2_Definition == Para.MiCvalue && string.IsNullOrEmpty(pr.SiteCoverageDefinition)).SelectMany(x => x.Objects).Sum(a => a.PickedArea),
                    MiC_Gfa = AreaReport.ToList().Where(pr => pr.GFA_Concession_2_Definition == Para.MiCvalue && string.IsNullOrEmpty(pr.SiteCoverageDefinition)).SelectMany(x => x.Objects).Select(a => a.GrossFloorArea).Sum(),

                    #region greenery
                    Gw_equal_in_non3m = AreaReport.ToList().Where(x => Para.GreeneryValues.Contains(x.GreeneryDefinition)).
                      SelectMany(x => x.Objects).Where(w => w.PrimaryZone != null && w.PrimaryZone.StartsWith(Para.GreeneryNonPrimaryZoneValue)).Sum(a => a.PickedArea),

                    Gw_equal_in_dom = AreaReport.ToList().Where(x => Para.GreeneryValues.Contains(x.GreeneryDefinition)).
                   SelectMany(x => x.Objects).Where(w => w.PrimaryZone?.StartsWith(Para.GreeneryPrimaryZoneValue) ?? false).Sum(a => a.PickedArea),
                    gfabuild = AreaReport.ToList().Where(x => Para.GreeneryValues.Contains(x.GreeneryDefinition)).
                   SelectMany(x => x.Objects).Where(w => w.PrimaryZone != null && (w.PrimaryZone.StartsWith(Para.GreeneryPrimaryZoneValue) || w.PrimaryZone.StartsWith(Para.GreeneryNonPrimaryZoneValue))).Sum(a => a.GrossFloorArea),
                    #endregion

                };

            }
        }
        /// <summary>
        /// Holder for the two totals FloorRatio computes.
        /// </summary>
        public class GrossFloor
        {
            public double TOTAL_FLOOR_AREA { get; set; }
            public double TOTAL_UFA_AREA { get; set; }
        }

        /// <summary>
        /// Holder for DEFINITIONSCalculations; Deltotal is not set by that getter.
        /// </summary>
        public class DEFINITIONS
        {
            public double TOTAL_FLOOR_AREA_1 { get; set; }
            public double TOTAL_FLOOR_AREA_2 { get; set; }
            public double TOTAL_UFA_AREA { get; set; }
            public double Deltotal { get; set; }

        }


        public class Carcal
        {

            public double CarparkExempt { get; set; }
            public double OfficeShopPedestrianWalkwayValue { get; set; }
            public double MiC { get; set; }
            public double MiC_Gfa { get; set; }
            public double NetFloorArea { get; set; }
            public double Car50percent { get; set; }
            public double Car100percent { get; set; }
            public double Carpark1 { get; set; }
            public double Carpark100 { get; set; }
            public double Carpark50 { get; set; }
            public double Gw_equal_in_non3m { get; set; }
            public double Gw_equal_in_dom { get; set; }
            public double gfabuild { get; set; }


        }

        /// <summary>
        /// Holder for ScheduleCalculations. The DR and NDR capping fields, Total_NetFloor_Area, the
        /// two Dev_SC_Add fields and the two Gw_equal fields are not set by that getter, so they
        /// read 0 from it.
        /// </summary>
        public class ScheduleCal
        {


            public double DRCapping { get; set; }
            public double DRExcldUpToDrCap { get; set; }
            public double DRExcldAfterDrCap { get; set; }
            public double DRExcldTotal { get; set; }
            public double NDRExcldUpToDrCap { get; set; }
            public double NDRExcldAfterDrCap { get; set; }
            public double NDRExcldTotal { get; set; }
            public double Dom_GFA { get; set; }
            public double Dom_GFA1 { get; set; }
            public double Dom_UFA { get; set; }

            public double Non_Dom_GFA { get; set; }
            public double Non_Dom_UFA { get; set; }

            public double Proposed_Site_Area { get; set; }
            public double Proposed_Site_Area_Ded { get; set; }

            public double Dom_SC { get; set; }
            public double Dom_SC_minsetbk { get; set; }
            public double Non_Dom_SC { get; set; }
            public double Non_Dom_SC_minsetbk { get; set; }
            public double Dom_DED { get; set; }
            public double NonDom_DED { get; set; }
            public double NonDom_I_DED { get; set; }
            public double NonDom_CO_DED { get; set; }

            public double Dom_SC_overheight_TSE { get; set; }
            public double Non_Dom_SC_overheight_TSE { get; set; }
            public double Dom_SC_overheight { get; set; }
            public double Non_Dom_SC_overheight { get; set; }
            public double SetBkOnNonDom_SC { get; set; }
            public double SetBkOnDom_SC { get; set; }
            public double Gw_equal_in_non3m { get; set; }
            public double Gw_equal_in_dom { get; set; }

            public double Dom_SC_minus_NOFA { get; set; }
            public double Dom_SC_minus_OS { get; set; }
            public double Dom_SC_minus_Greenery { get; set; }
            public double Dom_SC_minus_Misc { get; set; }

            public double Non_Dom_SC_minus_NOFA { get; set; }
            public double Non_Dom_SC_minus_OS { get; set; }
            public double Non_Dom_SC_minus_Greenery { get; set; }
            public double Non_Dom_SC_minus_Misc { get; set; }

            public double Total_NetFloor_Area { get; set; }
            public double NonDom_Dev_SC_Add { get; set; }
            public double Dom_Dev_SC_Add { get; set; }

            public double Dom_SC_Features { get; set; }
            public double Non_Dom_SC_Features { get; set; }
            public double Dom_SCAdd { get; set; }
            public double NonDom_SCAdd { get; set; }

            public double Tower_D_UFA { get; set; }
            public double Residential_Ancillary_Storage { get; set; }

        }


        public class GreeneryArea
        {
            public double Podiumgarden { get; set; }
            public double Podiumgardengreenery { get; set; }
            public double Commercialgarden { get; set; }
            public double Commercialgardengreenery { get; set; }
            public double SkyGardengreenery { get; set; }
            public double Commercial { get; set; }
            public double SkyGarden { get; set; }

        }

        /// <summary>
        /// Holds the figures ShowGFAArea computes, all of them areas summed from AreaReport.
        /// </summary>
        public class AreaListCalculation
        {
            public double GroundFloor_AG { get; set; }
            public double Office_Ancillary_Storage { get; set; }
            public double Residential_Ancillary_Storage { get; set; }
            public double Drainage_Reserve { get; set; }
            public double Skycrapers { get; set; }
            public double Commercial_Accommodation { get; set; }
            public double Others_Greenery { get; set; }
            public double Others { get; set; }
            public double Roof_GFA { get; set; }
            public double Podiumgardengreenery { get; set; }
            public double Commercialgardengreenery { get; set; }
            public double Commercialgarden { get; set; }
            public double Podiumgarden { get; set; }

            public double SiteAreaValues { get; set; }
            public double SiteAreaDef { get; set; }
            public double SiteAreaDeduct { get; set; }
            public double ExcemptedGfaForDomviaLS { get; set; }
            public double ExcemptedGfaForNonDomviaLS { get; set; }
            public double ExcemptedGfaForDomviaLSLands { get; set; }
            public double ExcemptedGfaForNonDomviaLSLands { get; set; }
            public double Non_Domestic_UFA_Areas_not_meeting_BPIU_Requirement { get; set; }
            public double Total_Area_of_Unenclosed_Canopy_Drop_Off_Points { get; set; }
        }

        /// <summary>
        /// CallerMemberName fills propertyName with the calling member's name when the argument is
        /// omitted; the setters here pass nameof explicitly. With no subscribers, the
        /// null-conditional invoke does nothing.
        /// </summary>
        public void OnPropertyChanged([System.Runtime.CompilerServices.CallerMemberName] string propertyName = null)
        {
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(propertyName));
        }
    }
}
