/*
 * Holders for export figures of MainViewModel: OPENSPACE is filled by OPENSPACECalculations;
 * ExFAR, ExTSE and GreeneryRep are the types of fields that MainViewModel declares and nothing fills.
 */
namespace Phase2.Model.Exports
{
    public class OPENSPACE
    {
        public double TOTAL_SITE_COVERAGE { get; set; }
        public double DomestcLS4 { get; set; }
        public double NonDomestcLS5 { get; set; }
        public double UFA_Residential_Others_Concession { get; set; }
        public double UFA_Non_Residential_Others_Concession { get; set; }
    }

    public class ExFAR
    {
    }

    public class ExTSE
    {
    }

    public class GreeneryRep
    {
    }
}
