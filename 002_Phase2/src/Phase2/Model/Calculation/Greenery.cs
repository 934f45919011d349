/*
 * The factor by which a greenery feature counts: 0 when the definition is not a greenery type or
 * the feature lies in neither the primary nor the non-primary zone, 0.5 for the types that count
 * at 50 % (Parameters.Greenery50Values), and 1 for every other greenery type.
 */
namespace Phase2.Model.Calculation
{
    public class Greenery
    {
        public double findFeatureFactor(string GreeneryDefinition, string PrimaryZone)
        {
            Phase2.Model.Parameters.Parameters Para = new Phase2.Model.Parameters.Parameters();
            if (!Para.GreeneryValues.Contains(GreeneryDefinition) || PrimaryZone == null
                || !(PrimaryZone.StartsWith(Para.GreeneryPrimaryZoneValue) || PrimaryZone.StartsWith(Para.GreeneryNonPrimaryZoneValue)))
                return 0;
            return Para.Greenery50Values.Contains(GreeneryDefinition) ? 0.5 : 1.0;
        }
    }
}
