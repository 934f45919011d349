/*
 * Wraps a single untyped value and reads it back as text, integer or double. Strings come back as
 * they are, while a non-string whose text is "0" or "1" is shown as "No" or "Yes". So the integer
 * 1 reads "Yes" but the string "1" stays "1".
 */
namespace Phase2.Model.Areas
{
    public class ElementParam
    {

        #region Properties

        public object Value { get; set; }


        #endregion

        public ElementParam()
        {
        }

        public ElementParam(object value)
        {
            Value = value;
        }
        public ElementParam(string value)
        {
            Value = value;
        }

        public string AsString()
        {
            if (Value == null)
                return "";
            if (Value.GetType() == typeof(string))
                return Value.ToString();
            else if (Value.ToString() == "0")
                return "No";
            else if (Value.ToString() == "1")
                return "Yes";
            else
                return Value.ToString();
        }

        /// <summary>
        /// Gives exactly the same result as AsString for every value.
        /// </summary>
        public string AsValueString()
        {
            if (Value == null)
                return "";
            if (Value.GetType() == typeof(string))
                return Value.ToString();
            else if (Value.ToString() == "0")
                return "No";
            else if (Value.ToString() == "1")
                return "Yes";
            else
                return Value.ToString();
        }

        public int AsInteger()
        {
            if (Value == null)
                return 0;
                // Parses the value's text, so a non-integral value such as 2.5, or non-numeric
                // text, throws FormatException. Only null gives 0.
                return int.Parse(Value.ToString());

        }

        public double AsDouble()
        {
            if (Value == null)
                return 0.0;
            // Parsing uses the current culture, so the decimal separator in the text must match
            // it.
            return double.Parse(Value.ToString());
        }
    }
}
