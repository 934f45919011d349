/*
 * Holds six numeric figures, all starting at zero, with no behaviour of its own; callers fill and
 * read them.
 */
using Phase2.Model;

public class ActualSCPR
{
    public double SC_D_Over15mInPercentage { get; set; } = 0.0;
    public double SC_ND_Over15mInPercentage { get; set; } = 0.0;
    public double GFA_D { get; set; } = 0.0;
    public double GFA_ND { get; set; } = 0.0;
    public double SC_D_Over15mInArea { get; set; } = 0.0;
    public double SC_ND_Over15mInArea { get; set; } = 0.0;
}
