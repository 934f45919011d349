/*
 * Turns a room classification into sanitary-fitting figures. GetRegulation looks up a regulation
 * code, SF_GID maps that code (and, for regulation 5, the capacity) to a group number, and the
 * remaining methods switch on that group number. The share and male-or-female string methods are
 * complementary: for any group and integer capacity, one returns the count and the other returns
 * "N/A". SanFitMaleInt also reads SFNewCode on the SanFitCalculator instance to choose between two rule sets.
 * GetOccupancyFactor reads a second table keyed by the same classification strings. BFAWC and
 * BFAUrinal size the accessible fittings from non-domestic counts.
 */
using Phase2.Model.Report;
using SanFitCalculations;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Phase2.Model.Calculation
{


    /// <summary>
    /// Sanitary Fitting Calculations Class
    /// </summary>
    public static class SanFit
    {

        #region Fittings

        /// <summary>
        /// Sanitary Fittings Share Calculation String
        /// </summary>
        /// <param name="calculator">Sanitary fitment calculator</param>
        /// <returns>Contribution String</returns>
        public static String SanFitShareString(this SanFitCalculator calculator, int SF_GID, int SF_CapacitySum)
        {
            // Groups 2 and 13 are always shared. Group 7 is shared only below 25, so 24 returns
            // "24" and 25 returns "N/A". Every other group, including 0 for an unknown regulation,
            // gives "N/A".
            switch (SF_GID)
            {
                case 2:
                case 13:
                    return Convert.ToString(SF_CapacitySum);
                case 7:
                    if (SF_CapacitySum < 25) return Convert.ToString(SF_CapacitySum); else return "N/A";
                default:
                    return "N/A";
            }
        }
        /// <summary>
        /// Sanitary Fittings Female String Calculation
        /// </summary>
        /// <param name="calculator">Sanitary fitment calculator</param>
        /// <returns>Contribution String</returns>
        public static String SanFitMaleOrFemaleString(this SanFitCalculator calculator, int SF_GID, int SF_CapacitySum)
        {
            // Mirrors SanFitShareString case by case, so a capacity is reported either as shared
            // or as male-or-female, never both.
            switch (SF_GID)
            {
                case 2:
                case 13:
                    return "N/A";            
                case 7:
                    if (SF_CapacitySum < 25) return "N/A"; else return Convert.ToString(SF_CapacitySum); 
                default:
                    return Convert.ToString(SF_CapacitySum);
            }
        }

        /// <summary>
        /// Sanitary Fittings Female String Calculation
        /// </summary>
        /// <param name="calculator">Sanitary fitment calculator</param>
        /// <returns>Contribution String</returns>
        public static String SanFitMaleOrFemaleString(this SanFitCalculator calculator, int SF_GID, string SF_CapacitySum)
        {
            // Text that does not parse leaves the number at 0. This only matters for group 7,
            // where it then counts as below 25 and gives "N/A". The other branches return the
            // input text unchanged, whether it parsed or not.
            int.TryParse(SF_CapacitySum, out int SF_CapacitySumInt);
            switch (SF_GID)
            {
                case 2:
                case 13:
                    return "N/A";
                case 7:
                    if (SF_CapacitySumInt < 25) return "N/A"; else return SF_CapacitySum;
                default:
                    return SF_CapacitySum;
            }
        }

        /// <summary>
        /// Male count from a capacity, always rounded down by integer division. An SFNewCode of 0
        /// selects the first rule set and any other value selects the second.
        /// </summary>
        public static int SanFitMaleInt(this SanFitCalculator calculator, int SF_GID, int SF_CapacitySum)
        {
            if (calculator.SFNewCode == 0)
            {
                switch (SF_GID)
                {
                    case 5:
                        // Two thirds for group 5 with the remainder discarded, so capacity 10
                        // gives 20 / 3 = 6.
                        return Math.DivRem(SF_CapacitySum * 2, 3, out int rem);
                    case 2:
                    case 13:
                        return SF_CapacitySum;
                    default:
                        // Half, rounded down, so capacity 7 gives 3.
                        return SF_CapacitySum / 2;
                }
            }
            else
            {
                switch (SF_GID)
                {
                    case 1:
                    case 6:
                    case 9:
                    case 14:
                    case 15:
                        // Two fifths, rounded down, so capacity 10 gives 20 / 5 = 4 and capacity
                        // 12 gives 24 / 5 = 4.
                        return Math.DivRem(SF_CapacitySum * 2, 5, out int rem);
                    case 2:
                    case 13:
                        return SF_CapacitySum;
                    case 7:
                        // Below 25 the whole capacity is returned, matching the shared treatment
                        // of group 7 in the string methods. From 25 on it drops to two fifths, so
                        // 24 gives 24 but 25 gives 10.
                        if (SF_CapacitySum < 25) return SF_CapacitySum; else return Math.DivRem(SF_CapacitySum * 2, 5, out rem);

                    default:
                        return SF_CapacitySum / 2;
                }
            }

        }

        /// <summary>
        /// Sanitary Fittings Group ID
        /// </summary>
        public static int SF_GID(this SanFitCalculator calculator, string Regulation, int Capacity = 500)
        {
            // Codes usually come from GetRegulation. Any unmatched code, including the empty
            // string it returns for an unknown classification, gives group 0, which falls into the
            // default branches of the other methods. Matching is exact and case-sensitive, so "7a"
            // is not "7A".
            switch (Regulation)
            {
                case "2":
                    return 2;
                case "3":
                    return 3;
                case "4":
                    return 4;
                case "5":
                    // Only regulation 5 depends on capacity: above 10 it is group 8, and at 10 or
                    // fewer it is group 13, which the other methods treat as fully shared. With
                    // the default capacity of 500 it is always group 8.
                    if (Capacity > 10)
                    {
                        return 8;
                    }
                    else
                    {
                        return 13;
                    }
                case "6":
                    return 6;
                case "6A":
                    return 16;
                case "7":
                    return 1;
                case "7A":
                    return 9;
                case "7B":
                    return 14;
                case "7C":
                    return 15;
                case "8":
                    return 7;
                default:
                    return 0;
            }
        }

        /// <summary>
        /// Regulation for a classification
        /// </summary>
        /// <param name="classification"></param>
        /// <returns>Regulation, or an empty string when unknown</returns>
        public static string GetRegulation(this SanFitCalculator calculator, string classification)
        {
            // The null check comes first because a Dictionary lookup throws on a null key. Keys
            // must match the table text exactly, including case and spacing.
            if (classification != null && RegulationMap.TryGetValue(classification, out string regulation))
                return regulation;
            return "";
        }

        /// <summary>
        /// Occupancy factor for a classification
        /// </summary>
        /// <param name="classification"></param>
        /// <returns>Occupancy factor, or 0 when unknown</returns>
        public static double GetOccupancyFactor(this SanFitCalculator calculator, string classification)
        {
            // Gives -1.0 for the "Others" entries and 0.0 for any classification not in the table,
            // so the two cases stay distinct. Some classifications that do have a regulation, such
            // as the cinema and fixed or bench seating entries, have no factor here and also give
            // 0.0.
            if (classification != null && OccupancyFactorMap.TryGetValue(classification, out double factor))
                return factor;
            return 0.0;
        }

        /// <summary>
        /// Accessible WC count from the non-domestic WC count: 0 needs none, 1 to 20 need one, and
        /// more than 20 need two, so 21 gives 2.
        /// </summary>
        public static int BFAWC(int NonDomWC)
        {
            if (NonDomWC == 0)
                return 0;
            if (NonDomWC <= 20)
                return 1;
            return 2;
        }

        /// <summary>
        /// Any non-zero urinal count needs exactly one accessible urinal, however large the count.
        /// </summary>
        public static int BFAUrinal(int NonDomUrinal)
        {
            if (NonDomUrinal == 0)
                return 0;
            return 1;
        }

        /// <summary>
        /// Capacity of one area: its person count where given; else, for the "Others"
        /// classifications (occupancy factor -1), its actual count; else its picked area over the
        /// occupancy factor (the overriding one where given), rounded up. No factor gives 0.
        /// </summary>
        public static int SFCapacity(this SanFitCalculator calculator, AreaObject area)
        {
            if (area.Person_Count > 0)
                return area.Person_Count;
            double factor = area.Overriding_Occupancy_Factor > 0 ? area.Overriding_Occupancy_Factor : calculator.GetOccupancyFactor(area.Use_Classification);
            if (factor < 0)
                return (int)area.Actual_No_of_Person;
            if (factor == 0)
                return 0;
            return (int)Math.Ceiling(area.PickedArea / factor);
        }

        /// <summary>
        /// Works out the capacity of one SF zone from its areas and the fitments it requires under
        /// the category of its first classified area, and stores both on every area of the zone. Groups that
        /// share (SanFitShareString) get shared counts, the others male and female counts.
        /// </summary>
        public static void SFZoneRequirement(this SanFitCalculator calculator, IEnumerable<AreaObject> zoneAreas)
        {
            int capacity = zoneAreas.Sum(a => calculator.SFCapacity(a));
            string category = zoneAreas.Select(a => a.SF_Category).FirstOrDefault(c => c != "") ?? "";
            int gid = calculator.SF_GID(category, capacity);
            string m = calculator.SanFitMale(gid, capacity);
            string f = calculator.SanFitFemale(gid, capacity, m);
            int wcM = calculator.SanFitMaleWC(gid, capacity, m);
            int wcF = calculator.SanFitFemaleWC(gid, capacity, f);
            int basinM = calculator.SanFitMaleBasin(gid, m, wcM);
            int basinF = calculator.SanFitFemaleBasin(gid, capacity, f, wcF);
            int urinalM = calculator.SanFitMaleUrinal(gid, m, wcM);
            int bath = calculator.SanFitMaleBath(gid, m, wcM) + calculator.SanFitFemaleBath(gid, wcF);
            bool share = calculator.SanFitShareString(gid, capacity) != "N/A";
            foreach (var area in zoneAreas)
            {
                area.SFZoneCapacity = capacity;
                area.SFShareReqWC = share ? wcM : 0;
                area.SFShareReqBasin = share ? basinM : 0;
                area.SFMaleReqWC = share ? 0 : wcM;
                area.SFMaleReqBasin = share ? 0 : basinM;
                area.SFFemaleReqWC = wcF;
                area.SFFemaleReqBasin = basinF;
                area.SFMaleReqUrinal = urinalM;
                area.SFShareReqBath = bath;
            }
        }

        #endregion

        #region Data

        /// <summary>
        /// Maps classification to regulation code. Keys carry a class prefix and an underscore and
        /// must match character for character. The "Others" classifications have no entry here, so
        /// GetRegulation returns an empty string for them.
        /// </summary>
        private static readonly Dictionary<string, string> RegulationMap = new Dictionary<string, string>()
        {
            { "1a_Single family house up to three storeys high", "4" },
            { "1b_Flats with corridor or balcony access having five or more flats on each floor served by each staircase", "4" },
            { "1b_Flats not covered by the above", "4" },
            { "1c_Tenement houses", "4" },
            { "2_Boarding houses", "4" },
            { "2_Hostels, hotels, motels, Guesthouses", "4" },
            { "2_Dormitories", "4" },
            { "4a_Offices/ Office staff rooms", "5" },
            { "4a_Offices Board rooms, conference rooms, function rooms", "5" },
            { "4b_Retail shops / Department Stores (including arcade and common areas) Basement, G/F, 1/F & 2/F", "7A" },
            { "4b_Retail shops / Department Stores (including arcade and common areas) 3rd floor & above", "7A" },
            { "4b_Markets, supermarkets, showrooms, jewellery and goldsmith shops, pawn shops and money changers", "5" },
            { "4b_Café, restaurants, dining areas, lounges, bars and pubs", "8" },
            { "4b_Banking halls/ Betting halls/ Places with public information or service counters (public areas)", "5" },
            { "5a_Art galleries", "6" },
            { "5a_Exhibition areas, museums", "6" },
            { "5a_Cinemas/ Theatres (Seating areas)", "7" },
            { "5a_Cinemas/ Theatres (Foyer areas)", "7" },
            { "5a_Dance floors", "6" },
            { "5a_Sports Stadia/ Indoor sports facilities (standing or removable seating)", "6" },
            { "5a_Sports Stadia/ Indoor sports facilities (fixed seating)", "6A" },
            { "5a_Sports Stadia/ Indoor sports facilities (bench seating)", "6A" },
            { "5a_Indoor sports facilities Sports / activity areas", "6" },
            { "5d_Public halls, assembly halls, conference halls (removable seating)/ Viewing galleries", "6" },
            { "5d_Public halls, assembly halls, conference halls (fixed seating)", "6" },
            { "5d_Religious institutions", "7B" },
            { "5d_Funeral parlours", "7C" },
            { "6a_Commercial Laundries/ Laboratories", "5" },
            { "6a_Factories / Workshops", "5" },
            { "6a_Commercial Kitchens", "5" },
            { "6b_Warehouses", "5" },
            { "6c_Storage, manufacturing of hazardous/ dangerous goods premises", "5" }
        };

        /// <summary>
        /// Maps classification to occupancy factor, keyed by the same strings as RegulationMap but
        /// not the same set. "Others" entries carry -1.0, and several classifications present in
        /// RegulationMap are absent here.
        /// </summary>
        private static readonly Dictionary<string, double> OccupancyFactorMap = new Dictionary<string, double>()
        {
            { "1a_Single family house up to three storeys high", 9.0 },
            { "1b_Flats with corridor or balcony access having five or more flats on each floor served by each staircase", 9.0 },
            { "1b_Flats not covered by the above", 9.0 },
            { "1c_Tenement houses", 3.0 },
            { "2_Boarding houses", 3.0 },
            { "2_Hostels, hotels, motels, Guesthouses", 9.0 },
            { "2_Dormitories", 9.0 },
            { "2_Others", -1.0 },
            { "3a_Others", -1.0 },
            { "4a_Offices/ Office staff rooms", 9.0 },
            { "4a_Offices Board rooms, conference rooms, function rooms", 9.0 },
            { "4a_Others", -1.0 },
            { "4b_Retail shops / Department Stores (including arcade and common areas) Basement, G/F, 1/F & 2/F", 3.0 },
            { "4b_Retail shops / Department Stores (including arcade and common areas) 3rd floor & above", 4.5 },
            { "4b_Markets, supermarkets, showrooms, jewellery and goldsmith shops, pawn shops and money changers", 15.0 },
            { "4b_Café, restaurants, dining areas, lounges, bars and pubs", 1.5 },
            { "4b_Banking halls/ Betting halls/ Places with public information or service counters (public areas)", 15.0 },
            { "4b_Others", -1.0 },
            { "5a_Art galleries", 2.0 },
            { "5a_Exhibition areas, museums", 2.0 },
            { "5a_Dance floors", 0.75 },
            { "5a_Sports Stadia/ Indoor sports facilities (standing or removable seating)", 0.5 },
            { "5a_Indoor sports facilities Sports / activity areas", 0.5 },
            { "5a_Others", -1.0 },
            { "5b_Others", -1.0 },
            { "5d_Public halls, assembly halls, conference halls (removable seating)/ Viewing galleries", 0.5 },
            { "5d_Religious institutions", 0.5 },
            { "5d_Funeral parlours", 0.5 },
            { "5d_Others", -1.0 },
            { "6a_Commercial Laundries/ Laboratories", 4.5 },
            { "6a_Factories / Workshops", 4.5 },
            { "6a_Commercial Kitchens", 4.5 },
            { "6a_Others", -1.0 },
            { "6b_Warehouses", 30.0 },
            { "6c_Storage, manufacturing of hazardous/ dangerous goods premises", 30.0 }
        };

        #endregion

    }
}
