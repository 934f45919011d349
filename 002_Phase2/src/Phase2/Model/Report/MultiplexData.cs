/*
 * What AreaObject.BalsorUPsSameMultiplexNew finds for one concession area: the rooms (UFSs) of its
 * premises or multiplex, the concession areas that go with them, and the paired Bal/UP areas.
 */
using System.Collections.Generic;

namespace Phase2.Model.Report
{
    public class MultiplexData
    {
        public IEnumerable<AreaObject> UFSs { get; set; }
        public IEnumerable<AreaObject> ConcessionAObjs { get; set; }
        public IEnumerable<AreaObject> OtherBalUPAObjs { get; set; }
    }
}
