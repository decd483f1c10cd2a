/*
 * Holds one set of billing-target master values, all as strings: name, postal code, two address
 * lines, the Tighten pair, title, country and customer code. The constructor calls Clear, so every
 * field starts as an empty string rather than null.
 */
namespace SalesInput
{
    public class BillingMasterData
    {
        public string BillingName;
        public string PostCode;
        public string Address1;
        public string Address2;
        public string Tighten1;
        public string Tighten2;
        public string Title;
        public string Country;
        public string CustomersCode;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public BillingMasterData()
        {
            this.Clear();
        }

        /// <summary>
        /// Calling Clear later puts an existing instance back into the same state as a newly
        /// constructed one.
        /// </summary>
        public void Clear()
        {
            this.BillingName = string.Empty;
           this.PostCode = string.Empty;
           this.Address1 = string.Empty;
           this.Address2 = string.Empty;
           this.Tighten1 = string.Empty;
           this.Tighten2 = string.Empty;
           this.Title = string.Empty;
           this.Country = string.Empty;
           this.CustomersCode = string.Empty;
        }

    }
}
