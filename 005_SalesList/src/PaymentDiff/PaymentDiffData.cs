/*
 * Collects one billing party's planned payments and actual receipts from DataRows and flattens
 * them into a two-dimensional object array for output. add入金予定情報 and add入金情報 append rows to two
 * independent lists. getObjectData then sizes the array by the longer list through getMaxCount and
 * pairs the lists by index, with plans in columns 3 to 5 and receipts in columns 6 to 8.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace PaymentDiff
{
    /// <summary>
    /// 入金差異データを扱うデータ構造体
    /// </summary>
    public class PaymentDiffData
    {
        /// <summary>請求先no</summary>
        public int 請求先no;
        /// <summary>請求先名</summary>
        public string 請求先名;
        /// <summary>得意先名</summary>
        public string 得意先名;
        /// <summary>入金予定データ</summary>
        public List<PaymentPlans> plansDatas;
        /// <summary>入金情報データ</summary>
        public List<PaymentInformation> informationDatas;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        /// <param name="請求先no">請求先no</param>
        /// <param name="請求先名">請求先名</param>
        /// <param name="会社名">会社名</param>
        public PaymentDiffData(int 請求先no, string 請求先名, string 会社名)
        {
            // clear must run first because it creates the two lists and resets the header fields.
            // The arguments are assigned after it so that they are not wiped.
            clear();
            this.請求先no = 請求先no;
            this.請求先名 = 請求先名;
            this.得意先名 = 会社名;
        }

        /// <summary>
        /// 初期化処理
        /// </summary>
        public void clear()
        {
            請求先no = 0;
            請求先名 = string.Empty;
            得意先名 = string.Empty;
            plansDatas = new List<PaymentPlans>();
            informationDatas = new List<PaymentInformation>();
        }

        /// <summary>
        /// 入金情報追加処理
        /// </summary>
        /// <param name="addRow">追加行</param>
        public void add入金情報(DataRow addRow)
        {
            PaymentInformation information = new PaymentInformation();
            // This is an unboxing cast, so the column value must already be a boxed decimal. Any
            // other type throws InvalidCastException.
            information.入金金額 = (decimal)addRow["入金金額"];
            information.入金日 = Convert.ToDateTime(addRow["入金日"]);
            information.備考 = addRow["備考"].ToString();
            informationDatas.Add(information);
        }

        /// <summary>
        /// 入金予定情報追加処理
        /// </summary>
        /// <param name="addRow">追加行</param>
        public void add入金予定情報(DataRow addRow)
        {
            PaymentPlans plans = new PaymentPlans();
            plans.得意先名 = addRow["会社名"].ToString();
            plans.請求金額 = (decimal)addRow["請求金額"];
            plans.請求日 = Convert.ToDateTime(addRow["請求日"]);
            plans.入金予定日 = Convert.ToDateTime(addRow["入金予定日"]);
            plansDatas.Add(plans);
        }

        /// <summary>
        /// 最大件数取得処理
        /// </summary>
        /// <returns>入金予定と入金情報の多い方の件数</returns>
        public int getMaxCount()
        {
            int maxCount = 0;
            if (informationDatas.Count > plansDatas.Count)
            {
                maxCount = informationDatas.Count;
            }
            else
            {
                maxCount = plansDatas.Count;
            }
            return maxCount;
        }

        /// <summary>
        /// 基本データ設定処理
        /// </summary>
        /// <param name="targetData">設定先</param>
        private void setBaseData(ref object[,] targetData)
        {
            targetData[0, 0] = 請求先no;
            targetData[0, 1] = 請求先名;
            targetData[0, 2] = 得意先名;
        }

        /// <summary>
        /// 出力用データ取得処理
        /// </summary>
        /// <returns>出力用データ</returns>
        public object[,] getObjectData()
        {
            // For example, 2 plans and 3 receipts give a 3 by 9 array. Row 2 keeps null in columns
            // 2 to 5, and rows 1 and 2 keep null in columns 0 and 1. With both lists empty, the
            // array has zero rows and nothing is written.
            object[,] result = new object[getMaxCount(), 9];
            for (int i = 0; i < plansDatas.Count; i++)
            {
                PaymentPlans plans = plansDatas[i];
                if (i == 0)
                {
                    // The header columns 0 to 2 are written only into row 0. The next statement
                    // then overwrites column 2 with the plan's 得意先名.
                    setBaseData(ref result);
                }
                result[i, 2] = plans.得意先名;
                result[i, 3] = plans.請求金額;
                result[i, 4] = plans.請求日;
                result[i, 5] = plans.入金予定日;
            }
            for (int i = 0; i < informationDatas.Count; i++)
            {
                PaymentInformation information = informationDatas[i];
                if (i == 0)
                {
                    // Writing row 0's header again matters when plansDatas is empty, because the
                    // first loop never set it.
                    setBaseData(ref result);
                }
                result[i, 6] = information.入金日;
                result[i, 7] = information.入金金額;
                result[i, 8] = information.備考;
            }
            return result;
        }
    }
}
