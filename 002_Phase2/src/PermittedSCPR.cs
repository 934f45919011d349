/*
 * Looks up permitted figures for a building from a fixed table of height bands, then narrows them
 * to one site class. The constructor stores the height and class and runs two steps. PermitSCPR
 * fills all twelve per-class properties for the band the height falls in. GetClassOfSite then
 * copies the chosen class's four values into SC_D, SC_ND, PR_D and PR_ND, which are the results
 * callers read. The steps share state only through these properties, so they must run in that
 * order, and running both again after changing BldgHeight or ClassofSite refreshes the results.
 */
using Phase2.Model;

public class PermittedSCPR
{
    /// <summary>
    /// These are the results for the selected class. A value of 0.0 here means either that the
    /// class did not match "A", "B" or "C", or that the height was zero or less.
    /// </summary>
    public double SC_D { get; set; } = 0.0;
    public double SC_ND { get; set; } = 0.0;
    public double PR_D { get; set; } = 0.0;
    public double PR_ND { get; set; } = 0.0;
    /// <summary>
    /// Example: height 16.5 and class "B" fall in the band above 15 up to 18, which gives SC_D
    /// 67.0, PR_D 4.0, SC_ND 97.5 and PR_ND 5.8.
    /// </summary>
    public PermittedSCPR(double iBldgHeight, string iClassOfSite)
    {
        BldgHeight = iBldgHeight;
        ClassofSite = iClassOfSite;
        PermitSCPR();
        GetClassOfSite();
    }
    //Domestic
    public double SC_A_D { get; set; }
    public double SC_B_D { get; set; }
    public double SC_C_D { get; set; }
    //Non-Domestic
    public double SC_A_ND { get; set; }
    public double SC_B_ND { get; set; }
    public double SC_C_ND { get; set; }
    //Readily Dismantlable PR
    public double PR_A_D { get; set; }
    public double PR_B_D { get; set; }
    public double PR_C_D { get; set; }
    //Non-Dismantlable PR
    public double PR_A_ND { get; set; }
    public double PR_B_ND { get; set; }
    public double PR_C_ND { get; set; }
    public double BldgHeight { get; set; }
    public string ClassofSite { get; set; }
    /// <summary>
    /// Picks the first band whose upper bound is at least the height, testing bounds in rising
    /// order, so each bound is inclusive: exactly 15.0 uses the first band and 15.001 the second.
    /// Heights above 61.0 all share the last band. Each band sets every one of the twelve
    /// properties, so no value from an earlier call survives.
    /// </summary>
    public void PermitSCPR()
    {
        // A height of zero, a negative height or NaN fails this test and leaves all twelve
        // properties untouched. On a fresh object they stay at 0.0, so every result comes out
        // zero.
        if (BldgHeight > 0.0)
        {
            // In this band and the next three, the _ND values are the same for all three classes;
            // from the band up to 27.0 onward they differ by class.
            if (BldgHeight <= 15.000)
            {
                SC_A_D = 66.6;
                SC_B_D = 75.0;
                SC_C_D = 80.0;

                SC_A_ND = 100.0;
                SC_B_ND = 100.0;
                SC_C_ND = 100.0;

                PR_A_D = 3.3;
                PR_B_D = 3.75;
                PR_C_D = 4.0;

                PR_A_ND = 5.0;
                PR_B_ND = 5.0;
                PR_C_ND = 5.0;
            }
            else if (BldgHeight <= 18.000)
            {
                SC_A_D = 60.0;
                SC_B_D = 67.0;
                SC_C_D = 72.0;

                SC_A_ND = 97.5;
                SC_B_ND = 97.5;
                SC_C_ND = 97.5;

                PR_A_D = 3.6;
                PR_B_D = 4.0;
                PR_C_D = 4.3;

                PR_A_ND = 5.8;
                PR_B_ND = 5.8;
                PR_C_ND = 5.8;
            }
            else if (BldgHeight <= 21.000)
            {
                SC_A_D = 56.0;
                SC_B_D = 62.0;
                SC_C_D = 67.0;

                SC_A_ND = 95.0;
                SC_B_ND = 95.0;
                SC_C_ND = 95.0;

                PR_A_D = 3.9;
                PR_B_D = 4.3;
                PR_C_D = 4.7;

                PR_A_ND = 6.7;
                PR_B_ND = 6.7;
                PR_C_ND = 6.7;
            }
            else if (BldgHeight <= 24.000)
            {
                SC_A_D = 52.0;
                SC_B_D = 58.0;
                SC_C_D = 63.0;

                SC_A_ND = 92.0;
                SC_B_ND = 92.0;
                SC_C_ND = 92.0;

                PR_A_D = 4.2;
                PR_B_D = 4.6;
                PR_C_D = 5.0;

                PR_A_ND = 7.4;
                PR_B_ND = 7.4;
                PR_C_ND = 7.4;
            }
            else if (BldgHeight <= 27.000)
            {
                SC_A_D = 49.0;
                SC_B_D = 55.0;
                SC_C_D = 59.0;

                SC_A_ND = 89.0;
                SC_B_ND = 90.0;
                SC_C_ND = 90.0;

                PR_A_D = 4.4;
                PR_B_D = 4.9;
                PR_C_D = 5.3;

                PR_A_ND = 8.0;
                PR_B_ND = 8.1;
                PR_C_ND = 8.1;
            }
            else if (BldgHeight <= 30.000)
            {
                SC_A_D = 46.0;
                SC_B_D = 52.0;
                SC_C_D = 55.0;

                SC_A_ND = 85.0;
                SC_B_ND = 87.0;
                SC_C_ND = 88.0;

                PR_A_D = 4.6;
                PR_B_D = 5.2;
                PR_C_D = 5.5;

                PR_A_ND = 8.5;
                PR_B_ND = 8.7;
                PR_C_ND = 8.8;
            }
            else if (BldgHeight <= 36.000)
            {
                SC_A_D = 42.0;
                SC_B_D = 47.5;
                SC_C_D = 50.0;

                SC_A_ND = 80.0;
                SC_B_ND = 82.5;
                SC_C_ND = 85.0;

                PR_A_D = 5.0;
                PR_B_D = 5.7;
                PR_C_D = 6.0;

                PR_A_ND = 9.5;
                PR_B_ND = 9.9;
                PR_C_ND = 10.2;
            }
            else if (BldgHeight <= 43.000)
            {
                SC_A_D = 39.0;
                SC_B_D = 44.0;
                SC_C_D = 47.0;

                SC_A_ND = 75.0;
                SC_B_ND = 77.5;
                SC_C_ND = 80.0;

                PR_A_D = 5.4;
                PR_B_D = 6.1;
                PR_C_D = 6.5;

                PR_A_ND = 10.5;
                PR_B_ND = 10.8;
                PR_C_ND = 11.2;
            }
            else if (BldgHeight <= 49.000)
            {
                SC_A_D = 37.0;
                SC_B_D = 41.0;
                SC_C_D = 44.0;

                SC_A_ND = 69.0;
                SC_B_ND = 72.5;
                SC_C_ND = 75.0;

                PR_A_D = 5.9;
                PR_B_D = 6.5;
                PR_C_D = 7.0;

                PR_A_ND = 11.0;
                PR_B_ND = 11.6;
                PR_C_ND = 12.0;
            }
            else if (BldgHeight <= 55.000)
            {
                SC_A_D = 35.0;
                SC_B_D = 39.0;
                SC_C_D = 42.0;

                SC_A_ND = 64.0;
                SC_B_ND = 67.5;
                SC_C_ND = 70.0;

                PR_A_D = 6.3;
                PR_B_D = 7.0;
                PR_C_D = 7.5;

                PR_A_ND = 11.5;
                PR_B_ND = 12.1;
                PR_C_ND = 12.6;
            }
            else if (BldgHeight <= 61.000)
            {
                SC_A_D = 34.0;
                SC_B_D = 38.0;
                SC_C_D = 41.0;

                SC_A_ND = 60.0;
                SC_B_ND = 62.5;
                SC_C_ND = 65.0;

                PR_A_D = 6.8;
                PR_B_D = 7.6;
                PR_C_D = 8.0;

                PR_A_ND = 12.2;
                PR_B_ND = 12.5;
                PR_C_ND = 13.0;
            }
            else
            {
                // The _ND site-coverage values here equal those of the band up to 61.0, while all
                // the plot-ratio values still rise.
                SC_A_D = 33.33;
                SC_B_D = 37.5;
                SC_C_D = 40.0;

                SC_A_ND = 60.0;
                SC_B_ND = 62.5;
                SC_C_ND = 65.0;

                PR_A_D = 8.0;
                PR_B_D = 9.0;
                PR_C_D = 10.0;

                PR_A_ND = 15.0;
                PR_B_ND = 15.0;
                PR_C_ND = 15.0;
            }
        }
    }
    /// <summary>
    /// Compares ClassofSite with exact, case-sensitive equality. So "a", " A" or null match
    /// nothing, and the four results keep their previous values, which are 0.0 on a fresh object.
    /// It only copies values, so it yields band figures only after PermitSCPR has run.
    /// </summary>
    public void GetClassOfSite()
    {
        if (ClassofSite == "A")
        {
            SC_D = SC_A_D;

            PR_D = PR_A_D;

            SC_ND = SC_A_ND;

            PR_ND = PR_A_ND;
        }
        else if (ClassofSite == "B")
        {
            SC_D = SC_B_D;

            PR_D = PR_B_D;

            SC_ND = SC_B_ND;

            PR_ND = PR_B_ND;
        }
        else if (ClassofSite == "C")
        {
            SC_D = SC_C_D;

            PR_D = PR_C_D;

            SC_ND = SC_C_ND;

            PR_ND = PR_C_ND;
        }
    }
}
