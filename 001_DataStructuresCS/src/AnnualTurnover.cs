/*
 * Holds one year's turnover amount together with its currency, which is required at construction.
 */
namespace DataStructuresCS
{
    public class AnnualTurnover
    {
        public AnnualTurnover(Currency i_Currency)
        {
            Prop_Currency = i_Currency;
        }
        public int Prop_Year { get; set; }
        public decimal Prop_Turnover { get; set; }
        public Currency Prop_Currency { get; set; }
    }
}
