/*
 * Static helpers convert lengths and areas between metric and imperial units using 0.3048 metres
 * per foot, so mmToFeet(304.8) is 1 and Feettomm reverses it. The constructor holds no state.
 */
namespace Phase2.Model.Calculation
{
    public class UnitConversion
    {
        public UnitConversion()
        {
        }

        #region Public Methods

     
        public static double mmToFeet(double mm)
        {
            return mm / 304.8;
        }

        public static double mToFeet(double m)
        {
            return m / 0.3048;
        }

        public static double Feettomm(double feet)
        {
            return feet * 304.8;
        }

       
        /// <summary>
        /// Converts square feet to square metres by applying the factor twice, so 100 gives
        /// 9.290304.
        /// </summary>
        public static double SqFeettom(double feet)
        {
            return feet * 0.3048 * 0.3048;
        }

        public static double FeettoM(double feet)
        {
            return feet * 0.3048 ;
        }
        public static double MTomm(double Input)
        {
            return Input * 1000;
        }
        public static double mmToM(double Input)
        {
            return Input/1000;
        }

        #endregion

    }
}
