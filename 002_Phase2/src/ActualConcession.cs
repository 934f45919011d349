/*
 * Carries one double per concession category, each defaulting to 0.0, so a category that is never
 * set reads as zero rather than missing. The class has no methods; code that totals these areas
 * assigns the properties directly and reads them back.
 */
using Phase2.Model;

public class ActualConcession
{
    public double NonMandatoryPlantRoom{get; set;} = 0.0;
    public double NonMandatoryPipeDuct{get; set;} = 0.0;
    public double Chimney{get; set;} = 0.0;
    public double LiftShaft{get; set;} = 0.0;
    public double CoveredWalkwayTrellisHorizontalScreen{get; set;} = 0.0;
    public double WiderCorridor{get; set;} = 0.0;
    public double Balcony{get; set;} = 0.0;
    public double UtilityPlatform{get; set;} = 0.0;
    public double NonStructuralWall{get; set;} = 0.0;
    public double VoidoverEntrance{get; set;} = 0.0;
    public double ProjectionOver750mm{get; set;} = 0.0;
    public double CaretakerWatchmanOffice{get; set;} = 0.0;
    public double OwnerCorporationOffice{get; set;} = 0.0;
    public double CareTakerQuarter{get; set;} = 0.0;
    public double PrivateCarParkLUL{get; set;} = 0.0;
    public double VoidforDuplex{get; set;} = 0.0;
}
