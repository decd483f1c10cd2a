/*
 * Pairs a code string with a value string, both set by the constructor and not checked.
 */
namespace CommonProcessLib.Control.Data
{
    public class DataGridViewData
    {
        public string code;
        public string value;

        public DataGridViewData(string code, string value)
        {
            this.code = code;
            this.value = value;
        }
    }
}
