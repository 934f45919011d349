/*
 * Builds an in-memory document from JSON exports that sit in the same folder as the workbook path
 * given on the command line, then hands it to one of two export commands. Levels are read first,
 * then areas, which a second pass attaches to levels by matching level index. Fittings come next.
 * Each fitting is sorted into a car-park, plumbing or other list, and non-car-park fittings are
 * tied to a room through zoneLinks.json and a map from area GUID to list position built while
 * reading areas.
 */
using Newtonsoft.Json;
using Phase2.Core.Commands;
using Phase2.Model;
using Phase2.Model.Levels;
using Phase2.Model.Report;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace Phase2
{
    class Program
    {

        static void Main(string[] args)
        {
            // args[0] is required and must be an integer. A value of 1 or 3 selects one of the
            // commands below; any other value builds the model and exports nothing.
            int type = int.Parse(args[0]);
            string configPath;
            // A second argument carries the workbook path as Base64 of its UTF-8 bytes, and the
            // decoded string is used as-is.
            if (args.Length > 1)
            {
                System.Text.Encoding encoding = System.Text.Encoding.GetEncoding("utf-8");
                configPath = encoding.GetString(Convert.FromBase64String(args[1]));
            }
            else
            {
                configPath = "D:\\123.xlsx";
            }
            // All JSON inputs are read from this directory. If any of the five files is missing,
            // File.ReadAllText throws and the program stops before any export.
            string dirPath = Path.GetDirectoryName(configPath);
            string areaTextJson = File.ReadAllText(dirPath + "/areas.json");
            string levelTextJson = File.ReadAllText(dirPath + "/levels.json");
            string globalTextJson = File.ReadAllText(dirPath + "/globals.json");

            List<Dictionary<string, object>> areaDicts = JsonConvert.DeserializeObject<List<Dictionary<string, object>>>(areaTextJson);
            List<Dictionary<string, object>> levelDicts = JsonConvert.DeserializeObject<List<Dictionary<string, object>>>(levelTextJson);
            Dictionary<string, object> globalDict = JsonConvert.DeserializeObject<Dictionary<string, object>>(globalTextJson);
            List<AreaObject> AreaObjs = new List<AreaObject>();
            List<Level> LevelObjs = new List<Level>();
            Dictionary<string, int> dictAreaObjIndex = new Dictionary<string, int>();
            // Keys missing from a level leave that field at its default. Present values are read
            // through ToString and parsed, so a non-numeric Elevation or levelIndex throws.
            for (int z=0;z<levelDicts.Count();z++)
            {
                Level level = new Level();
                var levelDict = levelDicts[z];
                level.allParams = levelDict;
                if(levelDict.ContainsKey("Name")) level.Name = levelDict["Name"].ToString();
                if (levelDict.ContainsKey("Elevation"))
                    level.Elevation = Double.Parse(levelDict["Elevation"].ToString());
                if (levelDict.ContainsKey("levelIndex"))
                    level.index = int.Parse(levelDict["levelIndex"].ToString());
                
                ////BUD-GBP-Common-Premises_Location
                if (levelDict.ContainsKey("BUD-GBP-Common-Premises_Location")) level.NameBUDGBPCommonPremisesLocation = levelDict["BUD-GBP-Common-Premises_Location"].ToString();
                // The flag is stored as text: 0 becomes "No" and any other integer becomes "Yes".
                if (levelDict.ContainsKey("BUD-GBP-Level-Invalid_Level")) level.NameBUDGBPLevelInvalidLevel = int.Parse(levelDict["BUD-GBP-Level-Invalid_Level"].ToString()) == 0 ? "No" : "Yes";
                if (levelDict.ContainsKey("BUD-GBP-Level-Roof_Over_highest_UFS")) level.NameBUDGBPLevelRoofOverhighestUFS = int.Parse(levelDict["BUD-GBP-Level-Roof_Over_highest_UFS"].ToString()) == 0 ? "No" : "Yes";
                LevelObjs.Add(level);
            }
            for (int i=0;i< areaDicts.Count(); i++)
            {
                AreaObject area = new AreaObject();
                area.allParams = areaDicts[i];
                area.Elevation = area.LookupParameter("Elevation").AsDouble();
                area.LevelName = area.LookupParameter("LevelName").AsString();
                area.Name = area.LookupParameter("Name").AsString();
                area.RoomArea = area.LookupParameter("RoomArea").AsDouble();
                area.ID = area.LookupParameter("ID").AsInteger();
                area.Id = area.LookupParameter("ID").AsInteger();
                area.UniqueId = area.LookupParameter("API_GUID").AsString();
                area.levelIndex = area.LookupParameter("levelIndex").AsInteger();
                // Every key, including those already read above, is passed on with its raw value
                // to SetTheValueBasedOnAttributeName.
                foreach (string key in area.allParams.Keys)
                {
                    AreaObject.SetTheValueBasedOnAttributeName(area, area.allParams[key], key);
                }
                // Maps each area's API_GUID to its position i. This equals the area's index in
                // AreaObjs because areas are appended in the same order. A repeated GUID makes Add
                // throw.
                dictAreaObjIndex.Add(area.LookupParameter("API_GUID").AsString(),i);
                AreaObjs.Add(area);
            }
            for (int i = 0; i < AreaObjs.Count(); i++)
            {
                AreaObjs[i].allParams = areaDicts[i];
                Regex regex = new Regex(@"^-?[0-9]+(?:\.[0-9]+)?$");
                // Trims elevations that print with more than six decimals by dropping the last two
                // digits of the decimal part, not by rounding. For example, 3.12345678 prints the
                // fraction "12345678" (8 digits), keeps the first 6 and becomes 3.123456. The text
                // comes from Double.ToString under the current culture, so a value shown with a
                // comma separator or in exponent form such as 1E-07 fails the checks and is left
                // as it is.
                if (AreaObjs[i].Elevation.ToString().Contains(".")&&regex.IsMatch(AreaObjs[i].Elevation.ToString()))
                {
                    string elevationText = AreaObjs[i].Elevation.ToString();
                    string[] elevationParts = elevationText.Split('.');
                    var decimals = elevationParts[1].Length;
                    if (decimals > 6)
                    {
                        elevationText = elevationParts[0] + "." + elevationParts[1].Substring(0, (decimals - 2));
                        AreaObjs[i].Elevation = Double.Parse(elevationText);
                    }
                }
                //获取楼层
                for(int j = 0; j < LevelObjs.Count(); j++)
                {
                    if(AreaObjs[i].levelIndex == LevelObjs[j].index)
                    {
                        AreaObjs[i].Level = LevelObjs[j];
                    }
                }
            }

            string gdlTextJson = File.ReadAllText(dirPath + "/gdls.json");
            List<Dictionary<string, object>> gdlDicts = JsonConvert.DeserializeObject<List<Dictionary<string, object>>>(gdlTextJson);
            string zoneLinksTextJson = File.ReadAllText(dirPath + "/zoneLinks.json");
            // zoneLinks.json maps a fitting's API_GUID to the API_GUID of the area it sits in.
            Dictionary<string, string> zoneLinksDicts = JsonConvert.DeserializeObject<Dictionary<string, string>>(zoneLinksTextJson);
            List<FamilyInstanceObj> PlmFamilyObjs = new List<FamilyInstanceObj>();
            List<FamilyInstanceObj> FurFamilyObjs = new List<FamilyInstanceObj>();
            List<FamilyInstanceObj> FurCarparkFamilyObjs = new List<FamilyInstanceObj>();
            foreach (var gdlDict in gdlDicts)
            {
                FamilyInstanceObj obj = new FamilyInstanceObj
                {
                    allParams = gdlDict
                };
                // Every entry must have a FamilyName, since Contains is called on it directly.
                string famName = obj.LookupParameter("FamilyName")?.AsString();
                obj.FamilyName = famName;
                // Names containing "PRK-" are tested first, so such an entry goes to the car-park
                // list even if it also contains "PLM-". Car-park entries get fewer fields and no
                // room link.
                if (famName.Contains("PRK-"))
                {
                    obj.Name = obj.LookupParameter("Name")?.AsString();
                    obj.Element_Id = obj.LookupParameter("ID").AsInteger();
                    obj.LevelName = obj.LookupParameter("LevelName")?.AsString();
                    obj.Level_Id = obj.LookupParameter("levelIndex").AsInteger();
                    obj.Symbol_Id = obj.LookupParameter("LibInd").AsInteger();
                    obj.Carpark_Carpark_Provision = obj.LookupParameter("BUD-GBP-Carpark-Carpark_Provision")?.AsString();
                    FurCarparkFamilyObjs.Add(obj);
                    continue;
                }
                obj.Name = obj.LookupParameter("Name")?.AsString();
                obj.Element_Id = obj.LookupParameter("ID").AsInteger();
                obj.LevelName = obj.LookupParameter("LevelName")?.AsString();
                obj.Level_Id = obj.LookupParameter("levelIndex").AsInteger();
                obj.Symbol_Id = obj.LookupParameter("LibInd").AsInteger();
                obj.IsLinkedFamily = true;
                obj.RevitLinkInstanceId = obj.LookupParameter("RevitLinkInstanceId").AsInteger();
                obj.Doc_SF_Zone = obj.LookupParameter("TitleName")?.AsString();
                // Room_Id stays 0 when the fitting has no zone link or its linked GUID is not
                // among the areas.
                obj.Room_Id = 0;
                // Uses two lookups: the fitting GUID to an area GUID through the zone links, then
                // that area GUID to a list position through dictAreaObjIndex.
                if (zoneLinksDicts.ContainsKey(obj.LookupParameter("API_GUID").AsString()))
                {
                    var roomGuid = zoneLinksDicts[obj.LookupParameter("API_GUID").AsString()];
                    if (dictAreaObjIndex.ContainsKey(roomGuid))
                    {
                        AreaObject aobj = AreaObjs[dictAreaObjIndex[roomGuid]];
                        obj.Room_Id = aobj.ID;
                        obj.RoomName = aobj.Name;
                        obj.Obj_SF_Zone = aobj.LookupParameter("BUD-GBP-SF-Zone")?.AsString();
                        obj.ToiltetType = aobj.LookupParameter("BUD-GBP-SF-Toilet_Type")?.AsString();
                    }
                }
                if(obj?.LookupParameter("Total Width")!= null)
                {
                    obj.BenchWidth = obj.LookupParameter("Total Width").AsDouble();
                }
                // Anything that is neither a car-park nor a "PLM-" family lands in FurFamilyObjs.
                if (famName.Contains("PLM-"))
                {
                    PlmFamilyObjs.Add(obj);
                }
                else
                { 
                    FurFamilyObjs.Add(obj);
                }
            }
            Document doc = new Document();
            doc.globalParams = globalDict;
            doc.areas = AreaObjs;
            doc.levels = LevelObjs;
            doc.plmSanFitfamilyInstanceObjs = PlmFamilyObjs;
            doc.furSanFitfamilyInstanceObjs = FurFamilyObjs;
            doc.AllCarparkFamiliesInstance = FurCarparkFamilyObjs;
            if (type == 1)
            {
                BDExportCommand command = new BDExportCommand();
                string message = "";
                // The full workbook path, not its directory, is handed to the command.
                command.Execute(doc, ref message, configPath);
            }
            else if (type == 3)
            {
                LandsDExportCommand command = new LandsDExportCommand();
                string message = "";
                command.Execute(doc, ref message, configPath);
            }
        }
    }
}
