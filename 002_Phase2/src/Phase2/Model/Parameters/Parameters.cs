/*
 * Holds fixed text labels, parameter names, colour names and family names for a building-plan
 * tool, and groups many of them into lists. Each value is a readonly instance field, so every new
 * object gets its own copy of every list. Most single strings are set in their field initializers.
 * The constructor then builds the lists that reference other fields, because C# does not let one
 * instance field initializer read another instance field. Many labels appear twice, once as a
 * single field and once as a literal inside a list, so the two copies are separate and must be
 * edited together.
 */
using System.Collections.Generic;

namespace Phase2.Model.Parameters
{
    /// <summary>
    /// All members are readonly, so no field can be given a new object after construction. The List
    /// fields still let any holder add or remove entries, and that change is seen by everyone
    /// sharing the same Parameters object.
    /// </summary>
    class Parameters
    {
        public readonly string OfficeValue = "Office";
        /// <summary>
        /// The three lift-shaft labels share the prefix "18 Larger lift shaft - " and differ only
        /// in the suffix. The full text is what tells them apart. The constructor groups them into
        /// NonDomLSValues and DomHotelLSValues, and adds all three to ConcessionsWithCap.
        /// </summary>
        public readonly string LSDomValue = "18 Larger lift shaft - Domestic";
        public readonly string LSOfficeValue = "18 Larger lift shaft - Office";
        public readonly string LSHotelValue = "18 Larger lift shaft - Hotel";
        /// <summary>
        /// This empty list is discarded when the constructor assigns a new list to the field, which
        /// is allowed for readonly fields. The same happens to DomHotelLSValues.
        /// </summary>
        public readonly List<string> NonDomLSValues = new List<string>();
        public readonly List<string> DomHotelLSValues = new List<string>();

        /// <summary>
        /// BalUPvalues and CarParkValues have no initializer and stay null until the constructor
        /// runs. The constructor always assigns them, so a constructed object never has them null.
        /// </summary>
        public readonly List<string> BalUPvalues;
        public readonly List<string> CarParkValues;
        /// <summary>
        /// For the BD view, "Domestic area" and the area disregarded from LandsD only both count as
        /// domestic GFA. For example, an area labelled "disregarded from LandsD GFA calculations
        /// only" is in this list, while the matching BD-only label is not. The strings are literals
        /// and are not linked to the single-string fields below.
        /// </summary>
        public readonly List<string> DomGFAvalues = new List<string> { "Domestic area", "Domestic area to be disregarded from LandsD GFA calculations only" };
        /// <summary>
        /// This is the LandsD counterpart of DomGFAvalues, with the roles swapped. An area labelled
        /// "Domestic area to be disregarded from BD GFA calculations only" counts here as LandsD
        /// domestic GFA, and it appears in DomExemptAreavalues instead of DomGFAvalues.
        /// </summary>
        public readonly List<string> LNDDomGFAvalues = new List<string> { "Domestic area", "Domestic area to be disregarded from BD GFA calculations only" };
        public readonly List<string> NonDomGFAvalues = new List<string> { "Non-domestic area", "Non-domestic area to be disregarded from LandsD GFA calculations only" };
        public readonly List<string> LNDNonDomGFAvalues = new List<string> { "Non-domestic area", "Non-domestic area to be disregarded from BD GFA calculations only" };
        /// <summary>
        /// Each exempt list pairs the general disregarded label with the label exempt only in that
        /// view. BD lists hold the BD-only label and LND lists hold the LandsD-only label. Because
        /// of this, every partly disregarded label sits in the GFA list of one view and the exempt
        /// list of the other, never in both lists of the same view.
        /// </summary>
        public readonly List<string> DomExemptAreavalues = new List<string> { "Domestic area to be disregarded from GFA calculations", "Domestic area to be disregarded from BD GFA calculations only" };
        public readonly List<string> LNDDomExemptAreavalues = new List<string> { "Domestic area to be disregarded from GFA calculations", "Domestic area to be disregarded from LandsD GFA calculations only" };
        public readonly List<string> NonDomExemptAreavalues = new List<string> { "Non-domestic area to be disregarded from GFA calculations", "Non-domestic area to be disregarded from BD GFA calculations only" };
        public readonly List<string> LNDNonDomExemptAreavalues = new List<string> { "Non-domestic area to be disregarded from GFA calculations", "Non-domestic area to be disregarded from LandsD GFA calculations only" };

        /// <summary>
        /// These single strings repeat text already written as literals in the lists above.
        /// Changing one copy leaves the other unchanged.
        /// </summary>
        public readonly string DomExemptAreavalue = "Domestic area to be disregarded from GFA calculations";
        public readonly string NonDomExemptAreavalue = "Non-domestic area to be disregarded from GFA calculations";
        public readonly string LandsDDomExemptAreavalue = "Domestic area to be disregarded from LandsD GFA calculations only";
        public readonly string LandsDNonDomExemptAreavalue = "Non-domestic area to be disregarded from LandsD GFA calculations only";
        public readonly string BDDomExemptAreavalue = "Domestic area to be disregarded from BD GFA calculations only";
        public readonly string BDNonDomExemptAreavalue = "Non-domestic area to be disregarded from BD GFA calculations only";

        /// <summary>
        /// Each covered-underneath label reuses the code number of its parent ("05" or "12"), so
        /// only the full string separates a balcony from the area beneath it. All four labels are
        /// collected into BalUPvalues and ConcessionsWithCap.
        /// </summary>
        public readonly string BalConcessionValue = "05 Balcony";
        public readonly string UPConcessionValue = "12 Utility platform";
        public readonly string UnderBalConcessionValue = "05 Covered area underneath Balcony";
        public readonly string UnderUPConcessionValue = "12 Covered area underneath Utility Platform";
        /// <summary>
        /// These are short phrases starting with "in", not full category labels like the fields
        /// around them. None of them is placed in any list built in this class.
        /// </summary>
        public readonly string InBalcony = "in Balcony";
        public readonly string InUP = "in Utility Platform";
        public readonly string InBalconyUP = "in combined Balcony and Utility Platform";
        /// <summary>
        /// Sitevalues repeats these two strings as literals instead of referencing SiteAreaValue
        /// and SiteAreaDeductValue.
        /// </summary>
        public readonly string SiteAreaValue = "Site Area";
        public readonly string SiteAreaDeductValue = "Area to be deducted from site area under B(P)R 23(2)(a)";
        public readonly List<string> Sitevalues = new List<string> { "Site Area", "Area to be deducted from site area under B(P)R 23(2)(a)" };
        /// <summary>
        /// This list holds the same text as SetbackDomValue and SetbackNonDomValue further down,
        /// written again as literals with the domestic entry first.
        /// </summary>
        public readonly List<string> SiteSetBackvalues = new List<string> { "Setback for domestic buildings under PNAP APP-132", "Setback for non-domestic buildings under PNAP APP-132" };

        /// <summary>
        /// The four site-coverage labels come in domestic and non-domestic pairs. Each pair has one
        /// label for the area included and one for the area deducted.
        /// </summary>
        public readonly string NonDomSCvalue = "Area for non-domestic site coverage calculations";
        public readonly string NonDomSCDeductvalue = "Non-Domestic site coverage deducted from calculations";
        public readonly string DomSCvalue = "Area for domestic site coverage calculations";
        public readonly string DomSCDeductvalue = "Domestic site coverage deducted from calculations";
        /// <summary>
        /// This list starts empty and is filled only by the Add calls in the constructor.
        /// </summary>
        public readonly List<string> ConcessionsWithCap = new List<string>();

        public readonly string MiCvalue = "38 MiC floor area - 10% concession";
        public readonly string Dedicationvalue = "35 Dedication for use as public passage with GFA exemption";
        /// <summary>
        /// Both bonus labels start with "37", so the code number alone cannot tell the ground-floor
        /// case from the other-floor case.
        /// </summary>
        public readonly string BonusGFvalue = "37 Dedication or surrendered area for use as public passage at G/F with bonus";
        public readonly string BonusOthervalue = "37 Dedication for use as public passage at other floor levels with bonus";
        /// <summary>
        /// This list starts empty and is filled in the constructor with three concession labels.
        /// </summary>
        public readonly List<string> SCstobeModified = new List<string>();
        public readonly string WiderCorridorValue = "06 Wider common corridor and lift lobby for residential buildings";

        /// <summary>
        /// These are short words such as "MiC", not the full numbered concession labels like
        /// MiCvalue.
        /// </summary>
        public readonly List<string> FloorPlateAreavalues = new List<string> { "MiC", "Skygarden", "Podium garden" };
        /// <summary>
        /// UFSvalues is UFAvalues with "UFS (Kitchen)" added at the end. DomUFSvalues keeps only
        /// the domestic pair. For example, "UFS (Kitchen)" is in UFSvalues and DomUFSvalues but not
        /// in UFAvalues.
        /// </summary>
        public readonly List<string> UFSvalues = new List<string> { "Non-Domestic (Office and Shopping Arcade)", "Non-Domestic (Industrial)", "Non-Domestic (Others)", "Domestic", "UFS (Kitchen)" };
        public readonly List<string> UFAvalues = new List<string> { "Non-Domestic (Office and Shopping Arcade)", "Non-Domestic (Industrial)", "Non-Domestic (Others)", "Domestic" };
        public readonly List<string> DomUFSvalues = new List<string> { "Domestic", "UFS (Kitchen)" };
        /// <summary>
        /// These single strings repeat entries of the UFA and UFS lists above. They are separate
        /// literals, so an edit must be made in both places.
        /// </summary>
        public readonly string UFANonDomOfficeShopValue = "Non-Domestic (Office and Shopping Arcade)";
        public readonly string UFANonDomIndustrialValue = "Non-Domestic (Industrial)";
        public readonly string UFANonDomOtherValue = "Non-Domestic (Others)";
        public readonly string UFADomValue = "Domestic";
        public readonly string UFSDomKitchenValue = "UFS (Kitchen)";
        public readonly string SetbackNonDomValue = "Setback for non-domestic buildings under PNAP APP-132";
        public readonly string SetbackDomValue = "Setback for domestic buildings under PNAP APP-132";

        /// <summary>
        /// The labels start with the code number as written, such as "04", "02.3" or "24". Several
        /// codes are shared by more than one field, so only the whole string names one item.
        /// </summary>
        public readonly string CoverPlaygroundValue = "16 Covered landscaped and play area";
        public readonly string HotelBoHValue = "04 Hotel BOH";
        public readonly string HotelBoHAccGFAValue = "Hotel BOH (GFA accountable)";
        public readonly string HotelFoHValue = "Hotel FOH";
        public readonly string HotelDomAcmValue = "Hotel Accountable GFA (Domestic accommodation)";
        public readonly string Concession09AcousticFinValue = "09 Acoustic fin";
        public readonly string Concession13NoiseBarrierValue = "13 Noise barrier";
        public readonly string Concession17TrellisCommonValue = "17 Trellis - Common";
        public readonly string Concession17TrellisPrivateValue = "17 Trellis - Private";
        public readonly string Concession24VoidArcadeValue = "24 High headroom/void in shopping arcade";
        /// <summary>
        /// This label is one long exact string that includes commas. The full text, not just its
        /// "24" prefix, is what distinguishes it from Concession24VoidArcadeValue.
        /// </summary>
        public readonly string Concession24VoidOtherValue = "24 High headroom/void in front of cinema and theatre balcony, in banking hall, cockloft for storage within ground storey in single-staircase building, auditorium, sporting hall, school hall and religious institution having operational justifications";
        public readonly string Concession28ACPlatformValue = "28 A/C platform in/underneath combined Balcony and/or UP";
        public readonly string Concession26VoidDuplexValue = "26 Void in duplex domestic flat";
        public readonly string Concession26VoidHouseValue = "26 Void in house";
        public readonly string Concession29OtherProjectionValue = "29 Other projection not covered in paragraph 3(b) and (c) of PNAP APP-19";
        public readonly string Concession15ResidentRecreationalFacilitiesValue = "15 Residential recreational facilities including void, plant room, swimming pool filtration plant room, covered walkway, etc. serving solely the recreational facilities";
        public readonly string Concession07SkyGardenNonGreeneryValue = "07 Communal sky garden (non-greenery area)";
        public readonly string Concession07SkyGardenGreeneryValue = "07 Communal sky garden (greenery area)";
        public readonly string Concession08PodiumGardenNonGreeneryValue = "08 Communal podium garden for non-residential buildings (non-greenery area)";
        public readonly string Concession08PodiumGardenGreeneryValue = "08 Communal podium garden for non-residential buildings (greenery area)";
        public readonly string Concession023ACPlantRoomValue = "02.3 A/C plant room";
        public readonly string Concession023AHURoomValue = "02.3 AHU room";
        public readonly string Concession023NonMandatoryPlantRoomValue = "02.3 other Non-mandatory/non-essential plant rooms disregarded under B(P)R 23(3)(b)";
        /// <summary>
        /// The three car-park labels share code "01" and differ in the disregarded share they name:
        /// 100%, 50% or pro rata. The constructor places all three in CarParkValues.
        /// </summary>
        public readonly string Concession01Carpark100PercentValue = "01 carpark, loading/unloading areas and driveway that are 100% disregarded";
        public readonly string Concession01Carpark50PercentValue = "01 carpark, loading/unloading areas and driveway that are 50% disregarded";
        public readonly string Concession01CarparkProRataPercentValue = "01 driveway/carpark ancillary areas that are disregarded on pro rata";
        /// <summary>
        /// The primary and non-primary zone strings differ only by the word "Non" at the start. Any
        /// test for containment of "Primary Zone" would also match the non-primary labels.
        /// </summary>
        public readonly string GreeneryPrimaryZoneValue = "Primary Zone";
        public readonly string GreeneryNonPrimaryZoneValue = "Non Primary Zone";
        public readonly string GreeneryNonPrimaryZoneandUncoveredCommunalRoofValue = "Non Primary Zone and uncovered communal roof";
        public readonly string GreeneryNonPrimaryZoneandnonUncoveredCommunalRoofValue = "Non Primary Zone and non uncovered communal roof";
        /// <summary>
        /// The escaped quotes are part of the value. The actual string contains double-quote
        /// characters around "carpark spaces or loading/unloading areas".
        /// </summary>
        public readonly string GreeneryPrimaryZoneandCarParkValue = "Primary Zone and \"carpark spaces or loading/unloading areas\"";
        public readonly string GreeneryNonPrimaryZoneandCarParkValue = "Non Primary Zone and \"carpark spaces or loading/unloading areas\"";
        public readonly string GreeneryPrimaryZoneandExceptCarParkValue = "Primary Zone and except \"carpark spaces or loading/unloading areas\"";
        public readonly string GreeneryNonPrimaryZoneandExceptCarParkValue = "Non Primary Zone and except \"carpark spaces or loading/unloading areas\"";
        /// <summary>
        /// These eight greenery type labels are spread across three lists by the constructor.
        /// Uncovered greenery and projecting planters go only into GreeneryValues. Vertical
        /// greening and slope greening go into GreeningFeatureValues too. Covered greenery, water
        /// features, grass paving and inaccessible-roof planters go into all three lists.
        /// </summary>
        public readonly string GreeneryValueUncoveredGreeneryArea = "Uncovered Greenery Area";
        public readonly string GreeneryValueCoveredGreeneryArea = "Covered Greenery Area accessible to public, occupiers or visitors from adjoining open space";
        public readonly string GreeneryValueWaterFeatures = "Water Features";
        public readonly string GreeneryValueGrassPaving = "Grass Paving";
        public readonly string GreeneryValuePlantersalongtheperimeterofanInaccessibleRoof = "Planters on an inaccessible roof";
        public readonly string GreeneryValueVerticalGreening = "Vertical Greening";
        public readonly string GreeneryValueLandscapetreatedGreeningonSlopesRetainingStructureswithGradientsteeperthan45degree = "Landscape-treated Greening on slopes/retaining structures with gradient steeper than 45 degree";
        public readonly string GreeneryValueProjectingplanters = "Projecting planters meeting the criteria under paragraphs 1(ii) or 1(iii) in Appendix D of PNAP APP-152";
        /// <summary>
        /// The constructor replaces these three empty lists with new ones, so their initializers
        /// never remain in effect.
        /// </summary>
        public readonly List<string> GreeneryValues = new List<string>();
        public readonly List<string> Greenery50Values = new List<string>();
        public readonly List<string> GreeningFeatureValues = new List<string>();
        /// <summary>
        /// The first three entries repeat HotelFoHValue, HotelBoHAccGFAValue and HotelDomAcmValue
        /// as literals. The fourth entry has no single-string field of its own. This list holds
        /// "Hotel BOH (GFA accountable)", not the concession label "04 Hotel BOH".
        /// </summary>
        public readonly List<string> FunctionOfArea = new List<string> { "Hotel FOH", "Hotel BOH (GFA accountable)", "Hotel Accountable GFA (Domestic accommodation)", "Hotel Accountable GFA (Non-Domestic accommodation)" };
        public readonly string FunctionofAreaShopValue = "Shopping Arcade";
        /// <summary>
        /// These are parameter names, not category values. The field names differ from their text;
        /// for example, NameBUDGBPLevelInvalidLevel holds "BUD-GBP-Level-Subfloor".
        /// </summary>
        public readonly string NameBUDGBPLevelRoofOverhighestUFS = "BUD-GBP-Level-Roof_Over_highest_UFS";
        public readonly string NameBUDGBPLevelInvalidLevel = "BUD-GBP-Level-Subfloor";
        public readonly string NameBUDGBPCommonPremisesLocation = "BUD-GBP-Common-Premises_Location";
        public readonly string NameBUDGBPLevelBuildingHeightRestrictionunderOZPLease = "BUD-GBP-Level-Building_Height_Restriction_under_OZP_Lease";

        /// <summary>
        /// All four "14" labels are added to ConcessionsWithCap in the constructor. They are split
        /// between the non-domestic group and the domestic group of Add calls there.
        /// </summary>
        public readonly string Concession14CounterDomValue = "14 Counters, Kiosks, Offices, Stores, Guard Rooms, and Lavatories for Watchmen and Management Staff (serving domestic)";
        public readonly string Concession14CounterNonDomValue = "14 Counters, Kiosks, Offices, Stores, Guard Rooms, and Lavatories for Watchmen and Management Staff (serving non-domestic)";
        public readonly string Concession14CareTakerQuarterValue = "14 Caretakers' Quarters";
        public readonly string Concession14OwnerOfficeValue = "14 Owners' Corporation Office";


        /// <summary>
        /// The four values below go with this parameter name. Their wording is not uniform: three
        /// begin "Bonus SC" or "No claim", while the last reads "Bonus Domestic SC", so each must
        /// be copied exactly.
        /// </summary>
        public readonly string BUDGBPSCBonusSiteCoverageParaName = "BUD-GBP-SC-Bonus_Site_Coverage";
        public readonly string BUDGBPSCBonusSiteCoverageParaValueNoclaim = "No claim";
        public readonly string BUDGBPSCBonusSiteCoverageParaValueBonusNonDomesticSC = "Bonus SC Non-Domestic SC";
        public readonly string BUDGBPSCBonusSiteCoverageParaValueBonusDomesticSCNOTEXCEEDING15m = "Bonus SC Domestic SC NOT EXCEEDING 15m";
        public readonly string BUDGBPSCBonusSiteCoverageParaValueBonusDomesticSCEXCEEDING15m = "Bonus Domestic SC EXCEEDING 15m";
        /// <summary>
        /// The boolean values are held as the words "Yes" and "No", not as bool.
        /// </summary>
        public readonly string RevitBoolParaYesValue = "Yes";
        public readonly string RevitBoolParaNoValue = "No";

        /// <summary>
        /// The plain colour names are uppercase words. The patterned colour names further down put
        /// the same base words in front of a pattern and a second colour.
        /// </summary>
        public readonly string OrangeColor = "ORANGE";
        public readonly string RedColor = "RED";
        public readonly string PurpleColor = "PURPLE";
        public readonly string WoodColor = "WOOD";
        public readonly string DeepBlueColor = "DEEP BLUE";
        public readonly string LightBlueColor = "LIGHT BLUE";
        /// <summary>
        /// The two colour-diagram parameter names differ only in the "BUD" or "LND" prefix.
        /// </summary>
        public readonly string ColoringDigramProperty = "BUD-GBP-GFA-ColourDiagram";
        public readonly string ColoringDigramPropertyLandsD = "LND-GBP-GFA-ColourDiagram";
        /// <summary>
        /// These four GFA parameter names share the prefix "BUD-GBP-GFA-". Concession and
        /// concession 2 are separate parameters.
        /// </summary>
        public readonly string GFADefinitionParaName = "BUD-GBP-GFA-GFA_Definition";
        public readonly string GFAConcessionDefinitionParaName = "BUD-GBP-GFA-GFA_Concession_Definition";
        public readonly string GFAConcession2DefinitionParaName = "BUD-GBP-GFA-GFA_Concession_2_Definition";
        public readonly string GFAFunctionofAreaParaName = "BUD-GBP-GFA-Function_of_Area";

        /// <summary>
        /// Each patterned colour is written as base colour, then pattern (HATCHED, CROSS HATCHED or
        /// STIPPLED), then WHITE or BLACK. For example, "DEEP BLUE STIPPLED BLACK" has DEEP BLUE as
        /// the base, STIPPLED as the pattern and BLACK as the second colour.
        /// </summary>
        public readonly string DEEPBLUEHATCHEDWHITEColor = "DEEP BLUE HATCHED WHITE";
        public readonly string DEEPBLUECROSSHATCHEDWHITEColor = "DEEP BLUE CROSS HATCHED WHITE";
        public readonly string DEEPBLUECROSSHATCHEDBLACKColor = "DEEP BLUE CROSS HATCHED BLACK";
        public readonly string DEEPBLUESTIPPLEDWHITEColor = "DEEP BLUE STIPPLED WHITE";
        public readonly string DEEPBLUESTIPPLEDBLACKColor = "DEEP BLUE STIPPLED BLACK";

        public readonly string REDCROSSHATCHEDWHITEColor = "RED CROSS HATCHED WHITE";
        public readonly string REDCROSSHATCHEDBLACKColor = "RED CROSS HATCHED BLACK";
        public readonly string REDSTIPPLEDWHITEColor = "RED STIPPLED WHITE";

        public readonly string WOODHATCHEDBLACKColor = "WOOD HATCHED BLACK";
        public readonly string WOODHATCHEDWHITEColor = "WOOD HATCHED WHITE";

        public readonly string WHITEHATCHEDBLACKColor = "WHITE HATCHED BLACK";
        public readonly string PURPLEHATCHEDBLACKColor = "PURPLE HATCHED BLACK";


        /// <summary>
        /// Each field name matches its text except that the first three underscores become hyphens.
        /// For example, LND_Lease_Req_Domestic_Max_SC_Area holds
        /// "LND-Lease-Req-Domestic_Max_SC_Area". Most items come in Domestic and Non_Domestic
        /// pairs.
        /// </summary>
        public readonly string LND_Lease_Req_Domestic_Max_SC_Area = "LND-Lease-Req-Domestic_Max_SC_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Max_SC_Area = "LND-Lease-Req-Non_Domestic_Max_SC_Area";
        public readonly string LND_Lease_Req_Domestic_Min_SC_Area = "LND-Lease-Req-Domestic_Min_SC_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Min_SC_Area = "LND-Lease-Req-Non_Domestic_Min_SC_Area";
        public readonly string LND_Lease_Req_Domestic_SC_Ad_Hoc_Items_Area = "LND-Lease-Req-Domestic_SC_Ad_Hoc_Items_Area";
        public readonly string LND_Lease_Req_Non_Domestic_SC_Ad_Hoc_Items_Area = "LND-Lease-Req-Non_Domestic_SC_Ad_Hoc_Items_Area";
        public readonly string LND_Lease_Req_Domestic_Max_GFA_Area = "LND-Lease-Req-Domestic_Max_GFA_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Max_GFA_Area = "LND-Lease-Req-Non_Domestic_Max_GFA_Area";
        public readonly string LND_Lease_Req_Domestic_Min_GFA_Area = "LND-Lease-Req-Domestic_Min_GFA_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Min_GFA_Area = "LND-Lease-Req-Non_Domestic_Min_GFA_Area";
        /// <summary>
        /// The caretaker and owners' corporation entries have only a Domestic form, with no
        /// Non_Domestic partner.
        /// </summary>
        public readonly string LND_Lease_Req_Domestic_Caretakers_Watchmens_Office_Area = "LND-Lease-Req-Domestic_Caretakers_Watchmens_Office_Area";
        public readonly string LND_Lease_Req_Domestic_Owners_Corporation_Owners_Committee_Office_Area = "LND-Lease-Req-Domestic_Owners_Corporation_Owners_Committee_Office_Area";
        public readonly string LND_Lease_Req_Domestic_Caretakers_Watchmens_Quarters_Area = "LND-Lease-Req-Domestic_Caretakers_Watchmens_Quarters_Area";
        public readonly string LND_Lease_Req_Domestic_Covered_Walkways_Required_Under_Lease_Area = "LND-Lease-Req-Domestic_Covered_Walkways_Required_Under_Lease_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Covered_Walkways_Required_Under_Lease_Area = "LND-Lease-Req-Non_Domestic_Covered_Walkways_Required_Under_Lease_Area";
        public readonly string LND_Lease_Req_Domestic_Residential_Care_Homes_For_The_Elderly_Area = "LND-Lease-Req-Domestic_Residential_Care_Homes_For_The_Elderly_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Residential_Care_Homes_For_The_Elderly_Area = "LND-Lease-Req-Non_Domestic_Residential_Care_Homes_For_The_Elderly_Area";
        public readonly string LND_Lease_Req_Domestic_Government_Accommodation_Area = "LND-Lease-Req-Domestic_Government_Accommodation_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Government_Accommodation_Area = "LND-Lease-Req-Non_Domestic_Government_Accommodation_Area";
        public readonly string LND_Lease_Req_Domestic_Public_Transport_Terminus_Area = "LND-Lease-Req-Domestic_Public_Transport_Terminus_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Public_Transport_Terminus_Area = "LND-Lease-Req-Non_Domestic_Public_Transport_Terminus_Area";
        public readonly string LND_Lease_Req_Domestic_Public_Vehicle_Park_Area = "LND-Lease-Req-Domestic_Public_Vehicle_Park_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Public_Vehicle_Park_Area = "LND-Lease-Req-Non_Domestic_Public_Vehicle_Park_Area";
        public readonly string LND_Lease_Req_Domestic_Other_Concession_Items_Ad_Hoc_Items_Under_Lease_Area = "LND-Lease-Req-Domestic_Other_Concession_Items_Ad_Hoc_Items_Under_Lease_Area";
        public readonly string LND_Lease_Req_Non_Domestic_Other_Concession_Items_Ad_Hoc_Items_Under_Lease_Area = "LND-Lease-Req-Non_Domestic_Other_Concession_Items_Ad_Hoc_Items_Under_Lease_Area";
        /// <summary>
        /// The NOFA names are written as they stand and have no domestic or non-domestic split.
        /// </summary>
        public readonly string LND_Lease_Req_NOFA_Area = "LND-Lease-Req-NOFA_Area";
        public readonly string LND_Lease_Req_NOFA_Ad_Hoc_Items_Under_Lease_Area = "LND-Lease-Req-NOFA_Ad_Hoc_Items_Under_Lease_Area";
        /// <summary>
        /// The greenery lease names follow the same hyphen pattern as the other lease names. Their
        /// text is not linked to GreeneryValues or Greenery50Values.
        /// </summary>
        public readonly string LND_Lease_Req_Total_Greenery_Area = "LND-Lease-Req-Total_Greenery_Area";
        public readonly string LND_Lease_Req_Primary_Greenery_Area = "LND-Lease-Req-Primary_Greenery_Area";
        public readonly string LND_Lease_Req_Area_For_Water_Feature_Green_Paver_And_Other_50_Percent_Accountable_Green_Areas_Calculations = "LND-Lease-Req-Area_For_Water_Feature_Green_Paver_And_Other_50_Percent_Accountable_Green_Areas_Calculations";
        public readonly string LND_Lease_Req_Area_For_Green_Roof_Calculations = "LND-Lease-Req-Area_For_Green_Roof_Calculations";
        public readonly string LND_Lease_Req_Greenery_Ad_Hoc_Items_Under_Lease_Area = "LND-Lease-Req-Greenery_Ad_Hoc_Items_Under_Lease_Area";
        public readonly string LND_Lease_Req_Total_Open_Space_Area = "LND-Lease-Req-Total_Open_Space_Area";
        public readonly string LND_Lease_Req_Ad_Hoc_Items_Under_Lease_Area = "LND-Lease-Req-Ad_Hoc_Items_Under_Lease_Area";
        /// <summary>
        /// These two names use "LND-GBP-Site-" instead of the "LND-Lease-Req-" prefix used above.
        /// </summary>
        public readonly string LND_GBP_Site_Lot_No = "LND-GBP-Site-Lot_No";
        public readonly string LND_GBP_Site_Property_Address = "LND-GBP-Site-Property_Address";

        /// <summary>
        /// Every entry starts with a use code and an underscore, but the codes are not unique. For
        /// example, "1b_" begins two entries and "2_" begins four. Only the full string identifies
        /// a classification, and the lists of sanitary fittings below copy entries from here as
        /// literals.
        /// </summary>
        public readonly List<string> SFUse_Classification = new List<string>
            {
                "1a_Single family house up to three storeys high",
                "1b_Flats with corridor or balcony access having five or more flats on each floor served by each staircase",
                "1b_Flats not covered by the above",
                "1c_Tenement houses",
                "2_Boarding houses",
                "2_Hostels, hotels, motels, Guesthouses",
                "2_Dormitories",
                "2_Others",
                "3a_Day care centres, nurseries, child care centres",
                "3a_Hospitals (areas other than the patient care areas)",
                "3a_Patient care areas",
                "3a_Others",
                "3b_Detention and Correctional Centres",
                "4a_Offices/ Office staff rooms",
                "4a_Offices Board rooms, conference rooms, function rooms",
                "4a_Others",
                "4b_Retail shops / Department Stores (including arcade and common areas) Basement, G/F, 1/F & 2/F",
                "4b_Retail shops / Department Stores (including arcade and common areas) 3rd floor & above",
                "4b_Markets, supermarkets, showrooms, jewellery and goldsmith shops, pawn shops and money changers",
                "4b_Café, restaurants, dining areas, lounges, bars and pubs",
                "4b_Banking halls/ Betting halls/ Places with public information or service counters (public areas)",
                "4b_Others",
                "5a_Art galleries",
                "5a_Exhibition areas, museums",
                "5a_Cinemas/ Theatres (Seating areas)",
                "5a_Cinemas/ Theatres (Foyer areas)",
                "5a_Dance floors",
                "5a_Sports Stadia/ Indoor sports facilities (standing or removable seating)",
                "5a_Sports Stadia/ Indoor sports facilities (fixed seating)",
                "5a_Sports Stadia/ Indoor sports facilities (bench seating)",
                "5a_Indoor sports facilities Sports / activity areas",
                "5a_Others",
                "5b_Libraries",
                "5b_Reading rooms, study rooms",
                "5b_Classrooms not covered by the Education Ordinance, lecture rooms",
                "5b_Others",
                "5c_Transport facilities like passenger terminals, railway stations",
                "5d_Public halls, assembly halls, conference halls (removable seating)/ Viewing galleries",
                "5d_Public halls, assembly halls, conference halls (fixed seating)",
                "5d_Gymnasia/ Swimming Pool",
                "5d_Columbaria",
                "5d_Religious institutions",
                "5d_Funeral parlours",
                "5d_Others",
                "6a_Commercial Laundries/ Laboratories",
                "6a_Factories / Workshops",
                "6a_Commercial Kitchens",
                "6a_Others",
                "6b_Warehouses",
                "6c_Storage, manufacturing of hazardous/ dangerous goods premises",
                "7_Carparks",
                "8_Plant rooms, switch rooms, transformer rooms, etc."
            };

        #region Sanitary Fittings

        /// <summary>
        /// The four entries are exact copies of SFUse_Classification strings. If an entry there is
        /// renamed, it must be renamed here as well.
        /// </summary>
        public readonly List<string> seatsClassifcations = new List<string>()
        {
            "5a_Sports Stadia/ Indoor sports facilities (fixed seating)",
            "5a_Cinemas/ Theatres (Foyer areas)",
            "5a_Cinemas/ Theatres (Seating areas)",
            "5d_Public halls, assembly halls, conference halls (fixed seating)"
        };

        /// <summary>
        /// The list holds every entry of SFUse_Classification that ends in "_Others", eight in
        /// total. Any new "_Others" class would have to be added here by hand.
        /// </summary>
        public readonly List<string> ActualCountClassifcations = new List<string>()
        {
            "2_Others",
            "3a_Others",
            "4a_Others",
            "4b_Others",
            "5a_Others",
            "5b_Others",
            "5d_Others",
            "6a_Others"
        };

        /// <summary>
        /// The only bench entry is the bench-seating stadium class. It is separate from the
        /// fixed-seating class in seatsClassifcations.
        /// </summary>
        public readonly List<string> benchClassifcations = new List<string>()
        {
            "5a_Sports Stadia/ Indoor sports facilities (bench seating)"
        };


        /// <summary>
        /// The family names are exact strings. Plumbing families start "PLM-" and furniture
        /// families start "FUR-". Their middle segment (SNK, URN, WCS, SIT) is part of the text as
        /// written.
        /// </summary>
        public readonly string BasinSanFitFamily = "PLM-SNK-BUD-SanFit";
        public readonly string UrinalSanFitFamily = "PLM-URN-BUD-SanFit_Wall_Hung";
        public readonly string WaterclosetSanFitFamily = "PLM-WCS-BUD-SanFit_Cubicle";
        public readonly string accessibleWCSSanFitFamily = "PLM-WCS-BUD-SanFit-Accessible";
        public readonly string accessibleURNSanFitFamily = "PLM-URN-BUD-SanFit-Accessible";
        public readonly string ShowermixersSanFitFamily = "PLM-WCS-BUD-Shower mixers";
        public readonly string BathtubSanFitFamily = "PLM-WCS-BUD-Rectangular_Bathtub";
        public readonly string funritureSeatsbSanFitFamily = "FUR-SIT-BUD-Seat";
        public readonly string funritureBenchsbSanFitFamily = "FUR-SIT-BUD-Bench";
        /// <summary>
        /// This list starts empty. The constructor adds six of the plumbing family names in a fixed
        /// order: basin, urinal, water closet, accessible water closet, shower mixers, bathtub.
        /// </summary>
        public readonly List<string> SanFitFamilies = new List<string>();
        /// <summary>
        /// This list starts empty. The constructor fills it with the bench family and then the seat
        /// family.
        /// </summary>
        public readonly List<string> funritureSanFitFamilies = new List<string>();

        #endregion Sanitary Fittings
        #region UrinalCount

        /// <summary>
        /// These are count labels. The accessible labels state which sex they count toward, and
        /// "Share/Domestic" contains a slash.
        /// </summary>
        public readonly string Male = "Male";
        public readonly string Female = "Female";
        public readonly string AccessibleMale = "Accessible (Count for Male)";
        public readonly string AccessibleFemale = "Accessible (Count for Female)";
        public readonly string Share_Domestic = "Share/Domestic";

        #endregion UrinalCount

        /// <summary>
        /// All field initializers have already run when this body starts, so every string field
        /// referenced here is set. The lists are built here because an instance field initializer
        /// cannot read another instance field.
        /// </summary>
        public Parameters()
        {
            // All four balcony and utility-platform labels are also added to ConcessionsWithCap
            // further down.
            BalUPvalues = new List<string>
            {
                BalConcessionValue,
                UPConcessionValue,
                UnderBalConcessionValue,
                UnderUPConcessionValue
            };

            // The hotel lift-shaft label is in both this list and DomHotelLSValues. A hotel shaft
            // therefore matches both groups, while office matches only this one and domestic
            // matches only the other.
            NonDomLSValues = new List<string>
            {
                LSHotelValue,
                LSOfficeValue
            };

            DomHotelLSValues = new List<string>
            {
                LSHotelValue,
                LSDomValue
            };

            // The three car-park labels are listed in the same order as their fields: 100%, 50%,
            // pro rata.
            CarParkValues = new List<string>
            {
                Concession01Carpark100PercentValue,
                Concession01Carpark50PercentValue,
                Concession01CarparkProRataPercentValue
            };

            // This list holds all eight greenery type labels in the order of their fields.
            GreeneryValues = new List<string>
            {
                GreeneryValueUncoveredGreeneryArea,
                GreeneryValueCoveredGreeneryArea,
                GreeneryValueWaterFeatures,
                GreeneryValueGrassPaving,
                GreeneryValuePlantersalongtheperimeterofanInaccessibleRoof,
                GreeneryValueVerticalGreening,
                GreeneryValueLandscapetreatedGreeningonSlopesRetainingStructureswithGradientsteeperthan45degree,
                GreeneryValueProjectingplanters
            };

            // This list is GreeneryValues without uncovered greenery and projecting planters,
            // leaving six entries.
            GreeningFeatureValues = new List<string>
            {
                GreeneryValueCoveredGreeneryArea,
                GreeneryValueWaterFeatures,
                GreeneryValueGrassPaving,
                GreeneryValuePlantersalongtheperimeterofanInaccessibleRoof,
                GreeneryValueVerticalGreening,
                GreeneryValueLandscapetreatedGreeningonSlopesRetainingStructureswithGradientsteeperthan45degree
            };
            // This list holds the first four entries of GreeningFeatureValues, so every entry here
            // is also in the two larger greenery lists.
            Greenery50Values = new List<string>
            {
                GreeneryValueCoveredGreeneryArea,
                GreeneryValueWaterFeatures,
                GreeneryValueGrassPaving,
                GreeneryValuePlantersalongtheperimeterofanInaccessibleRoof
            };
            // The Add calls put 25 labels into ConcessionsWithCap with no duplicates. Six of them
            // are literals ("11", "17 Horizontal screen", "19", "20", "22", "25") with no field of
            // their own, so they are defined only here.
            ConcessionsWithCap.Add(Concession023ACPlantRoomValue);
            ConcessionsWithCap.Add(Concession023AHURoomValue);
            ConcessionsWithCap.Add(Concession023NonMandatoryPlantRoomValue);
            ConcessionsWithCap.Add("11 Non-structural prefabricated external wall");
            ConcessionsWithCap.Add(Concession14CounterNonDomValue);
            ConcessionsWithCap.Add(Concession14OwnerOfficeValue);
            ConcessionsWithCap.Add(Concession15ResidentRecreationalFacilitiesValue);
            ConcessionsWithCap.Add("17 Horizontal screen/covered walkway subject to 10% overall cap");
            ConcessionsWithCap.Add(LSOfficeValue);
            ConcessionsWithCap.Add(LSHotelValue);
            ConcessionsWithCap.Add("19 Chimney shaft");
            ConcessionsWithCap.Add("20 Non-mandatory/non-essential plant room exempted under B(P)R 23(3)(a) such as boiler room, SMATV, filtration plant room");
            ConcessionsWithCap.Add("22 Pipe duct, air duct for non-mandatory or non-essential plant room");
            ConcessionsWithCap.Add("25 Void over main common entrance (prestige entrance) in non-domestic development");
            ConcessionsWithCap.Add(Concession29OtherProjectionValue);
            // From here on, the balcony, utility-platform, wider-corridor, domestic "14", domestic
            // lift-shaft and "26" void labels are added. The concession lists above already hold
            // most of these through field references.
            ConcessionsWithCap.Add(BalConcessionValue);
            ConcessionsWithCap.Add(UnderBalConcessionValue);
            ConcessionsWithCap.Add(WiderCorridorValue);
            ConcessionsWithCap.Add(UPConcessionValue);
            ConcessionsWithCap.Add(UnderUPConcessionValue);
            ConcessionsWithCap.Add(Concession14CounterDomValue);
            ConcessionsWithCap.Add(Concession14CareTakerQuarterValue);
            ConcessionsWithCap.Add(LSDomValue);
            ConcessionsWithCap.Add(Concession26VoidDuplexValue);
            ConcessionsWithCap.Add(Concession26VoidHouseValue);
            // The third entry is a literal, not a field reference. Edits to
            // Concession28ACPlatformValue do not reach it.
            SCstobeModified.Add(BalConcessionValue);
            SCstobeModified.Add(UPConcessionValue);
            SCstobeModified.Add("28 A/C platform in combined Balcony and/or UP");

            // The accessible urinal family field is not among the six added here.
            SanFitFamilies.Add(BasinSanFitFamily);
            SanFitFamilies.Add(UrinalSanFitFamily);
            SanFitFamilies.Add(WaterclosetSanFitFamily);
            SanFitFamilies.Add(accessibleWCSSanFitFamily);
            SanFitFamilies.Add(ShowermixersSanFitFamily);
            SanFitFamilies.Add(BathtubSanFitFamily);
            // The bench family is added before the seat family, so the list order is bench then
            // seat.
            funritureSanFitFamilies.Add(funritureBenchsbSanFitFamily);
            funritureSanFitFamilies.Add(funritureSeatsbSanFitFamily);
        }
    }
}
