/*
 * Answers MainViewModel's questions about the loaded areas: which levels carry GFA areas, and
 * which concession is the above-ground car park. Para is set when the view-model is made.
 */
using Phase2.Model.Levels;
using Phase2.Model.Report;
using System.Collections.Generic;
using System.Linq;

namespace Phase2.Utilities
{
    public class TranslateHelper
    {
        public static TranslateHelper Para { get; set; }

        private readonly IEnumerable<AreaObject> areas;
        private readonly Phase2.Model.Parameters.Parameters para = new Phase2.Model.Parameters.Parameters();

        public TranslateHelper(IEnumerable<AreaObject> areas)
        {
            this.areas = areas;
        }

        /// <summary>
        /// Above-ground car parks are the ones disregarded at 50 %.
        /// </summary>
        public string CarparkAboveGround => para.Concession01Carpark50PercentValue;

        /// <summary>
        /// Distinct levels of the areas whose GFA_Definition is domestic or non-domestic GFA.
        /// </summary>
        public IEnumerable<Level> GetListofLevelswithGFAAreaObject()
        {
            return AreaObject.GetLevelwAObj(areas.Where(a => a.Level != null
                && (para.DomGFAvalues.Contains(a.GFA_Definition) || para.NonDomGFAvalues.Contains(a.GFA_Definition))));
        }
    }
}
