// Stands in for the Small Basic library's Primitive, written from the calls of 001_part: one value
// for numbers and text, read and shown the same way in any culture.
using System.Globalization;

namespace Microsoft.SmallBasic.Library
{
    /// <summary>
    /// Holds only a string, with numbers kept as invariant text. The library's Primitive can also
    /// hold an array; this one cannot.
    /// </summary>
    public struct Primitive
    {
        private readonly string text;

        private Primitive(string text)
        {
            this.text = text;
        }

        private string Text => text ?? "";

        private bool IsNumber(out double number) => double.TryParse(Text, NumberStyles.Float, CultureInfo.InvariantCulture, out number);

        internal double Number => IsNumber(out double number) ? number : 0;

        public static implicit operator Primitive(string text) => new Primitive(text);

        public static implicit operator Primitive(double number) => new Primitive(number.ToString(CultureInfo.InvariantCulture));

        private static Primitive Truth(bool value) => value ? "True" : "False";

        public static Primitive operator +(Primitive a, Primitive b) => a.IsNumber(out double x) && b.IsNumber(out double y) ? x + y : (Primitive)(a.Text + b.Text);

        public static Primitive operator -(Primitive a, Primitive b) => a.Number - b.Number;

        public static Primitive operator *(Primitive a, Primitive b) => a.Number * b.Number;

        public static Primitive operator /(Primitive a, Primitive b) => a.Number / b.Number;

        public static Primitive operator ==(Primitive a, Primitive b) => Truth(a.IsNumber(out double x) && b.IsNumber(out double y) ? x == y : a.Text == b.Text);

        public static Primitive operator !=(Primitive a, Primitive b) => Truth(!ConvertToBoolean(a == b));

        public static Primitive operator <(Primitive a, Primitive b) => Truth(a.Number < b.Number);

        public static Primitive operator <=(Primitive a, Primitive b) => Truth(a.Number <= b.Number);

        public static Primitive operator >(Primitive a, Primitive b) => Truth(a.Number > b.Number);

        public static Primitive operator >=(Primitive a, Primitive b) => Truth(a.Number >= b.Number);

        public static bool ConvertToBoolean(Primitive value) => value.Text == "True";

        public static Primitive op_And(Primitive a, Primitive b) => Truth(ConvertToBoolean(a) && ConvertToBoolean(b));

        public override string ToString() => Text;
    }
}
