/*
 * Holds one customer master registration record as public fields, with no behaviour beyond
 * resetting and copying them. The constructor calls Clear, so a new instance starts with every
 * string empty, every int zero and every nullable field null. DeepCopy builds a fresh instance and
 * copies each field across. Every field is a string, an int or a nullable value type, so the copy
 * shares nothing mutable with the source.
 */
using System;

namespace DatType.MasterCustomerReg
{
    /// <summary>
    /// マスター登録用情報クラス（データ保持用）
    /// </summary>
    public class MasterCustomerRegData
    {
        /// <summary>顧客インデックス</summary>
        public int Index;
        /// <summary>顧客ID</summary>
        public string CustomerCode;
        /// <summary>
        /// A numeric identifier kept beside the string CustomerCode; Clear sets it to 0 and
        /// DeepCopy copies it.
        /// </summary>
        public int CustomerID;
        /// <summary>顧客名称</summary>
        public string CustomerName;
        /// <summary>顧客住所１</summary>
        public string   Address1;
        /// <summary>顧客住所２</summary>
        public string   Address2;
        /// <summary>集計担当者名</summary>
        public string ResponsiblePartyName;
        /// <summary>部署</summary>
        public string   Department;
        /// <summary>備考</summary>
        public string   Remarks;
        /// <summary>顧客電話番号</summary>
        public string   Tel;
        /// <summary>顧客FAX番号</summary>
        public string   Fax;
        /// <summary>締日1</summary>
        public Nullable<int>   CutoffDate1;
        /// <summary>締日2</summary>
        public Nullable<int> CutoffDate2;
        /// <summary>回収月（日付取引先日付種類用）</summary>
        public Nullable<int> DateRecoveryMonths;
        /// <summary>回収日（日付取引先日付種類用）</summary>
        public Nullable<int> DateRecoveryDay;
        /// <summary>端数</summary>
        public Nullable<int>   Fraction;
        /// <summary>敬称</summary>
        public string Title;
        /// <summary>消費税計算方式区分</summary>
        public int TaxationMethod;
        /// <summary>課税区分</summary>
        public string TaxCategory;
        /// <summary>年間契約金額</summary>
        public Nullable<int> year;
        /// <summary>電算区分</summary>
        public string PrivateVoucher;
        /// <summary>取引先入力日</summary>
        public Nullable<System.DateTime> CustomerInputDate;
        /// <summary>取引先略式入力日</summary>
        public Nullable<System.DateTime> BillingInputDate;
        /// <summary>請求取引先区分</summary>
        public string BillingName;
        /// <summary>取引先区分</summary>
        public string TradeClassification;

        /// <summary>取引先区分セグメント</summary>
        public string CustomerSegments;

        //
        // コンストラクタ
        //
        public MasterCustomerRegData()
        {
            // Running Clear here sets the defaults, so no string field starts out null.
            Clear();
        }

        /// <summary>
        /// インスタンスをディープコピーします
        /// </summary>
        /// <returns></returns>
        public MasterCustomerRegData DeepCopy()
        {
            // The new instance's constructor has already cleared it, and every field is then
            // overwritten from this one.
            MasterCustomerRegData               vValue = new MasterCustomerRegData();

            vValue.Index                = this.Index;
            vValue.CustomerID           = this.CustomerID;
            // Strings are immutable, so copying the reference is enough for an independent copy.
            vValue.CustomerName         = this.CustomerName;
            vValue.Address1             = this.Address1;
            vValue.Address2             = this.Address2;
            vValue.ResponsiblePartyName = this.ResponsiblePartyName;
            vValue.Department           = this.Department;
            vValue.Remarks              = this.Remarks;
            vValue.Tel                  = this.Tel;
            // Nullable<int> and Nullable<DateTime> are value types, so each assignment copies the
            // value, including null.
            vValue.CutoffDate1          = this.CutoffDate1;
            vValue.CutoffDate2          = this.CutoffDate2;
            vValue.DateRecoveryMonths   = this.DateRecoveryMonths;
            vValue.DateRecoveryDay      = this.DateRecoveryDay;
            vValue.Fraction             = this.Fraction;
            vValue.CustomerCode         = this.CustomerCode;
            vValue.Fax                 = this.Fax;

            vValue.Title = this.Title;

            vValue.TaxationMethod = this.TaxationMethod;
            vValue.TaxCategory = this.TaxCategory;
            vValue.year = this.year;
            vValue.PrivateVoucher = this.PrivateVoucher;
            vValue.CustomerInputDate = this.CustomerInputDate;
            vValue.BillingInputDate = this.BillingInputDate;
            vValue.BillingName = this.BillingName;
            vValue.TradeClassification = this.TradeClassification;
            vValue.CustomerSegments = this.CustomerSegments;

            return vValue;
        }
        //
        // クリア
        //
        public void Clear()
        {
            // Clear can also reset an existing instance for reuse: strings become string.Empty
            // rather than null, and the int fields become 0.
            Index                   = 0;
            CustomerID              = 0;
            CustomerName            = string.Empty;
            Address1                = string.Empty;
            Address2                = string.Empty;
            ResponsiblePartyName    = string.Empty;
            Department              = string.Empty;
            Remarks                 = string.Empty;
            Tel                     = string.Empty;

            // Nullable fields go to null, which keeps an unset value apart from a stored 0; for
            // example, a CutoffDate1 of null differs from one of 0.
            CutoffDate1             = null;
            CutoffDate2 = null;
            DateRecoveryMonths = null;
            DateRecoveryDay = null;
            Fraction                = null;
            CustomerCode            = string.Empty;

            Fax                     = string.Empty;
            Title = string.Empty;

            // TaxationMethod is a plain int, so it resets to 0 rather than to null.
            TaxationMethod          = 0;
            TaxCategory = string.Empty;
            year = null;
            PrivateVoucher = string.Empty;
            CustomerInputDate = null;
            BillingInputDate = null;
            BillingName = string.Empty;
            TradeClassification = string.Empty;
            CustomerSegments = string.Empty;

        }
    }

}
