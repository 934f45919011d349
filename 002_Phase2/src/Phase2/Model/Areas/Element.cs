/*
 * Adds nothing to AreaObject; its constructor only calls the base constructor.
 */
using Phase2.Model.Report;

namespace Phase2.Model.Areas
{
    public class Element : AreaObject
    {
        public Element() : base()
        {
        }

    }
}
