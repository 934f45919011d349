/*
 * Describes one placed family instance with its zone, room, level and link identifiers and a raw
 * parameter dictionary. LookupParameter wraps one dictionary value in an ElementParam, and the
 * GetElement extension resolves an area element through the shared export document.
 */
using Phase2.Model.Areas;
using System.Collections.Generic;

namespace Phase2.Model
{
    public class FamilyInstanceObj
    {
        public string ToiltetType { get; set; } = string.Empty;
        public string Doc_SF_Zone { get; set; } = string.Empty;
        public string Obj_SF_Zone { get; set; } = string.Empty;
        public double BenchWidth { get; set; } = 0;
        public string RoomName { get; set; } = string.Empty;
        public string Carpark_Carpark_Provision { get; set; } = string.Empty;
        public string PermiseLocation { get; set; } = string.Empty;
        public FamilyInstanceObj()
        {
        }
        public Dictionary<string, object> allParams { get; set; }

        public ElementParam LookupParameter(string HeaderNames)
        {
            // A null or unknown header gives an ElementParam built from "0" rather than null, so
            // callers always receive an object; allParams itself must already be set.
            if(HeaderNames == null)
            {
                return new ElementParam("0");
            }
            if (!allParams.ContainsKey(HeaderNames))
                return new ElementParam("0");
            return new ElementParam(allParams[HeaderNames]);
        }
        public string Name { get; set; }
        public string FamilyName { get; set; }
        public int Element_Id { get; set; }
        public bool IsLinkedFamily { get; set; }
        public int Room_Id { get; set; }
        public int Level_Id { get; set; }
        public string LevelName { get; set; }
        public int Symbol_Id { get; set; }
        public int RevitLinkInstanceId { get; set; }
    }
    public static class ExtensionforFamilyInstanceObj
    {
        public static Element GetElement(this FamilyInstanceObj obj,int Id, int RevitLinkInstanceId)
        {
            // Only Id reaches the lookup, so the result is null whenever no area in the shared
            // document carries that ID.
            return Core.Commands.BDExportCommand.doc.GetElement(Id);
        }
    }
}
