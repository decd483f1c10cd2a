/*
 * Groups the detail rows of one slip with slip-level values such as slip number, dates, discount,
 * tax category, currency flag and exchange rate, and computes totals over those rows. Seven
 * methods return a total: each multiplies quantity by a price per row and subtracts Discount once
 * at the end. Four of them skip rows whose ValidFlag is "0", and only the three getTotalUnitPrice
 * variants pass each product through CommonConstantClass.getFraction with that row's Fraction. The
 * two void ...ForNewSlipNum methods instead sum only the rows that carry the highest ClaimNo and
 * store the result in TotalAmountForNewSlipNum or TotalAmountTaxForNewSlipNum, so those fields
 * hold current values only after their method has run.
 */
using CommonProcessLib;
using SalesInput;
using System;
using System.Collections.Generic;

namespace SalesList
{
    /// <summary>
    /// 売上リスト1行分のデータを複数持つ為のクラス
    /// </summary>
    public class SalesListDatas
    {
        // 売上リスト1行分のデータを複数格納する為のデータサイズ
        public List<SalesListData> data;

        //伝票番号
        public int SlipNum;

        // 伝票出力日
        public DateTime? DeliveryDate;

        /// <summary>請求日</summary>
        public DateTime? BillingDate;

        public string CustomerID;
        /// <summary>
        /// 稿チェック済フラグ(出力を行っているか)
        /// </summary>
        public bool isCheck;

        /// <summary>
        /// ディスカウント
        /// </summary>
        public int Discount;

        /// <summary>
        /// 税区分
        /// </summary>
        public int TaxCategory;

        /// <summary>
        /// 課税方式
        /// </summary>
        public int TaxationMethod;

        /// <summary>
        /// 消費税テーブルデータ
        /// </summary>
        public ConsumptionTaxTableData _consumptionTaxTableData;
  
        /// <summary>
        /// 請求Noごとの合計金額。
        /// </summary>
        public double TotalAmountForNewSlipNum;
        /// <summary>
        /// 請求Noごとの合計金額の税込計。
        /// </summary>
        public double TotalAmountTaxForNewSlipNum;

        /// <summary>
        /// 通貨フラグ
        /// </summary>
        public int CurrencyFlag;

        /// <summary>
        /// 為替レート
        /// </summary>
        public double? ExchangeRate;

        /// <summary>
        /// 送信状態
        /// </summary>
        public int SendStatus;

         public SalesListDatas()
        {
            this.Clear();
        }

        public void Clear()
        {
            // Clear replaces the list with a new empty one instead of emptying it, so a list
            // reference taken earlier keeps its rows.
            this.data = new List<SalesListData>();
            this.SlipNum = 0;
            this.CustomerID = string.Empty;
            this.isCheck = false;
            this.DeliveryDate = null;
            this.BillingDate = null;
            this.Discount = 0;
            this.TaxCategory = 0;
            this.TaxationMethod = 0;
            // A new ConsumptionTaxTableData is created in the same way. TotalAmountForNewSlipNum
            // and TotalAmountTaxForNewSlipNum are not touched here and keep their last computed
            // values.
            this._consumptionTaxTableData = new ConsumptionTaxTableData();
            this.CurrencyFlag = 0;
            this.ExchangeRate = null;
            this.SendStatus = 0;
        }

        /// <summary>
        /// Each row is copied through SalesListData.DeepCopy and the tax table through its own
        /// deepCopy, so editing the copy's rows leaves this instance unchanged. The two
        /// ...ForNewSlipNum totals are not copied and start at 0 on the copy.
        /// </summary>
        public SalesListDatas DeepCopy()
        {
            SalesListDatas rt = new SalesListDatas();
            foreach (var item in data)
            {
                rt.data.Add(item.DeepCopy());
            }
            rt.SlipNum = this.SlipNum;
            rt.isCheck = this.isCheck;
            rt.DeliveryDate = DeliveryDate;
            rt.BillingDate = BillingDate;
            rt.CustomerID = this.CustomerID;
            rt.Discount = this.Discount;
            rt.TaxCategory = this.TaxCategory;
            rt.TaxationMethod = this.TaxationMethod;
            rt._consumptionTaxTableData = this._consumptionTaxTableData.deepCopy();
            rt.SendStatus = this.SendStatus;
            rt.CurrencyFlag = this.CurrencyFlag;
            rt.ExchangeRate = this.ExchangeRate;
            return rt;
        }


        /// <summary>
        /// 請求Noごとの税抜合計金額取得
        /// </summary>
        /// <returns></returns>
        public double getTotalUnitPrice()
        {
            double rt = 0.0;
            foreach (var item in data)
            {
                // Example: rows (ValidFlag "1", quantity 2, price 100) and (ValidFlag "0",
                // quantity 5, price 100) with Discount 30 give getFraction(200, Fraction) minus
                // 30; the second row is skipped.
                if (!item.ValidFlag.Equals("0"))
                {
                    rt += CommonConstantClass.getFraction(item.Quantity * item.UnitPrice, item.Fraction);
                }
            }
            rt -= this.Discount;
            return rt;
        }

        /// <summary>
        /// 請求Noごとの外貨合計金額取得
        /// </summary>
        /// <returns></returns>
        public double getTotalUnitPriceDol()
        {
            double rt = 0.0;
            foreach (var item in data)
            {
                if (!item.ValidFlag.Equals("0"))
                {
                    // This uses UnitPriceDol where it is set and UnitPrice otherwise, whatever
                    // CurrencyFlag holds.
                    if (item.UnitPriceDol == null)
                    {
                        rt += CommonConstantClass.getFraction(item.Quantity * item.UnitPrice, item.Fraction);
                    }
                    else
                    {
                        rt += CommonConstantClass.getFraction(item.Quantity * item.UnitPriceDol.Value, item.Fraction);
                    }
                }
            }
            rt -= this.Discount;
            return rt;
        }


        /// <summary>
        /// 請求Noごとの税込合計金額取得
        /// </summary>
        /// <returns></returns>
        public double getTotalUnitPriceForTax()
        {
            double rt = 0.0;
            foreach (var item in data)
            {
                if (!item.ValidFlag.Equals("0"))
                {
                    // Same filter and per-row getFraction as getTotalUnitPrice, but with
                    // UnitPriceForTax; Discount is subtracted from the tax-inclusive sum as it
                    // stands.
                    rt += CommonConstantClass.getFraction(item.Quantity * item.UnitPriceForTax, item.Fraction);
                }
            }
            rt -= this.Discount;
            return rt;
        }

        /// <summary>
        /// 見積書なし請求書、及び見積ありの請求書を含め、検索した全明細の合計金額を出力する
        /// </summary>
        /// <returns></returns>
        public double getAllTotalUnitPriceForTax()
        {
            double rt = 0.0;
            foreach (var item in data)
            {
                // Every row counts here, including those with ValidFlag "0", and the products are
                // added without getFraction.
                rt += (item.Quantity * item.UnitPriceForTax);
            }
            rt -= this.Discount;
            return rt;
        }

        /// <summary>
        /// 請求Noの最大行の税込請求合計金額計算
        /// </summary>
        public void getTotalAmountTaxForNewSlipNum()
        {
            // -100 sits below the -1 used for an empty ClaimNo, so the first row starts the sum
            // even when its ClaimNo is empty; any row whose ClaimNo is lower than the highest seen
            // so far is ignored.
            int claimNoTemp = -100;
            
            double totalAmount = 0.0;
            double totalAmountTax;
            int fraction;
            int claimNo;

            // With TaxCategory 3, a higher ClaimNo restarts the sum and an equal one adds, so only
            // the rows with the highest ClaimNo are summed. Rounding happens once at the end with
            // the Fraction of the last row added. Example: ClaimNo 1, 2, 1, 2 sums the second and
            // fourth rows.
            if (this.TaxCategory == 3)
            {
                totalAmountTax = 0.0;
                fraction = 0;
                foreach (SalesListData item in this.data)
                {
                    claimNo = 0;
                    // A non-numeric ClaimNo makes int.Parse throw here; an empty one becomes -1.
                    if (!string.IsNullOrEmpty(item.ClaimNo))
                        claimNo = int.Parse(item.ClaimNo);
                    else
                        claimNo = -1;
                    //明細行の請求Noが現在の請求No以上の場合
                    if (claimNo >= claimNoTemp)
                    {
                        if (claimNo > claimNoTemp)
                            totalAmountTax = 0.0;
                        claimNoTemp = claimNo;

                        // This branch ignores CurrencyFlag and UnitPriceDol and always uses
                        // UnitPriceForTax; ValidFlag is not checked.
                        totalAmountTax += item.Quantity * item.UnitPriceForTax;
                        fraction = item.Fraction;
                    }
                }

                totalAmount = CommonConstantClass.getFraction(totalAmountTax, fraction);
            }
            else
            {
                // Outside TaxCategory 3 each row is passed through getFraction before it is added.
                // Example with CurrencyFlag 0: ClaimNo "1" (2 × 110), "2" (1 × 220) and "2" (3 ×
                // 55) give getFraction(220, f) + getFraction(165, f), and the ClaimNo 1 row is
                // dropped.
                foreach (SalesListData item in this.data)
                {
                    int temp = 0;
                    if (!string.IsNullOrEmpty(item.ClaimNo))
                        temp = int.Parse(item.ClaimNo);
                    else
                        temp = -1;

                    //明細行の請求Noが現在の請求Noより大きい場合
                    if (temp > claimNoTemp)
                    {
                        claimNoTemp = temp;

                        // CurrencyFlag 0 always uses UnitPriceForTax; any other value uses
                        // UnitPriceDol when it is set and falls back to UnitPriceForTax.
                        if (CurrencyFlag == 0)
                        {
                            // When a higher ClaimNo appears, the running total is replaced by this
                            // row's amount rather than added to.
                            totalAmount = CommonConstantClass.getFraction(item.Quantity * item.UnitPriceForTax, item.Fraction);

                        }
                        else
                        {
                            if (item.UnitPriceDol == null)
                            {
                                totalAmount = CommonConstantClass.getFraction(item.Quantity * item.UnitPriceForTax, item.Fraction);
                            }
                            else
                            {
                                totalAmount = CommonConstantClass.getFraction(item.Quantity * item.UnitPriceDol.Value, item.Fraction);
                            }

                        }

                    }
                    else if (temp == claimNoTemp)
                    {
                        if (CurrencyFlag == 0)
                        {
                            totalAmount += CommonConstantClass.getFraction(item.Quantity * item.UnitPriceForTax, item.Fraction);

                        }
                        else
                        {
                            if (item.UnitPriceDol == null)
                            {
                                totalAmount += CommonConstantClass.getFraction(item.Quantity * item.UnitPriceForTax, item.Fraction);
                            }
                            else
                            {
                                totalAmount += CommonConstantClass.getFraction(item.Quantity * item.UnitPriceDol.Value, item.Fraction);
                            }

                        }
                    }
                }
            }

           
            // Outside TaxCategory 3 an empty row list stores 0.
            this.TotalAmountTaxForNewSlipNum = totalAmount;
        }

        /// <summary>
        /// 請求Noの最大行の請求合計金額計算
        /// </summary>
        public void getTotalAmountForNewSlipNum()
        {
            // Uses the same highest-ClaimNo selection as getTotalAmountTaxForNewSlipNum, but with
            // tax-exclusive prices and no TaxCategory branch; ValidFlag is not checked.
            int claimNoTemp = -100;

            double rt = 0.0;
            int temp = 0;
            foreach (SalesListData item in this.data)
            {
                temp = 0;
                if (!string.IsNullOrEmpty(item.ClaimNo))
                    temp = int.Parse(item.ClaimNo);
                else
                    temp = -1;
                //明細行の請求Noが現在の請求Noより大きい場合
                if (temp > claimNoTemp)
                {
                    claimNoTemp = temp;

                    // Only with CurrencyFlag 0 does each row pass through getFraction. Otherwise
                    // the products are added unrounded, using UnitPriceDol when it is set and
                    // UnitPrice when it is not.
                    if (CurrencyFlag == 0)
                    {
                        rt = CommonConstantClass.getFraction(item.Quantity * item.UnitPrice, item.Fraction);
                    }
                    else
                    {
                        if (item.UnitPriceDol == null)
                        {
                            rt = item.Quantity * item.UnitPrice;
                        }
                        else
                        {
                            rt = item.Quantity * item.UnitPriceDol.Value;
                        }
                    }
                }
                else if (temp == claimNoTemp)
                {
                    if (CurrencyFlag == 0)
                    {
                        rt += CommonConstantClass.getFraction(item.Quantity * item.UnitPrice, item.Fraction);
                    }
                    else
                    {
                        if (item.UnitPriceDol == null)
                        {
                            rt += item.Quantity * item.UnitPrice;
                        }
                        else
                        {
                            rt += item.Quantity * item.UnitPriceDol.Value;
                        }
                    }

                }
            }

            this.TotalAmountForNewSlipNum = rt;
        }

        /// <summary>
        /// 見積番号ごとの請求合計金額取得
        /// </summary>
        /// <param name="ClaimNo"></param>
        /// <returns></returns>
        public double getTotalAmountForSlipNum(string ClaimNo)
        {
            double rt = 0.0;
            foreach (var item in data)
            {
                // Matching is exact string equality, so "01" does not match "1"; ValidFlag is not
                // checked and nothing is rounded. When no row matches, for example with a null
                // argument, the result is minus Discount, such as -30 for Discount 30.
                if (item.ClaimNo.Equals(ClaimNo))
                {
                    rt += item.Quantity * item.UnitPrice;
                }
            }

            rt -= this.Discount;
            return rt;
        }

        /// <summary>
        /// 見積書なし請求書、及び見積ありの請求書を含め、検索した全明細の請求合計金額を出力
        /// </summary>
        /// <returns></returns>
        public double getAllTotalAmount()
        {
            double rt = 0.0;
            foreach (var item in data)
            {
                // All rows count regardless of ValidFlag, and the products are not rounded.
                rt += item.Quantity * item.UnitPrice;
            }
            rt -= this.Discount;
            return rt;
        }

        /// <summary>
        /// 見積書なし請求書の請求書合計金額を出力
        /// </summary>
        /// <returns></returns>
        public double getTotalAmount()
        {
            double rt = 0.0;
            foreach (var item in data)
            {
                // The != operator compares string contents, so this filter is the same as the
                // Equals("0") checks above; unlike getTotalUnitPrice, the products are not passed
                // through getFraction.
                if (item.ValidFlag != "0")
                {
                    rt += item.Quantity * item.UnitPrice;
                }
            }
            rt -= this.Discount;
            return rt;
        }
    }
}
