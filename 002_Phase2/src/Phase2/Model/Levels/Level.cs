/*
 * Describes one building level: its premises ID and location, parameter text stored under Display
 * names, height and storey figures, and a flat count. Values arrive in two ways.
 * SetTheValueBasedOnAttributeName writes a value into whichever property carries a matching
 * Display name, and ParameterNames supplies the two names used for premises data. LookupParameter
 * reads raw values from the allParams dictionary and always returns an ElementParam, falling back
 * to "0".
 */
using Phase2.Model.Areas;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Reflection;

namespace Phase2.Model.Levels
{
    public class Level 
    {
        public double NoofFlat { get; set; } = 1.0;
        public Level()
        {

        }
        private string _Name;

        

        private string _premisesID;
        private string _permiseLocation;

        /// <summary>
        /// The setter ignores null and empty strings, so once a location is set it can't be cleared
        /// this way and keeps its earlier value.
        /// </summary>
        [Display(Name = "BUD-GBP-UFA-Premises_Location")]
        public string PermiseLocation
        {
            get
            {
                return _permiseLocation;
            }
            set
            {
                if (value != null && value != string.Empty)
                {
                    _permiseLocation = value;
                }                    
            }
        }

        
        [Display(Name = "BUD-GBP-UFA-Premises_ID")]
        public string PremisesID
        {
            get
            {
                return _premisesID;
            }
            set
            {
                _premisesID = value;
            }
        }
        

        [Display(Name = "BUD-GBP-Level-Roof_Over_highest_UFS")]
        public string NameBUDGBPLevelRoofOverhighestUFS { get; set; }

        [Display(Name = "BUD-GBP-Level-Invalid_Level")]
        public string NameBUDGBPLevelInvalidLevel { get; set; }

        [Display(Name = "BUD-GBP-Common-Premises_Location")]
        public string NameBUDGBPCommonPremisesLocation { get; set; }

        [Display(Name = "BUD-GBP-Level-Building_Height_Restriction_under_OZP_Lease")]
        public string NameBUDGBPLevelBuildingHeightRestrictionunderOZPLease { get; set; }
        public double BldgHeightRestriction { get; set; }
        public double LevelOverHighestUFS { get; set; }
        public double NoofStory { get; set; }

        private double _flatCount;

        public string Name { get; set; }
        public int index { get; set; }

        public double Elevation;
        /// <summary>
        /// Elevation in metres, as the report getters compare it with street level.
        /// </summary>
        public double ProjectElevation => Phase2.Model.Calculation.UnitConversion.FeettoM(Elevation);


        /// <summary>
        /// The getter always computes the count from NoofFlat times NoofStory and never reads a
        /// stored field, so 4 flats over 10 storeys gives 40. NoofFlat defaults to 1.0, so by
        /// default the count equals NoofStory.
        /// </summary>
        public double FlatCount { 
            get
            {
                return NoofFlat * NoofStory;
            }
            set
            {
                _flatCount = NoofFlat * NoofStory;
            }
        }




        /// <summary>
        /// These strings match the Display names on PremisesID and PermiseLocation, so each can be
        /// passed to SetTheValueBasedOnAttributeName.
        /// </summary>
        public static List<string> ParameterNames()
        {
            return new List<string> { "BUD-GBP-UFA-Premises_ID", "BUD-GBP-UFA-Premises_Location" };
        }

        public static Level SetTheValueBasedOnAttributeName(Level aobj, object val, string attrName)
        {
            PropertyInfo[] properties = aobj.GetType().GetProperties();

            foreach (var propertyInfo in properties)
            {
                // Display(Name = ...) stores the name as its first named argument, so this
                // compares that string with attrName. Properties without attributes produce no
                // match and are skipped.
                var attribute = propertyInfo.CustomAttributes.Where(s => s.NamedArguments.FirstOrDefault().TypedValue.Value.ToString() == attrName);

                if (attribute.Any())
                {
                    // The value is converted to the property's own type, so for the string
                    // properties here any input is turned into its string form before it is
                    // assigned.
                    propertyInfo.SetValue(aobj, Convert.ChangeType(val, propertyInfo.PropertyType), null);
                }
            }

            return aobj;
        }

        public Dictionary<string, object> allParams { get; set; }


        /// <summary>
        /// A null header name and a name not found in allParams both give ElementParam("0"), so
        /// callers always get an object back.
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
    }
}
