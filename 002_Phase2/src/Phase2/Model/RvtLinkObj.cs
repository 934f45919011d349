/*
 * Carries a linked model's name and id together with its SF zone and category values.
 */
namespace Phase2.Model
{
    public class RvtLinkObj
    {
        public string Name { get; set; }
        public string SF_Zone { get; set; }
        public string SF_Category { get; set; }
        public int Id { get; set; }
    }
}
