/*
 * The result of an area's comfort check; MainViewModel picks the longest Message among areas.
 */
namespace Phase2.Model.Report
{
    public class ComfortableCheck
    {
        public string Message { get; set; }
    }
}
