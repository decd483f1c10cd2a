/*
 * Groups the sales lines that share one instruction number, together with the header values common
 * to them: customer and billing IDs, dates, tax settings, discount, memo and status flags. The
 * constructor calls Clear, so every instance starts with empty strings, null dates and statuses,
 * and a non-null salesListDatas list ready for SalesInputData items.
 */
using System;
using System.Collections.Generic;
using CommonClassLib;
using CommonClassLib.Types;
using CommonControlsLib.Controls;
using System.Windows.Forms;

using CommonProcessLib.Process;
using CommonClassLib.Accessor;
using CommonProcessLib.Types;
using SalesInput;

namespace SalesInput
{
    //----------------------------------------
    // 指示書番号単位の一覧データ構造クラス
    //----------------------------------------
    /// <summary>
    /// 売上一覧データを扱うデータ構造体
    /// </summary>
    public class InstructionsNumberData
    {
        /// <summary>得意先ID</summary>
        public string CustomerID;
        /// <summary>請求先ID</summary>
        public string BillingID;
        /// <summary>発行日</summary>
        public DateTime? DocumentDate;
        /// <summary>請求予定日</summary>
        public DateTime? BillingDate;
        /// <summary>入金予定日</summary>
        public DateTime? DatePayment;
        /// <summary>課税法</summary>
        public string TaxationMethod;
        /// <summary>消費税区分</summary>
        public string TaxCategory;
        /// <summary>営業担当</summary>
        public string SalesRepresentative;
        /// <summary>値引き</summary>
        public string Discount;
        /// <summary>備考</summary>
        public string Memo;
        /// <summary>指示書番号</summary>
        public string InstructionsNumber;
        /// <summary>請求済みであるか</summary>
        public int Billing;
        /// <summary>確定状態</summary>
        public int? RegistrationStatus;
        /// <summary>送信情報</summary>
        public int? sendStatus;
        /// <summary>売上一覧データ</summary>
        public List<SalesInputData> salesListDatas; 

        /// <summary>
        /// デフォルトコンストラクタ
        /// </summary>
        public InstructionsNumberData()
        {
            Clear();
        }

        /// <summary>
        /// 初期化処理
        /// </summary>
        public void Clear()
        {
            CustomerID = string.Empty;
            BillingID = string.Empty;
            // The three dates are nullable, so an unset date stays distinct from any real DateTime
            // value.
            DocumentDate = null;
            BillingDate = null;
            DatePayment = null;
            TaxationMethod = string.Empty;
            TaxCategory = string.Empty;
            SalesRepresentative = string.Empty;
            Discount = string.Empty;
            Memo = string.Empty;
            InstructionsNumber = string.Empty;
            // Billing is a plain int that starts at 0, whereas RegistrationStatus and sendStatus
            // start as null, so code reading them has to check HasValue.
            Billing = 0;
            RegistrationStatus = null;
            sendStatus = null;
            // Clear replaces the list instead of emptying it, so a list reference taken earlier
            // keeps its old items.
            salesListDatas = new List<SalesInputData>();
        }

    }
}
