/*
 * Holds the figures of one quote: customer, model, quantity, unit cost and amount. It can be reset
 * with Clear or duplicated with DeepCopy.
 */
namespace ProcessDirective.SubWindow
{
    public class QuoteDataReferenceData
    {
        public string CustomerName;
        public string ModelName;
        public int Quantity;
        public int UnitCost;
        public int Amount;

        public QuoteDataReferenceData()
        {
            this.Clear();
        }


        public void Clear()
        {
            this.CustomerName = string.Empty;
            this.ModelName = string.Empty;
            this.Quantity = 0;
            this.UnitCost = 0;
            this.Amount = 0;
        }

        /// <summary>
        /// Copies all five fields into a new instance. Amount is copied as stored, not recalculated
        /// from Quantity and UnitCost.
        /// </summary>
        public QuoteDataReferenceData DeepCopy()
        {
            QuoteDataReferenceData ma = new QuoteDataReferenceData();
            ma.CustomerName = this.CustomerName;
            ma.ModelName = this.ModelName;
            ma.Quantity = this.Quantity;
            ma.UnitCost = this.UnitCost;
            ma.Amount = this.Amount;

            return ma;
        }
    }
}
