/*
 * Holds one area taken from a building design model, with its planning attributes, and provides
 * static helpers that work over whole collections of such areas. Raw parameter values live in
 * allParams, keyed by parameter name, and are read through LookupParameter. Typed properties carry
 * Display attributes whose Name is the model parameter name and whose Description is a report
 * column label. The reflection helpers match on those two texts to set values, read values or
 * build column headers. Other statics total exempted areas for one concession number, count flats,
 * and collect the rooms and Bal/UP areas that share a premises or multiplex. BaltoUP swaps
 * concession values between the two kinds.
 */
using Phase2.Model.Areas;
using Phase2.Model.Calculation;
using Phase2.Model.Levels;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;

namespace Phase2.Model.Report
{
    public class AreaObject
    {
        public int ID { get; set; }

        public int levelIndex { get; set; }

        /// <summary>
        /// Backing fields for the properties below; several setters filter empty input before
        /// storing, so a field can keep an older value or hold "" instead of null.
        /// </summary>
        private string _premisesID;
        private string _premiseLocation;
        private string _ShoppingArcadeLocation;
        private string _general_Area_ID;
        private double _flatCount;
        private string _function_of_Area;
        private string _tbe_zone;
        private string _floor_Plate_Area;
        private string _gFA_Concession_Definition;
        private string _gFA_Definition;
        private string _gFA_Trellis_Location;
        private string _gFA_Trellis_Location_Type;
        private string _gFA_Trellis_Garden;
        private string _gFA_Trellis_Roof;
        private string _uFA_Definition;
        private double _apportionment_Factor;
        private string _gFA_Concession_2_Definition;
        private string _site_Area_Defination;
        private double _building_Heigh;
        private double _StreetLevel;
        private string _SiteCoverageDefinition;
        private string _SiteCoverageLevel;
        private string _SiteSetback;
        private int _SiteSetBackPass;
        private string _GreeneryDefinition;
        private string _PrimaryZone;
        private string _ClassOfSite;
        private string _combined_AC_Platform;
        private string _air_Handling_Unit_Serving_Zone;
        private double _FlexibleSiteCoverageSimplifiedHeight;
        private double _accountableGFA;
        private double _exemptedGFAarea;
        /// <summary>
        /// Raw parameter values keyed by parameter name. It must be assigned before SetAttrValue or
        /// LookupParameter is called, because both read it directly.
        /// </summary>
        public Dictionary<string, object> allParams { get; set; }
        /// <summary>
        /// Only overwrites a key that already exists. An unknown name is ignored without error, so
        /// every key has to be seeded when allParams is built.
        /// </summary>
        public void SetAttrValue(object val, string attrName)
        {
            if (allParams.ContainsKey(attrName))
            {
                allParams[attrName] = val;
            }
        }

        /// <summary>
        /// Wraps the stored value in an ElementParam. A null name or a name not in allParams yields
        /// an ElementParam built from "0", so callers always get an object back and a missing
        /// parameter reads as zero.
        /// </summary>
        public ElementParam LookupParameter(string HeaderNames)
        {
            if (HeaderNames == null)
            {
                return new ElementParam("0");
            }

            if (!allParams.ContainsKey(HeaderNames))
            {
                return new ElementParam("0");
            }

            return new ElementParam(allParams[HeaderNames]);
            
        }

        /// <summary>
        /// Storey multiplier used by Total_MiC, SubTotalArea, AccountableGFAItem18, FlatNo and
        /// ExemptArea. It defaults to 1, so an object with no storey count is counted once rather
        /// than zeroed.
        /// </summary>
        [Display(Description = "No. of Storey (Quantity)")]
        public double NoofStory { get; set; } = 1;
        public double FinalSC { get; set; } = 0;
        [Display(Description = "Flat Count")]
        public double FlatCount { get; set; } = 0;
        /// <summary>
        /// Only the exact, case-sensitive text "Y" enables the 10% MiC disregard in
        /// Disregarded_GFA_for_MiC38; any other value, including "y", gives 0.
        /// </summary>
        [Display(Name = "Valid for MiC concession?")]
        public string ValidMiC { get; set; } = "Y";

        public double MiCEligibleBldgHeight { get; set; } = 0;

        public bool isCombinedACPlatform { get; set; } = false;
        public bool isAreaUnderCombinedACPlatform { get; set; } = false;

        public double BalExemptedArea { get; set; } = 0;
        public double UPExemptedArea { get; set; } = 0;

        /// <summary>
        /// Starts at 1, and the LandsDQuantity setter never stores less than 1, so the quantity is
        /// at least 1 from construction onward.
        /// </summary>
        private int _landsDQuantity = 1;

        [Display(Name = "BUD-GBP-UFA-Use_Classification", Description = "Use_Classification")]
        public string Use_Classification { get; set; } = "";
        
        [Display(Name = "BUD-GBP-SF-Zone", Description = "SF Zone")]
        public string Object_SF_Zone { get; set; } = "";
        [Display(Name = "BUD-GBP-SF-Toilet_Type", Description = "Toilet Type")]
        public string Toilet_Type { get; set; } = "";
        
        /// <summary>
        /// Each instance gets its own fresh copy of the shared parameter name list from
        /// ParameterNames, so changing one object's list does not affect another object's list.
        /// </summary>
        public AreaObject()
        {
            SharedParameters = AreaObject.ParameterNames();
            
            if (LandsDQuantity == 0)
            {
                LandsDQuantity = 1;
            }
            

        }
        /// <summary>
        /// Returns the name itself when it is in SharedParameters and null otherwise, so it works
        /// as a membership test; for example this["BUD-GBP-GFA-TBE_Zone"] returns that same string.
        /// </summary>
        public string this[string i]
        {
            get { return SharedParameters.FirstOrDefault(pr => pr == i); }
        }

        public List<string> SharedParameters { get; set; }
        [Display(Description = "Name")]
        public string Name { get; set; }
        public Element Element { get; set; }

        public int Id { get; set; }
        public string UniqueId { get; set; }

        /// <summary>
        /// A null or empty value is ignored and the previous location is kept, so the field stays
        /// null until a real value arrives. Room matching in the multiplex helpers compares this
        /// value directly.
        /// </summary>
        [Display(Name = "BUD-GBP-Common-Premises_Location", Description = "Premises Location")]
        public string PremiseLocation
        {
            get { return _premiseLocation; }
            set
            {
                if (value != null && value != string.Empty)
                {
                    _premiseLocation = value;
                }
            }
        }

        /// <summary>
        /// A null or empty input is stored as "", so the property is never null after any
        /// assignment.
        /// </summary>
        [Display(Name = "BUD-GBP-GFA-Shopping_Arcade_Location", Description = "Shopping Arcade Location")]
        public string ShoppingArcadeLocation
        {
            get { return _ShoppingArcadeLocation; }
            set
            {
                if (value != null && value != string.Empty)
                {
                    _ShoppingArcadeLocation = value;
                }
                else
                {
                    _ShoppingArcadeLocation = "";
                }
            }
        }

        /// <summary>
        /// A null or empty input is stored as "", so the property is never null after any
        /// assignment.
        /// </summary>
        [Display(Name = "BUD-GBP-Common-Area_ID", Description = "Area ID")]
        public string General_Area_ID
        {
            get { return _general_Area_ID; }
            set
            {
                if (value != null && value != string.Empty)
                {
                    _general_Area_ID = value;
                }
                else
                {
                    _general_Area_ID = "";
                }
            }
        }
        /// <summary>
        /// Like PremiseLocation, a null or empty value leaves the current value unchanged instead
        /// of clearing it.
        /// </summary>
        [Display(Name = "BUD-GBP-GFA-Combined_AC_Platform", Description = "Combined AC Platform")]
        public string Combined_AC_Platform
        {
            get { return _combined_AC_Platform; }
            set
            {
                if (value != null && value != string.Empty)
                {
                    _combined_AC_Platform = value;
                }
            }
        }

        /// <summary>
        /// A null or empty input becomes "". FlatNo and MultiplexIDPremiseIDName use IsNullOrEmpty,
        /// so "" means the area has no premises.
        /// </summary>
        [Display(Name = "BUD-GBP-Common-Premises_ID", Description = "Premise ID")]
        public string PremiseID
        {
            get { return _premisesID; }
            set
            {
                if (value != null && value != string.Empty)
                {
                    _premisesID = value;
                }
                else
                {
                    _premisesID = "";
                }
            }
        }
        /// <summary>
        /// Filled by MultiplexIDPremiseIDName, which takes the first of Multiplex_ID, PremiseID and
        /// Name that is present.
        /// </summary>
        [Display(Description = "Premise ID/ Multiplex ID")]
        public string MulitplexIDorPremiseIDorName { get; set; }
        
        [Display(Name = "BUD-GBP-GFA-Function_of_Area", Description = "Function of Area")]
        public string Function_of_Area
        {
            get { return _function_of_Area; }
            set { _function_of_Area = value; }
        }
       
        [Display(Name = "BUD-GBP-GFA-TBE_Zone", Description = "TBE Zone")]
        public string TBEZone { get; set; }
        [Display(Name = "BUD-GBP-GFA-Bonus_GFA_Apportionment_Factor", Description = "Apportionment Factor")]
        public double Apportionment_Factor
        {
            get { return _apportionment_Factor; }
            set { _apportionment_Factor = value; }
        }
        public double BonusFactor { get; set; }

        [Display(Name = "BUD-GBP-GFA-Floor_Plate_Area", Description = "Floor Plate Area")]
        public string Floor_Plate_Area
        {
            get { return _floor_Plate_Area; }
            set { _floor_Plate_Area = value; }
        }

        [Display(Name = "BUD-GBP-GFA-GFA_Concession_Definition", Description = "GFA Concession Definition")]
        public string GFA_Concession_Definition
        {
            get { return _gFA_Concession_Definition; }
            set { _gFA_Concession_Definition = value; }
        }

        [Display(Name = "BUD-GBP-GFA-GFA_Concession_2_Definition", Description = "GFA Concession 2 Definition")]
        public string GFA_Concession_2_Definition
        {
            get { return _gFA_Concession_2_Definition; }
            set { _gFA_Concession_2_Definition = value; }
        }

        [Display(Name = "BUD-GBP-GFA-GFA_Definition", Description = "GFA Definition")]
        public string GFA_Definition
        {
            get { return _gFA_Definition; }
            set { _gFA_Definition = value; }
        }

        [Display(Name = "BUD-GBP-UFA-UFA_Definition")]
        public string UFA_Definition
        {
            get { return _uFA_Definition; }
            set { _uFA_Definition = value; }
        }
        /// <summary>
        /// Read-only view of the same backing field as UFA_Definition, shown under a different
        /// column label.
        /// </summary>
        [Display(Description = "Area Type")]
        public string Area_Type
        {
            get { return _uFA_Definition; }
        }
        
        [Display(Name = "BUD-GBP-Site-Site_Area_Definition")]
        public string Site_Area_Defination
        {
            get { return _site_Area_Defination; }
            set { _site_Area_Defination = value; }
        }
        [Display(Name = "BUD-GBP-Site-Class_of_Site")]
        public string ClassofSite
        {
            get { return _ClassOfSite; }
            set { _ClassOfSite = value; }
        }
        [Display(Name = "BUD-GBP-Site-Building_Height")]
        public double Building_Heigh
        {
            get { return _building_Heigh; }
            set { _building_Heigh = value; }

        }

        [Display(Name = "BUD-GBP-Site-Mean_Street_Level")]
        public double StreetLevel
        { 
            get { return _StreetLevel; }
            set { _StreetLevel = value; }
        }

        [Display(Name = "BUD-GBP-Site-Site_Setback", Description = "Site Setback")]
        public string SiteSetback {
            get { return _SiteSetback; }
            set { _SiteSetback = value; }
        }

        [Display(Name = "BUD-GBP-Site-Site_Setback_Pass", Description = "Site Setback Pass")]
        public int SiteSetbackPass
        {
            get { return _SiteSetBackPass; }
            set 
              {
                   _SiteSetBackPass = value;
              }
        }


        [Display(Name = "BUD-GBP-Greenery-Greenery_Definition", Description = "Greenery Definition")]
        public string GreeneryDefinition
        {
            get { return _GreeneryDefinition; }
            set { _GreeneryDefinition = value; }
        }

        [Display(Name = "BUD-GBP-Greenery-Primary_Zone", Description = "Primary Zone")]
        public string PrimaryZone
        {
            get { return _PrimaryZone; }
            set { _PrimaryZone = value; }
        }



        [Display(Name = "BUD-GBP-SC-Site_Coverage_Definition", Description = "Site Coverage Definition")]
        public string SiteCoverageDefinition
        {
            get { return _SiteCoverageDefinition; }
            set { _SiteCoverageDefinition = value; }
        }
        [Display(Name = "BUD-GBP-SC-Level", Description = "Site Coverage Level")]
        public string SiteCoverageLevel
        {
            get { return _SiteCoverageLevel; }
            set { _SiteCoverageLevel = value; }
        }

        [Display(Name = "BUD-GBP-GFA-Trellis_Location", Description = "Trellis Location")]
        public string GFA_Trellis_Location
        {
            get { return _gFA_Trellis_Location; }
            set { _gFA_Trellis_Location = value; }
        }

        [Display(Name = "BUD-GBP-GFA-Trellis_Location_Type", Description = "Trellis Location Type")]
        public string GFA_Trellis_Location_Type
        {
            get { return _gFA_Trellis_Location_Type; }
            set { _gFA_Trellis_Location_Type = value; }
        }

        [Display(Name = "BUD-GBP-GFA-Trellis_Garden", Description = "Trellis Garden")]
        public string GFA_Trellis_Garden
        {
            get { return _gFA_Trellis_Garden; }
            set { _gFA_Trellis_Garden = value; }
        }

        [Display(Name = "BUD-GBP-GFA-Trellis_Roof", Description = "Trellis Roof")]
        public string GFA_Trellis_Roof
        {
            get { return _gFA_Trellis_Roof; }
            set { _gFA_Trellis_Roof = value; }
        }

        [Display(Name = "BUD-GBP-GFA-AHU_Serving_Zone", Description = "AHU Serving Zone")]
        public string Air_Handling_Unit_Serving_Zone
        {
            get { return _air_Handling_Unit_Serving_Zone; }
            set { _air_Handling_Unit_Serving_Zone = value; }
        }

        [Display(Name = "FlexibleSiteCoverageSimpliedHeight", Description = "Flexible SiteCoverage Simplified Height")]
        public double FlexibleSiteCoverageSimplifiedHeight
        {
            get { return _FlexibleSiteCoverageSimplifiedHeight; }
            set { _FlexibleSiteCoverageSimplifiedHeight = value; }
        }

        /// <summary>
        /// Read-only mirror of NoofStory. It shares that property's Description, so a description
        /// lookup may reach either one, and both return the same number.
        /// </summary>
        [Display(Description = "No. of Storey (Quantity)")]
        public double NoofStoryQunatity
        {
            get { return NoofStory; }
        }

        public Level Level { get; set; }
        [Display(Description = "Level")]
        public string LevelName { get; set; }
        /// <summary>
        /// Shares the "Level" description with LevelName. FlatNo sorts on this value but groups on
        /// Level.Elevation.
        /// </summary>
        [Display(Description = "Level")]
        public double Elevation { get; set; }

      

        public double NoofFlat { get; set; }
        [Display(Description = "Area for Single Storey\r\n(m²)")]

        public double RoomArea { get; set; }

        /// <summary>
        /// A NaN assignment is stored as 0, so later sums and products using this value are never
        /// NaN because of it.
        /// </summary>
        [Display(Description = "Accountable GFA (m²)")]
        public double AccountableGFA
        {
            get { return _accountableGFA; }
            set { _accountableGFA = (double.IsNaN(value) ? 0 : value); }
        }

        /// <summary>
        /// Room area less the MiC exemption; for example, 40 − 4 gives 36. Its label differs from
        /// AccountableGFA only by a trailing space, so exact-text description lookups can tell the
        /// two apart.
        /// </summary>
        [Display(Description = "Accountable GFA (m²) ")]
        public double AccountableGFAItem4
        {
            get { return RoomArea - MiCExemptedArea; }
        }

        /// <summary>
        /// The stored accountable GFA multiplied by the storey count; for example, 50 × 4 gives
        /// 200. Its label has two trailing spaces to keep it separate from the other two
        /// accountable GFA labels.
        /// </summary>
        [Display(Description = "Accountable GFA (m²)  ")]
        public double AccountableGFAItem18
        {
            get { return _accountableGFA * NoofStory; }
        }

        /// <summary>
        /// A NaN assignment is stored as 0, matching AccountableGFA, because ExemptArea sums this
        /// value directly.
        /// </summary>
        [Display(Description = "Exempted GFA area (m²)")]
        public double ExemptedGFAarea
        {
            get { return _exemptedGFAarea ; }
            set { _exemptedGFAarea = (double.IsNaN(value) ? 0 : value); }
        }

        
        /// <summary>
        /// Single-storey area multiplied by the storey count; for example, RoomArea 40 and
        /// NoofStory 3 give 120.
        /// </summary>
        [Display(Description = "MiC floor area (m²)")]
        public double Total_MiC
        {
            get
            {
                 return NoofStory * RoomArea;
            }

        }

        /// <summary>
        /// Ten percent of Total_MiC, rounded to 3 decimals, only when ValidMiC is "Y". With
        /// Total_MiC 120 it returns 12; with ValidMiC "N" it returns 0.
        /// </summary>
        [Display(Description = "Disregarded GFA for MiC (m²)")]
        public double Disregarded_GFA_for_MiC38
        {
            get
            {
                  if (ValidMiC == "Y")
                  {
                      return Math.Round(0.1 * Total_MiC, 3);
                  }
                  return 0;
              }
        }

       
        /// <summary>
        /// Uses the same formula as Total_MiC under a general area label, so both give the same
        /// number.
        /// </summary>
        [Display(Description = "Area(m²)")]
        public double SubTotalArea
        {
            get{return NoofStory * RoomArea;}
        }

        /// <summary>
        /// The report figures of this area: Area is its single-storey area, PickedArea the area
        /// picked over all its storeys, GrossFloorArea that area less the MiC exemption on each
        /// storey, and z the height of its level. Objects are the areas this report row stands
        /// for, which for a loaded area is the area itself.
        /// </summary>
        public double Area => RoomArea;
        public double PickedArea => SubTotalArea;
        public double GrossFloorArea => AccountableGFAItem4 * NoofStory;
        public double z => Elevation;
        public IEnumerable<AreaObject> Objects => new[] { this };

        [Display(Description = "Typical Levels Range Name")]
        public string TypLvNameRange { get; set; }
        [Display(Description = "Typical Levels Total Height")]
        public double TypLvTotalHghtinM { get; set; }

        /// <summary>
        /// Same 10% figure as Disregarded_GFA_for_MiC38, but it ignores ValidMiC and always applies
        /// the percentage.
        /// </summary>
        [Display(Description = "10% of the MiC Floor Area\r\n(m²)")]
        public double Total_MiC10PercntageVal
        {
            get
            {
                return Math.Round(0.1 * Total_MiC, 3);
            }
        }
       
        /// <summary>
        /// Stored and not derived. ExemptArea subtracts it from ExemptedGFAarea before multiplying
        /// by storeys, and AccountableGFAItem4 subtracts it from RoomArea.
        /// </summary>
        [Display(Description = "10% of the MiC Floor Area\r\n(m²)  ")]
        public double MiCExemptedArea { get; set; }

        /// <summary>
        /// This attribute has only a Name, so the name-based and description-based lookups both
        /// match on that text.
        /// </summary>
        [Display(Name = "Disregarded GFA\r\n(m²)")]
        public double CarparkDisregardPercent { get; set; }
        [Display(Name = "BUD-GBP-GFA-Carpark_Zone", Description = "Served by Carpark Zone")]
        public string CarparkZone { get; set; }

        public double CarparkRelated100PercentDisregardArea { get; set; }
        public double CarparkRelated50PercentDisregardArea { get; set; }

       

        /// <summary>
        /// Recomputed on every read from the current GreeneryDefinition and PrimaryZone through a
        /// new Greenery instance; nothing is cached.
        /// </summary>
        public double GreeneryPercent
        {
            get { return new Greenery().findFeatureFactor(GreeneryDefinition,PrimaryZone); }
        }


        #region Lands-D
        [Display(Name = "BUD-GBP-Common-Multiplex_ID", Description = "Multiplex ID")]
        public string Multiplex_ID { get; set; }
        
        [Display(Name = "LND-GBP-UFA-Ad_Hoc_Items_Under_Lease", Description = "Misc_Deduction")]
        public string UFA_Ad_HOC { get; set; }

        [Display(Description = "UFS of Unit")]
        public double UFS_UNIT_Item5_12 { get; set; }

        [Display(Name = "LND-GBP-NOFA-Classification",Description = "NOFA Classification")]
        public string NOFAClassification { get; set; }

        [Display(Name = "LND-GBP-OpenSpace-Classification", Description = "OpenSpace Classification")]
        public string OpenSpaceClassification { get; set; }

        
        [Display(Name = "LND-GBP-GFA-Public_Vehicle_Park",Description = "Public Car Park")]
        public string PublicCarpark { get; set; }

        [Display(Name = "LND-GBP-GFA-Covered_Walkway_Required_Under_Lease", Description = "Covered Walkway")]
        public string LandsDCoveredWalkway { get; set; }

        [Display(Name = "LND-GBP-GFA-Home_Elderly", Description = "Home Elderly")]
        public string HomeElderly { get; set; }

        [Display(Name = "LND-GBP-GFA-Government_Accommodation", Description = "Government Accommodation")]
        public string GovernmentAccommodation { get; set; }

        [Display(Name = "LND-GBP-GFA-Public_Transport_Terminus", Description = "Public Transport Terminus")]
        public string PublicTransportTerminus { get; set; }

        /// <summary>
        /// Any value of 1 or less, including 0 and negatives, is stored as 1, so the quantity read
        /// back is always at least 1.
        /// </summary>
        [Display(Name = "LND-GBP-Common-Quantity", Description = "LandsD Quantity")]
        public int LandsDQuantity
        {
            get { return _landsDQuantity; }
            set
            {
                if (value > 1)
                {
                    _landsDQuantity = value;
                }
                else
                {
                    _landsDQuantity = 1;
                }
                
            }
        }
        [Display(Name = "LND-GBP-GFA-Domestic_Ad_Hoc_Items_Under_Lease", Description = "Domestic_GFA_Misc_Deduction")]
        public string Domestic_GFA_Misc_Deduction { get; set; }
        [Display(Name = "LND-GBP-GFA-Non_Domestic_Ad_Hoc_Items_Under_Lease",Description = "NonDomestic_GFA_Misc_Deduction")]
        public string NonDomestic_GFA_Misc_Deduction { get; set; }
        [Display(Name = "LND-GBP-NOFA-Ad_Hoc_Items_Under_Lease",Description = "NOFA_Misc_Deduction")]
        public string NOFA_Misc_Deduction { get; set; }
        
        
        [Display(Name = "LND-GBP-Greenery-Ad_Hoc_Items_Under_Lease", Description = "Greenery-Misc_Deduction")]
        public string Greenery_Misc_Deduction { get; set; }

        
        [Display(Name = "LND-GBP-OpenSpace-Ad_Hoc_Items_Under_Lease", Description = "OpenSpace-Misc_Deduction")]
        public string OpenSpace_Misc_Deduction { get; set; }

        [Display(Name = "LND-GBP-Greenery-Green_Roof", Description = "Greenery Green Roof")]
        public string GreeneryGreenRoof { get; set; }

        [Display(Name = "LND-GBP-SC-Domestic_Ad_Hoc_Items_Under_Lease", Description = "Dom_SC_Misc_Deduction")]
        public string Dom_SC_Misc_Deduction { get; set; }
        
        [Display(Name = "LND-GBP-SC-Non_Domestic_Ad_Hoc_Items_Under_Lease", Description = "NonDom_SC_Misc_Deduction")]
        public string NonDom_SC_Misc_Deduction { get; set; }
        
        [Display(Name = "LND-GBP-SC-Curtain_Wall",Description = "Sc_Curtain_Wall")]
        public string Sc_Curtain_Wall { get; set; }

        [Display(Name = "LND-GBP-SC-Caretaker_Office", Description = "SC_Caretaker_Office")]
        public string SC_Caretaker_Office { get; set; }
        
        [Display(Name = "LND-GBP-SC-Caretaker_Quarter", Description = "SC_Caretaker_Quarter")]
        public string SC_Caretaker_Quarter { get; set; }

        [Display(Name = "LND-GBP-SC-Owner_Office", Description = "SC_Owner_Office")]
        public string SC_Owner_Office { get; set; }

        #endregion

        #region SanFit
        public string Doc_SF_Zone { get; set; } // Document's SF_Zone param value
        [Display(Name= "BUD-GBP-SF-Actual_Counting (or Actual_No_of_Person)", Description = "Actual No of Person")]
        public double Actual_No_of_Person { get; set; }

        /// <summary>
        /// Starts from the regulation that SanFit.GetRegulation returns for Use_Classification.
        /// Only when that is "4" is it refined by the fitment flags: "Yes" in
        /// Sf_Separate_Fitment_with_Urinal keeps "4", else "Yes" in SF_Separate_Fitment gives "3",
        /// otherwise "2". The flag checks are exact and case-sensitive.
        /// </summary>
        [Display(Name = "BUD-GBP-SF-Category", Description = "Sanitary Fitment Category under Cap 123i")]
        public string SF_Category
        {
            get
            {
                // A new SanFitCalculator is built on every read and passed to GetRegulation, so the
                // result depends only on Use_Classification and that fresh instance.
                string Regulation = Phase2.Model.Calculation.SanFit.GetRegulation(new SanFitCalculations.SanFitCalculator(), Use_Classification);
                if (Regulation == "4")// Other Use
                {
                    if (Sf_Separate_Fitment_with_Urinal == "Yes")
                    {
                    }
                    else if (SF_Separate_Fitment == "Yes")
                    {
                        Regulation = "3";
                    }
                    else
                    {
                        Regulation = "2";
                    }
                }
                return Regulation;
            }
        }

        /// <summary>
        /// Returns the regulation before any fitment-flag refinement, so for Other Use it stays "4"
        /// even when SF_Category reports "2" or "3".
        /// </summary>
        public string SF_Regulation
        {
            get 
            {
                return Phase2.Model.Calculation.SanFit.GetRegulation(new SanFitCalculations.SanFitCalculator(), Use_Classification);
            }
        }

        [Display(Name = "BUD-GBP-UFA-Person_Count", Description = "Person_Count")]
        public int Person_Count { get; set; }

        [Display(Name = "BUD-GBP-UFA-Overriding_Occupancy_Factor", Description = "Overriding_Occupancy_Factor")]
        public double Overriding_Occupancy_Factor { get; set; }

        [Display(Name = "BUD-GBP-SF-Overriding_Female_Ratio", Description = "SF-Overriding_Female_Ratio")]
        public double SF_Overriding_Female_Ratio { get; set; }

        [Display(Name = "BUD-GBP-SF-Separate_Fitment", Description = "SF-Separate_Fitment")]
        public string SF_Separate_Fitment { get; set; }
        [Display(Name = "BUD-GBP-SF-Separate_Fitment_with_Urinal", Description = "Separate_Fitment_with_Urinal")]
        public string Sf_Separate_Fitment_with_Urinal { get; set; }
        /// <summary>
        /// Plain storage for sanitary fitment capacities and required counts; nothing in this class
        /// computes them.
        /// </summary>
        public int SFZoneCapacity { get; set; }
        public int SFMaleReqWC { get; set; }
        public int SFFemaleReqWC { get; set; }
        public int SFShareReqWC { get; set; }
        public int SFMaleReqBasin { get; set; }
        public int SFFemaleReqBasin { get; set; }
        public int SFShareReqBasin { get; set; }
        public int SFMaleReqUrinal { get; set; }
        public int SFShareReqBath { get; set; }

        #endregion

        public ComfortableCheck ComfortableCheck { get; set; }

        /// <summary>
        /// Builds a new list on each call, so callers may change their copy freely. The entries are
        /// the model parameter names that many Display Name values above repeat.
        /// </summary>
        public static List<string> ParameterNames()
        {
            List<string> parameterNames = new List<string>();
            parameterNames.Add("BUD-GBP-Common-Premises_ID");
            parameterNames.Add("BUD-GBP-Common-Area_ID");
            parameterNames.Add("BUD-GBP-Common-Premises_Location");
            parameterNames.Add("BUD-GBP-GFA-Function_of_Area");
            parameterNames.Add("BUD-GBP-GFA-TBE_Zone");
            parameterNames.Add("BUD-GBP-GFA-Floor_Plate_Area");
            parameterNames.Add("BUD-GBP-GFA-GFA_Definition");
            parameterNames.Add("BUD-GBP-GFA-GFA_Concession_Definition");
            parameterNames.Add("BUD-GBP-GFA-Trellis_Location");
            parameterNames.Add("BUD-GBP-GFA-Trellis_Location_Type");
            parameterNames.Add("BUD-GBP-GFA-Trellis_Garden");
            parameterNames.Add("BUD-GBP-GFA-Trellis_Roof");
            parameterNames.Add("BUD-GBP-UFA-UFA_Definition");
            parameterNames.Add("BUD-GBP-GFA-GFA_Concession_2_Definition");
            parameterNames.Add("BUD-GBP-GFA-Bonus_GFA_Apportionment_Factor");
            parameterNames.Add("BUD-GBP-Site-Site_Area_Definition");
            parameterNames.Add("BUD-GBP-Site-Building_Height");

            parameterNames.Add("BUD-GBP-GFA-Combined_AC_Platform");
            parameterNames.Add("BUD-GBP-GFA-AHU_Serving_Zone");
            parameterNames.Add("BUD-GBP-Site-Class_of_Site");
            parameterNames.Add("BUD-GBP-Site-Mean_Street_Level");
            parameterNames.Add("BUD-GBP-SC-Site_Coverage_Definition");
            parameterNames.Add("BUD-GBP-SC-Level");
            parameterNames.Add("BUD-GBP-SC-Application_of_PNAP_APP-132");
            parameterNames.Add("BUD-GBP-GFA-Shopping_Arcade_Location");
            parameterNames.Add("BUD-GBP-Site-Site_Setback");
            parameterNames.Add("BUD-GBP-Greenery-Greenery_Definition");
            parameterNames.Add("BUD-GBP-Greenery-Primary_Zone");
            parameterNames.Add("BUD-GBP-GFA-Carpark_Zone");

            parameterNames.Add("BUD-GBP-Common-Multiplex_ID");
            parameterNames.Add("LND-GBP-UFA-Ad_Hoc_Items_Under_Lease");
            parameterNames.Add("LND-GBP-NOFA-Classification");
            parameterNames.Add("LND-GBP-OpenSpace-Classification");
            parameterNames.Add("LND-GBP-GFA-Public_Vehicle_Park");
            parameterNames.Add("LND-GBP-GFA-Covered_Walkway_Required_Under_Lease");
            parameterNames.Add("LND-GBP-GFA-Home_Elderly");
            parameterNames.Add("LND-GBP-GFA-Government_Accommodation");
            parameterNames.Add("LND-GBP-GFA-Public_Transport_Terminus");

            parameterNames.Add("LND-GBP-Common-Quantity");
            parameterNames.Add("LND-GBP-Greenery-Classification");
            parameterNames.Add("LND-GBP-Greenery-50%_Classification");
            parameterNames.Add("LND-GBP-Greenery-Green_Roof");
            parameterNames.Add("LND-GBP-OpenSpace-Ad_Hoc_Items_Under_Lease");
            parameterNames.Add("LND-GBP-Greenery-Ad_Hoc_Items_Under_Lease");
            parameterNames.Add("LND-GBP-NOFA-Ad_Hoc_Items_Under_Lease");
            parameterNames.Add("LND-GBP-GFA-Non_Domestic_Ad_Hoc_Items_Under_Lease");
            parameterNames.Add("LND-GBP-GFA-Domestic_Ad_Hoc_Items_Under_Lease");
            parameterNames.Add("LND-GBP-SC-Curtain_Wall");
            parameterNames.Add("LND-GBP-SC-Caretaker_Office");
            parameterNames.Add("LND-GBP-SC-Caretaker_Quarter");
            parameterNames.Add("LND-GBP-SC-Owner_Office");
            parameterNames.Add("LND-GBP-SC-Domestic_Ad_Hoc_Items_Under_Lease");
            parameterNames.Add("LND-GBP-SC-Non_Domestic_Ad_Hoc_Items_Under_Lease");

            parameterNames.Add("BUD-GBP-UFA-Use_Classification");
            parameterNames.Add("BUD-GBP-SF-Zone");
            parameterNames.Add("BUD-GBP-SF-Toilet_Type");
            parameterNames.Add("BUD-GBP-SF-Actual_Counting (or Actual_No_of_Person)");
            parameterNames.Add("BUD-GBP-UFA-Person_Count");
            parameterNames.Add("BUD-GBP-UFA-Overriding_Occupancy_Factor");
            parameterNames.Add("BUD-GBP-SF-Overriding_Female_Ratio");
            parameterNames.Add("BUD-GBP-SF-Separate_Fitment");
            parameterNames.Add("BUD-GBP-SF-Separate_Fitment_with_Urinal");

            return parameterNames;
        }

        

        /// <summary>
        /// Sets every property whose first attribute-level named argument equals attrName. For
        /// attributes that carry both Name and Description, that first argument is the Name, so the
        /// model parameter name works here; for a Description-only attribute it is the Description
        /// text.
        /// </summary>
        public static AreaObject SetTheValueBasedOnAttributeName(AreaObject aobj, object val, string attrName)

        {
            //Get all properties
            System.Reflection.PropertyInfo[] properties = aobj.GetType().GetProperties();

            //Find properties with custom Atributes
            foreach (var item in properties)
            {
                //Get Custom Attributes
                var myAttribute = item.CustomAttributes.Where(s => s.NamedArguments.FirstOrDefault().TypedValue.Value.ToString() == attrName);

                if (myAttribute.Any())
                {

                    // Converts to the property type first; for example, "3" can become an int for
                    // SiteSetbackPass. A value that cannot be converted makes ChangeType throw.
                    // The loop does not stop, so every matching property is set.
                    item.SetValue(aobj, Convert.ChangeType(val, item.PropertyType), null);
                }
            }
            return aobj;
        }

      


        /// <summary>
        /// Matches on the last named argument of an attribute, which is the Description when both
        /// Name and Description are given. Column labels such as "Premises Location" therefore find
        /// the property, while the model parameter name finds only properties whose attribute has a
        /// Name alone.
        /// </summary>
        public static string GetTheValueOfParameter(AreaObject aobj, string HeaderNames)
        {
            //Get all properties
            System.Reflection.PropertyInfo[] properties = aobj.GetType().GetProperties();

            //Find properties with custom Atributes
            foreach (var item in properties)
            {
                
                var myAttribute = item.CustomAttributes.Where(s => s.NamedArguments.LastOrDefault().TypedValue.Value.ToString() == HeaderNames);

                if (myAttribute.Any())
                {

                    // Returns the first match in GetProperties order. A property that holds null
                    // gives null, while a label that matches no property gives "".
                    return item.GetValue(aobj)?.ToString();

                }
            }
            return "";
        }

        /// <summary>
        /// Uses the same last-named-argument match as GetTheValueOfParameter, so it is true exactly
        /// when that method would find a property.
        /// </summary>
        public static bool IsTheHeaderNameExist(AreaObject aobj, string HeaderNames)
        {
            //Get all properties
            System.Reflection.PropertyInfo[] properties = aobj.GetType().GetProperties();

            //Find properties with custom Atributes
            foreach (var item in properties)
            {
                //Get Custom Attributes
                var myAttribute = item.CustomAttributes.Where(s => s.NamedArguments.LastOrDefault().TypedValue.Value.ToString() == HeaderNames);

                if (myAttribute.Any())
                {
                    return true;
                }
            }
            return false;
        }

        /// <summary>
        /// Turns property names into column headers in the same order. A known property gives the
        /// last named argument of its first attribute, for example "PremiseLocation" gives
        /// "Premises Location". An unknown name is passed through unchanged, so callers can mix
        /// property names with literal headers.
        /// </summary>
        public static List<string> GetTheColumnHeaderNames(List<string> PropertyNames)
        {
            List<string> TheDisplayAttributeList = new List<string>();
            string TheDisplayAttribute;
            foreach (var aItem in PropertyNames)
            {
                TheDisplayAttribute = "";
                // GetProperty matches the exact case-sensitive property name; a different case
                // falls through to the pass-through branch.
                System.Reflection.PropertyInfo prop = typeof(AreaObject).GetProperty(aItem);
                if (prop != null)
                {
                    // A property with no attributes yields null here, which is added to the header
                    // list as null.
                    TheDisplayAttribute = prop.CustomAttributes.Select(s => s.NamedArguments?.LastOrDefault().TypedValue.Value.ToString()).FirstOrDefault();
                }
                else
                {
                    TheDisplayAttribute = aItem;
                }

                
                
                TheDisplayAttributeList.Add(TheDisplayAttribute);
            }
            return TheDisplayAttributeList;
        }

        /// <summary>
        /// Looks up the property by exact name, then returns the text form of the first named
        /// argument of its first attribute. That text includes the argument name as well as its
        /// value, and it is "" when the property does not exist.
        /// </summary>
        public static string GetTheValueOfDisplayAttribute(AreaObject aobj, string NameofTheProperty)
        {
            //Get all properties
            System.Reflection.PropertyInfo[] properties = (from s in aobj.GetType().GetProperties()
                                                           where s.Name ==NameofTheProperty
                                                           select s).ToArray();

            //Find properties with custom Atributes
            foreach (var item in properties)
            {
                var myAttribute = (from s in item.CustomAttributes select s.NamedArguments.FirstOrDefault()).ToArray();

                if (myAttribute.Any())
                {
                    return myAttribute.FirstOrDefault().ToString() ;
                }
            }
            return "";
        }
        
        
        /// <summary>
        /// Lazily yields each distinct Level in first-seen order, using RevitLvComparer to decide
        /// which levels are equal. Enumerating it again repeats the whole scan.
        /// </summary>
        public static IEnumerable<Level> GetLevelwAObj(IEnumerable<AreaObject> AObjs)
        {
            var uniqueLevels = new HashSet<Level>(new RevitLvComparer());

            foreach (AreaObject aObj in AObjs)
            {
                if (uniqueLevels.Add(aObj.Level))
                {
                    yield return aObj.Level;
                }
            }
        }
        /// <summary>
        /// Totals exempted GFA for one concession number across the given areas. Areas are matched
        /// on the first word of GFA_Concession_Definition after the number is padded to two digits.
        /// Any positive ConcessionCapArea makes the result 0 straight away, and so does a null or
        /// empty input.
        /// </summary>
        public static double ExemptArea(IEnumerable<AreaObject> ExemptAreas, string ConcessionNo,double ConcessionCapArea = 0)
        {
            if (ConcessionCapArea > 0)
                return 0;

            if (ExemptAreas == null || !ExemptAreas.Any())
            {
                return 0;
            }

            int LengthofConcession = 0;
            string ConcessionNo2 = ConcessionNo;
            // Pads only the integer part to two digits. For example, "5" becomes "05" and "5.1"
            // becomes "05.1", while "18" and "12.2" are unchanged, to match how the definitions
            // are written.
            if (ConcessionNo.Contains("."))
            {
                ConcessionNo2 = ConcessionNo.Split('.')[0];
            }
            
            LengthofConcession = ConcessionNo2.Length;
            if (LengthofConcession == 1)
            {
                ConcessionNo = "0" + ConcessionNo;
            }

            // Splits on spaces and compares the first token exactly. With the number "05", the
            // definition "05 Something" matches but "5 Something" does not.
            IEnumerable<AreaObject> groupofExempt = (from n in ExemptAreas
                                                     where n.GFA_Concession_Definition.Split(' ').FirstOrDefault() == ConcessionNo
                                                     select n);
            if (groupofExempt.Any())
            {
                // Concession 18 sums ExemptedGFAarea as stored, with no MiC deduction and no
                // storey multiplier.
                if (ConcessionNo == "18")
                {
                    return (from n in groupofExempt
                            select n.ExemptedGFAarea).Sum();
                }
                else
                {
                    // For every other concession, each area adds (exempted − MiC exempted) ×
                    // storeys. For example, 12, 2 and 3 give 30, and two such areas give 60.
                    return (from n in groupofExempt
                            select (n.ExemptedGFAarea - n.MiCExemptedArea) * n.NoofStory).Sum();
                }
            }

            return 0;
        }
        /// <summary>
        /// Counts flats in two parts: premises-based areas with no Multiplex ID, and one flat for
        /// each distinct Multiplex ID.
        /// </summary>
        public static double FlatNo(IEnumerable<AreaObject> UFSs)
        {
            // Premise ID/ or Multiplex ID
            var PremisesUFAs = from w in UFSs
                               where !string.IsNullOrEmpty(w.PremiseID) && string.IsNullOrEmpty(w.Multiplex_ID)
                               orderby (w.PremiseLocation, w.Elevation, w.PremiseID)
                               select w;
            // Areas of the same premises at the same location and level elevation form one group,
            // so several rooms of one flat count once. A different elevation makes a new group.
            var IUCs = from g in PremisesUFAs
                       group g by new { Location = g.PremiseLocation, Elevation = g.Level?.Elevation, PremiseID = g.PremiseID } into gb
                       select gb;

            
            // Each group adds the NoofStory of its first member after the sort. For example, two
            // rooms of premises "A" on one level with NoofStory 3 add 3, not 6.
            double Countofpremiseflat = (from s in IUCs
                                         select s.AsEnumerable().FirstOrDefault().NoofStory).Sum();


            // Every distinct non-empty Multiplex ID adds exactly 1 whatever its storeys; for
            // example, 3 for premises plus 2 multiplex IDs gives 5.
            var MultiplexIDs = (from s in UFSs
                                where !string.IsNullOrEmpty(s.Multiplex_ID)
                                select s.Multiplex_ID).Distinct();
            Countofpremiseflat += MultiplexIDs.Count();


            return Countofpremiseflat;
        }

        /// <summary>
        /// Writes the display ID into each area in place, preferring Multiplex_ID, then PremiseID,
        /// then Name. Empty strings count as absent.
        /// </summary>
        public static void MultiplexIDPremiseIDName(IEnumerable<AreaObject> UFSs)
        {
            foreach (var item in UFSs)
            {
                if (!string.IsNullOrEmpty(item.Multiplex_ID))
                {
                    item.MulitplexIDorPremiseIDorName = item.Multiplex_ID;
                }
                else if (!string.IsNullOrEmpty(item.PremiseID))
                {
                    item.MulitplexIDorPremiseIDorName = item.PremiseID;
                }
                else
                {
                    item.MulitplexIDorPremiseIDorName = item.Name;
                }
            }
        }

        // Swap Bal and UP if their AObj and other BalUP AObj are in the same Multiplex 
        public static IEnumerable<AreaObject> BalsorUPsSameMultiplex(IEnumerable<AreaObject> myBalUPs, IEnumerable<AreaObject> AllBalUPs, IEnumerable<AreaObject> AllUFSs, bool FindOtherBalUP,
            ref IEnumerable<AreaObject> myRooms, ref IEnumerable<AreaObject> myOtherBalUPs)
        {
            // Both ref outputs are reset to empty lists first, so the caller never keeps results
            // from an earlier call even on the early return.
            myOtherBalUPs = new List<AreaObject>();
            myRooms = new List<AreaObject>();

            // Only a null sequence is caught here; the first element is then taken as the
            // reference area for all matching below.
            if (myBalUPs == null)
            {
                return myBalUPs;
            }
            AreaObject myBalUP = myBalUPs.FirstOrDefault();

            // Rooms are areas with the same premises location, premises ID and level name as the
            // first Bal/UP. The query is deferred, so it is evaluated only when enumerated and
            // reflects the source collections at that time.
            myRooms = from w in AllUFSs
                      where w.PremiseLocation == myBalUP.PremiseLocation
                          && w.PremiseID == myBalUP.PremiseID
                          && w.Level.Name == myBalUP.Level.Name
                      select w;

            // Gets the opposite concession value, Bal to UP or UP to Bal, for finding the paired
            // areas; an unrecognised value gives "".
            string BaltoUPvalue = BaltoUP(myBalUP.GFA_Concession_Definition);

            IEnumerable<AreaObject> BalUPSameLocation = from w in AllBalUPs
                                                        where w.PremiseLocation == myBalUP.PremiseLocation
                                                            && w.PremiseID == myBalUP.PremiseID
                                                            && w.Level.Name == myBalUP.Level.Name
                                                        select w;
            if (FindOtherBalUP)
            {
                myOtherBalUPs = from w in BalUPSameLocation
                                where w.GFA_Concession_Definition == BaltoUPvalue
                                select w;
            }

            // Exactly one distinct non-empty Multiplex ID among the rooms means the premises
            // belongs to a single multiplex. With none, or with more than one, the premises-level
            // results are kept.
            var MultiPlexIDs = from s in myRooms
                               where !string.IsNullOrEmpty(s.Multiplex_ID)
                               select s.Multiplex_ID;
            MultiPlexIDs = MultiPlexIDs.Distinct();
            if (MultiPlexIDs.Count() == 1) // same Multiplex
            {
                var AObjofTheSameMultiplex = from w in AllUFSs
                                             where w.Multiplex_ID == MultiPlexIDs.FirstOrDefault()
                                             select w;
                // Widens the rooms to the whole multiplex. The next query then cross-joins each of
                // these rooms with every Bal/UP at the same location, premises and level,
                // producing one copy per matching room. Grouping by Id keeps a single copy of each
                // Bal/UP.
                myRooms = AObjofTheSameMultiplex;
                // Remove the Duplicate Same AObjs because of the same position and have different shades.
                var DistinctOfAObjwithHigherOneofBalUPValue = (from s in AObjofTheSameMultiplex
                                                               from p in AllBalUPs
                                                               where p.PremiseLocation == s.PremiseLocation
                                                                 && p.PremiseID == s.PremiseID
                                                                 && p.Level.Name == s.Level.Name
                                                               group p by p.Id into gb
                                                               select gb.AsEnumerable().FirstOrDefault());



                // Keeps only the multiplex Bal/UP areas with exactly the same concession
                // definition as the reference area.
                var balupList = from w in DistinctOfAObjwithHigherOneofBalUPValue
                                where w.GFA_Concession_Definition == myBalUP.GFA_Concession_Definition
                                select w;
                if (FindOtherBalUP)
                {
                    myOtherBalUPs = from w in DistinctOfAObjwithHigherOneofBalUPValue
                                    where w.GFA_Concession_Definition == BaltoUPvalue
                                    select w;
                }

                return balupList;
            }

            // Reached when the rooms do not resolve to a single multiplex, so the input sequence
            // is returned unchanged.
            return myBalUPs;
        }

        /// <summary>
        /// Finds the rooms that belong with one area. These are the areas at its premises, location
        /// and level, or the whole multiplex when they carry a single Multiplex ID. No Bal/UP list
        /// is given and no paired search is made, so only the UFSs of the result are used.
        /// </summary>
        public static IEnumerable<AreaObject> SameRooms(AreaObject AObj, IEnumerable<AreaObject> AllUFSs)
        {
            List<AreaObject> myBalUPs = new List<AreaObject>();
            myBalUPs.Add(AObj);

            List<AreaObject> AllBalUPs = new List<AreaObject>();
            MultiplexData data = AreaObject.BalsorUPsSameMultiplexNew(myBalUPs, AllBalUPs, AllUFSs, false);

            return data.UFSs;
        }

        /// <summary>
        /// Does the same matching as BalsorUPsSameMultiplex but returns its results in a
        /// MultiplexData instead of ref parameters. OtherBalUPAObjs is assigned only when
        /// FindOtherBalUP is true.
        /// </summary>
        public static MultiplexData BalsorUPsSameMultiplexNew(IEnumerable<AreaObject> myBalUPs, IEnumerable<AreaObject> AllBalUPs, IEnumerable<AreaObject> AllUFSs, bool FindOtherBalUP)
        {
            MultiplexData myData = new MultiplexData();

            IEnumerable<AreaObject> myOtherBalUPs = new List<AreaObject>();
            IEnumerable<AreaObject> myRooms = new List<AreaObject>();

            if (myBalUPs == null)
            {
                return myData;
            }

            // The null-conditional reads below mean that an empty input gives a null reference
            // area. Its comparisons then match only areas whose compared fields are also null.
            AreaObject myBalUP = myBalUPs.FirstOrDefault();

            myRooms = from w in AllUFSs
                      where w.PremiseLocation == myBalUP?.PremiseLocation
                          && w.PremiseID == myBalUP?.PremiseID
                          && w.Level.Name == myBalUP?.Level.Name
                      select w;
            // Premises-level defaults are stored first, so the early returns still give the input
            // concession areas and the same-premises rooms.
            myData.ConcessionAObjs = myBalUPs;
            myData.UFSs = myRooms;

            string baltouP = BaltoUP(myBalUP?.GFA_Concession_Definition);

            // Get AreaObjects whose same premises used in varies component.
            IEnumerable<AreaObject> BalUPSameLocation = from w in AllBalUPs
                                                        where w.PremiseLocation == myBalUP?.PremiseLocation
                                                            && w.PremiseID == myBalUP?.PremiseID
                                                            && w.Level.Name == myBalUP?.Level?.Name
                                                        select w;
            if (FindOtherBalUP)
            {
                myOtherBalUPs = from w in BalUPSameLocation where w.GFA_Concession_Definition == baltouP select w;
                myData.OtherBalUPAObjs = myOtherBalUPs;
            }

            // One distinct Multiplex ID among the rooms switches the result to multiplex scope;
            // otherwise the premises-level data set above is returned.
            var multiPlexIDs = from s in myRooms
                               where !string.IsNullOrEmpty(s.Multiplex_ID)
                               select s.Multiplex_ID;
            multiPlexIDs = multiPlexIDs.Distinct();
            if (multiPlexIDs.Count() == 1) // same Multiplex
            {
                var AObjofTheSameMultiplex = from w in AllUFSs
                                             where w.Multiplex_ID == multiPlexIDs.FirstOrDefault()
                                             select w;
         
                myRooms = AObjofTheSameMultiplex;
                myData.UFSs = myRooms;

                // Remove the Duplicate Same AObjs because of the same position and have different shades.
                var DistinctOfAObjwithHigherOneofBalUPValue = (from s in AObjofTheSameMultiplex
                                                               from p in AllBalUPs
                                                               where p.PremiseLocation == s.PremiseLocation
                                                                 && p.PremiseID == s.PremiseID
                                                                  && p.Level.Name == s.Level.Name
                                                               group p by p.Id into gb
                                                               select gb.AsEnumerable().FirstOrDefault());

                var balupList = from w in DistinctOfAObjwithHigherOneofBalUPValue
                                where w.GFA_Concession_Definition == myBalUP?.GFA_Concession_Definition
                                select w;
                // Replaces the input concession areas with the deduplicated multiplex areas that
                // share the reference concession definition.
                myData.ConcessionAObjs = balupList;
                if (FindOtherBalUP)
                {
                    myOtherBalUPs = from w in DistinctOfAObjwithHigherOneofBalUPValue
                                    where w.GFA_Concession_Definition == baltouP
                                    select w;
                    myData.OtherBalUPAObjs = myOtherBalUPs;
                }

                return myData;
            }

            return myData;
        }

        /// <summary>
        /// Maps a concession value to its counterpart: Bal to UP, UP to Bal, and the two under-Bal
        /// and under-UP values to each other. Any other value, including null, gives "", which no
        /// later equality test against a real definition will match.
        /// </summary>
        public static string BaltoUP(string myValue)
        {

            // The four concession values are read from a new Parameters instance on every call.
            Phase2.Model.Parameters.Parameters Para = new Phase2.Model.Parameters.Parameters();
            if (myValue == Para.BalConcessionValue)
            {
                return Para.UPConcessionValue;
            }
            else if (myValue == Para.UnderBalConcessionValue)
            {
                return Para.UnderUPConcessionValue;
            }
            else if (myValue == Para.UPConcessionValue)
            {
                return Para.BalConcessionValue;
            }
            else if (myValue == Para.UnderUPConcessionValue)
            {
                return Para.UnderBalConcessionValue;
            }
            return "";
        }
    }
}
