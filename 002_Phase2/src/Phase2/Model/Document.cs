/*
 * Holds the loaded building model: areas, levels, global parameters, linked models, two sets of
 * sanitary fitting placements and car park placements. GetElement turns an area ID into a new
 * Element, copying the area's fields and then passing every parameter key and value to
 * AreaObject.SetTheValueBasedOnAttributeName; FamilyInstanceObj reaches it through the document
 * held by BDExportCommand.
 */
using Phase2.Core.Commands;
using Phase2.Model.Areas;
using Phase2.Model.Levels;
using Phase2.Model.Parameters;
using Phase2.Model.Report;
using System;
using System.Collections.Generic;
using System.Linq;

namespace Phase2.Model
{
    public class Document
    {
        public List<AreaObject> areas { get; set; }
        public List<Level> levels { get; set; }

        public Dictionary<string, object> globalParams { get; set; }
        public List<RvtLinkObj> rvtLinkObjs { get; set; }
        public List<FamilyInstanceObj> plmSanFitfamilyInstanceObjs { get; set; }

        public List<FamilyInstanceObj> furSanFitfamilyInstanceObjs { get; set; }
        public List<FamilyInstanceObj> AllCarparkFamiliesInstance { get; set; }
    
        public Element GetElement(int id)
        {

            Element element = null;
            // Linear scan where the first area with a matching ID wins, and null comes back when
            // none match or the list is empty.
            for (int i = 0;i< areas.Count(); i++)
            {
                if (areas[i].ID == id)
                {
                    element = new Element();

                    element.allParams = areas[i].allParams;
                    element.Elevation = areas[i].Elevation;
                    element.LevelName = areas[i].LevelName;
                    element.Name = areas[i].Name;
                    element.RoomArea = areas[i].RoomArea;
                    element.ID = areas[i].ID;
                    element.Id = areas[i].Id;
                    element.levelIndex = areas[i].levelIndex;

                    foreach(var key in areas[i].allParams.Keys)
                    {
                        // Runs after the direct field copies, once for each key in the area's
                        // parameter dictionary.
                        AreaObject.SetTheValueBasedOnAttributeName(element,areas[i].allParams[key], key);
                    }
                    return element;
                }
            }
            return element;
        }
    }
}
