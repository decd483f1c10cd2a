/*
 * Carries one sales input line as public fields, several of them nullable so an empty input stays
 * distinct from zero. The constructor resets every field through Clear, and DeepCopy gives a
 * separate instance with the same values.
 */
using System;

namespace SalesInput
{
    public class SalesInputData
    {
        public String MoreContent;
        public String ModelName;
        public Nullable<int> Quantity;
        public int Unit;
        public Nullable<double> UnitPrice;
        public Nullable<double> Amount;
        public String Remarks;
        public int SlipNum;
        public Nullable<int> MoreNum;
        public String ProcessName;
        public Nullable<int> ProcessDetailsNo;
        public String ProcessMoreName;
        public Nullable<int> EarningsID;
        public Nullable<int> SalesDetailsID;
        public string InstructionsNo;
        public Nullable<double> UnitPriceTax;
        public Nullable<double> UnitPriceDol;
        public bool isDelete;
        public Nullable<int> RevenueItemId;
        public String ProcessMemo;

        public SalesInputData()
        {
            this.Clear();
        }

        /// <summary>
        /// Nullable numbers go back to null, Unit and SlipNum go to 0, strings go to empty, and
        /// isDelete goes to false. A new field has to be added here and in DeepCopy, or it keeps
        /// its default value or is lost on copy.
        /// </summary>
        public void Clear()
        {
            this.MoreContent = string.Empty;
            this.ModelName = string.Empty;
            this.Quantity = null;
            this.Unit = 0;
            this.UnitPrice = null;
            this.Amount = null;
            this.Remarks = string.Empty;
            this.SlipNum = 0;
            this.MoreNum = null;
            this.ProcessName = string.Empty;
            this.ProcessDetailsNo = null;
            this.ProcessMoreName = string.Empty;
            this.EarningsID = null;
            this.InstructionsNo = string.Empty;
            this.SalesDetailsID = null;
            this.UnitPriceTax = null;
            this.UnitPriceDol = null;
            this.isDelete = false;
            this.RevenueItemId = null;
            this.ProcessMemo = string.Empty;
        }

        /// <summary>
        /// Every field is a string, a value type or a nullable value type, so a field-by-field
        /// assignment leaves no state that the copy shares and could change. The constructor's
        /// Clear runs first, and each assignment then overwrites its value.
        /// </summary>
        public SalesInputData DeepCopy()
        {
            SalesInputData ret = new SalesInputData();
            ret.MoreContent = this.MoreContent;
            ret.ModelName = this.ModelName;
            ret.Quantity = this.Quantity;
            ret.Unit = this.Unit;
            ret.UnitPrice = this.UnitPrice;
            ret.Amount = this.Amount;
            ret.Remarks = this.Remarks;
            ret.SlipNum = this.SlipNum;
            ret.MoreNum = this.MoreNum;
            ret.ProcessName = this.ProcessName;
            ret.ProcessDetailsNo = this.ProcessDetailsNo;
            ret.ProcessMoreName = this.ProcessMoreName;
            ret.EarningsID = this.EarningsID;
            ret.InstructionsNo = this.InstructionsNo;
            ret.SalesDetailsID = this.SalesDetailsID;
            ret.UnitPriceTax = this.UnitPriceTax;
            ret.UnitPriceDol = this.UnitPriceDol;
            ret.isDelete = this.isDelete;
            ret.RevenueItemId = this.RevenueItemId;
            ret.ProcessMemo = this.ProcessMemo;
            return ret;
        }
    }
}
