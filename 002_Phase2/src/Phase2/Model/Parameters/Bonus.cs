/*
 * Holds the bonus floor-area, plot-ratio and site-coverage values for a plan, each split into
 * overall, domestic and non-domestic figures, together with the exempted-area factors tied to
 * those bonuses; every value starts at 0.0, so anything not set reads as no bonus.
 */
namespace Phase2.Model.Parameters
{

    public class Bonus
    {

        public double BonusGFA {get; set;} = 0.0;
        public double BonusPlotRatio { get; set; } = 0.0;
        public double BonusPlotRatioNonDom { get; set; } = 0.0;
        public double BonusPlotRatioDom {get; set; } = 0.0;
        public double BonusSiteCoverage { get; set; } = 0.0;
        public double BonusSiteCoverinPercentage {get; set; } = 0.0;
        public double BonusSiteCoverageNonDom { get; set; } = 0.0;
        public double BonusSiteCoverinPercentageNonDom { get; set; } = 0.0;
        public double BonusSiteCoverageDom {get; set; } = 0.0;
        public double BonusSiteCoverinPercentageDom {get; set; } = 0.0;

        /// <summary>
        /// These four factors sit apart from the bonus amounts above and, like them, stay at 0.0
        /// until a caller assigns them.
        /// </summary>
        public double DomExemptedFactorAreaforBonusSiteCoverage {get; set; } = 0.0;
        public double NonDomExemptedFactorAreaforBonusSiteCoverage {get; set; } = 0.0;
        public double DomExemptedFactorBonusAreaforBonusGFA {get; set; } = 0.0;
        public double NonDomExemptedAreaFactorBonusforBonusGFA { get; set; } = 0.0;
    }
}
