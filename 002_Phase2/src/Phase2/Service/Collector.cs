/*
 * Reads global parameter values from a Document as numbers or strings, returning 0.0 or an empty
 * string when the key is absent or the value is null or empty, and hands back the document's car
 * park placement list as is.
 */
using Phase2.Model;
using Phase2.Model.Report;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace Phase2.Service
{
    public class Collector
    {
        public Collector() { }
        public static double ReadNumericalGlobalParameterValue(Document doc, string parameterName)
        {
            if (!doc.globalParams.ContainsKey(parameterName)) return 0.0;
            var value = doc.globalParams[parameterName]?.ToString();
            if (value == null || value == "") return 0.0;
            // Non-blank text is parsed with the current culture, so text that is not a number
            // throws instead of defaulting to 0.0.
            return double.Parse(doc.globalParams[parameterName].ToString());
        }
        public static string ReadStringGlobalParameterValue(Document doc, string parameterName)
        {
            if (!doc.globalParams.ContainsKey(parameterName)) return "";
            var value = doc.globalParams[parameterName]?.ToString();
            if (value == null || value == "") value = "";
            return value;
        }
        public static List<FamilyInstanceObj> GetParkingFamilyinstance(Document doc)
        {
            return doc.AllCarparkFamiliesInstance;
        }
    }
}
