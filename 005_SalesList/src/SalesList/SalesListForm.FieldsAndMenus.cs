/*
 * Holds the sales list form's printing layout constants, shared state and input handlers. The
 * invoice export reads the state maps: it takes the checked slips from _SalesListDatas, clears and
 * then relies on _billingMasterData, and stores the item master in _DetailDatas.
 * setSearchPatternData loads a saved search pattern into the form. It turns each date rule into a
 * concrete date relative to now, and maps code strings onto the filter radio buttons. The
 * remaining handlers open the sales input from the grid, make Enter act like Tab, open the report
 * menu and save user settings on close.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using CommonClassLib.Types;
using CommonControlsLib.Controls;
using CommonProcessLib.Process;
using CommonProcessLib.Types;
using PayMaster.Properties;

namespace SalesList
{
    public partial class SalesListForm : Form
    {
        /// <summary>
        /// 売上一覧で選択していた行を記録しておくセパレータ文字列
        /// </summary>
        private static string SalesListDatasKeyFormat = "{0},{1}";

        /// <summary>
        /// The doubled backslash is a single backslash in the string, so 1234567 formats as a
        /// backslash, a space and "1,234,567", with no decimals.
        /// </summary>
        private const string EN_FORMAT = "\\ {0:#,0}";
        /// <summary>
        /// Always two decimals with thousands separators, so 1234.5 formats as "$ 1,234.50".
        /// </summary>
        private const string DOLLAR_FORMAT = "$ {0:#,0.00}";
        /// <summary>
        /// The invoice export treats both null and an empty map as having nothing to print. It
        /// reads each entry's isCheck to find the slips to include.
        /// </summary>
        private System.Collections.Generic.Dictionary<string, SalesListDatas> _SalesListDatas;
        private SalesListDataForTerms _searchData;
        /// <summary>
        /// The invoice export sets this to null at its start and later reads PostCode, Address1,
        /// Address2, BillingName, Title, Country and Tighten1 from it. It must be filled again
        /// before the address block is written.
        /// </summary>
        private SalesInput.BillingMasterData _billingMasterData;
        /// <summary>
        /// _DetailDatas is replaced with the result of db.Select売上項目マスター() on each invoice export.
        /// </summary>
        private System.Data.DataRowCollection _DetailDatas, _単位データ;
        private System.Collections.Generic.Dictionary<int, SalesListTableSearchPattern> _SalesListTableSearchPatterns;

        /// <summary>
        /// 消費税文言が書かれる列
        /// </summary>
        private static int taxWordingColIndex = 63;
        
        /// <summary>
        /// 消費税文言が書かれる1stページのセル行数
        /// </summary>
        private static int taxWording1stRowIndex = 41;

        /// <summary>
        /// 消費税文言が書かれる2ndページのセル行数
        /// </summary>
        private static int taxWording2ndRowIndex = 31;

        /// <summary>
        /// 納品書発行納品日X位置
        /// </summary>
        private static int InvoicePrintingDeliveryDatePosX = 3;

        /// <summary>
        /// 納品書発行請求書番号X位置
        /// </summary>
        private static int InvoicePrintingInvoiceNumberPosX = 9;

        /// <summary>
        /// 納品書発行モデル名X位置
        /// </summary>
        private static int InvoicePrintingModelNamePosX = 17;

        /// <summary>
        /// 納品書発行数量X位置
        /// </summary>
        private static int InvoicePrintingQuantityPosX = 40;

        /// <summary>
        /// 納品書発行ユニットX位置
        /// </summary>
        private static int InvoicePrintingUnitX = 44;

        /// <summary>
        /// 納品書発行単価X位置
        /// </summary>
        private static int InvoicePrintingUnitPriceX = 47;

        /// <summary>
        /// 納品書発行金額X位置
        /// </summary>
        private static int InvoicePrintingAmountX = 57;

        /// <summary>
        /// 納品書発行備考X位置
        /// </summary>
        private static int InvoicePrintingRemarksX = 67;

        /// <summary>
        /// 納品書発行データ入力の開始行
        /// </summary>
        private static int InvoicePrintingStartRow = 18;

        /// <summary>
        /// 納品書発行データ入力の開始行
        /// </summary>
        private static int InvoicePrintingStartRow2nd = 2;

        /// <summary>
        /// 納品書発行データ入力の最終行数1stページ
        /// </summary>
        private static int RowMax1st = 21;

        /// <summary>
        /// 納品書発行データ入力の最終行数2ndページ
        /// </summary>
        private static int RowMax2nd = 27;

        /// <summary>
        /// 納品書発行データ入力の開始位置Y
        /// </summary>
        private static int InvoicePrintingStartPosY = 18;
        
        /// <summary>
        /// 納品書発行データ合計金額部分の行番号1stページ
        /// </summary>
        private static int TotalRow1st = 39;

        /// <summary>
        /// 納品書発行データ合計金額部分の行番号2ndページ
        /// </summary>
        private static int TotalRow2nd = 29;

        /// <summary>
        /// 納品書発行データ合計金額部分の列番号(tax)
        /// </summary>
        private static int TotalTaxCol = 40;

        /// <summary>
        /// 納品書発行データ合計金額部分の列番号
        /// </summary>
        private static int AmountCol = 53;

        /// <summary>
        /// 納品書発行データ合計金額部分の列番号
        /// </summary>
        private static int TotalAmountCol = 66;
        
        /// <summary>
        /// 納品書発行データ値引き部分の行番号1stページ
        /// </summary>
        private static int DiscountRow1st = TotalRow1st - 1;

        /// <summary>
        /// 納品書発行データ値引き部分の行番号2ndページ
        /// </summary>
        private static int DiscountRow2st = TotalRow2nd - 1;

        /// <summary>
        /// 納品書印刷納品先入力列
        /// </summary>
        private static int AddressCol = 6;

        /// <summary>
        /// 納品書印刷請求番号
        /// </summary>
        private static int BillNumCol = 45;

        /// <summary>
        /// 納品書印刷御請求タイトル部分の列番号(tax)
        /// </summary>
        private static int TightenCol = 54;

        /// <summary>
        /// 納品書印刷請求日列
        /// </summary>
        private static int ClaimDateCol = 61;

        /// <summary>
        /// 納品書印刷得意先コード列
        /// </summary>
        private static int CustomersCodeCol = 70;

        /// <summary>
        /// 納品書発行御請求タイトル部分の列番号
        /// </summary>
        private static int TitleAmountCol = 3;

        /// <summary>
        /// 納品書発行御請求タイトル部分の列番号(tax)
        /// </summary>
        private static int TitleTaxCol = 12;
        
        /// <summary>
        /// 納品書発行御請求タイトル部分の列番号
        /// </summary>
        private static int TitleClaimCol = 21;

        /// <summary>
        /// 納品書印刷テンプレート名
        /// </summary>
        private static string INVOICE_EN_FileTemplateName = "請求書テンプレート.xls";

        /// <summary>
        /// 納品書印刷テンプレート名(外貨用)
        /// </summary>
        private static string INVOICE_DOL_FileTemplateName = "請求書テンプレート_English.xls";

        /// <summary>
        /// 一覧印刷開始位置X
        /// </summary>
        private static int ListPrintingStartPosX = 2;

        /// <summary>
        /// 一覧印刷開始位置Y
        /// </summary>
        private static int ListPrintingStartPosY = 10;

        #region データ部

        /// <summary>
        /// Each of the six date pickers follows the same rule. A non-null offset (加減値) moves today
        /// by that many days and ignores the month and day values. Otherwise the month value shifts
        /// today by whole months, and then the day value pins the day. Example: with today
        /// 2024-03-15, month -1 and day 31, the shift gives 2024-02-15, and the day is clamped to
        /// 2024-02-29.
        /// </summary>
        private void setSearchPatternData(SalesListTableSearchPattern data)
        {
            CustomDateTimePicker targetDate = dtp_StartDocumentDate;
            // The picker is cleared first, so a pattern with all three values null leaves the date
            // empty instead of keeping the previous search's date.
            targetDate.Value = null;

            if (data.納品書発行日開始加減値 != null || data.納品書発行日開始月 != null || data.納品書発行日開始日 != null)
            {
                // This starting value is what lets the later .Value.Value reads succeed. Every
                // branch below runs only when one of the three values checked here is non-null.
                targetDate.Value = DateTime.Now;
            }
            if (data.納品書発行日開始加減値 == null)
            {
                if (data.納品書発行日開始月 != null)
                {
                    targetDate.Value = targetDate.Value.Value.AddMonths((int)data.納品書発行日開始月);
                }
                if (data.納品書発行日開始日 != null)
                {
                    // A day of 0 sets the picker to the current date and time, which discards the
                    // month shift applied just above.
                    setCustomDateTimePickerDay(targetDate, (int)data.納品書発行日開始日);
                }
            }
            else
            {
                // The offset is counted in days and may be negative. Example: -7 gives the date a
                // week before now.
                targetDate.Value = targetDate.Value.Value.AddDays((double)data.納品書発行日開始加減値);
            }

            // The same rule follows for the end document date, then the start and end cutoff
            // dates, then the start and end recovery dates, each using its own three pattern
            // values.
            targetDate = dtp_EndDocumentDate;
            targetDate.Value = null;

            if (data.納品書発行日終了加減値 != null || data.納品書発行日終了月 != null || data.納品書発行日終了日 != null)
            {
                targetDate.Value = DateTime.Now;
            }
            if (data.納品書発行日終了加減値 == null)
            {
                if (data.納品書発行日終了月 != null)
                {
                    targetDate.Value = targetDate.Value.Value.AddMonths((int)data.納品書発行日終了月);
                }
                if (data.納品書発行日終了日 != null)
                {
                    setCustomDateTimePickerDay(targetDate, (int)data.納品書発行日終了日);
                }
            }
            else
            {
                targetDate.Value = targetDate.Value.Value.AddDays((double)data.納品書発行日終了加減値);
            }

            targetDate = dtp_StartCutoffDate;
            targetDate.Value = null;

            if (data.請求予定日開始加減値 != null || data.請求予定日開始月 != null || data.請求予定日開始日 != null)
            {
                targetDate.Value = DateTime.Now;
            }
            if (data.請求予定日開始加減値 == null)
            {
                if (data.請求予定日開始月 != null)
                {
                    targetDate.Value = targetDate.Value.Value.AddMonths((int)data.請求予定日開始月);
                }
                if (data.請求予定日開始日 != null)
                {
                    setCustomDateTimePickerDay(targetDate, (int)data.請求予定日開始日);
                }
            }
            else
            {
                targetDate.Value = targetDate.Value.Value.AddDays((double)data.請求予定日開始加減値);
            }

            targetDate = dtp_EndCutoffDate;
            targetDate.Value = null;

            if (data.請求予定日終了加減値 != null || data.請求予定日終了月 != null || data.請求予定日終了日 != null)
            {
                targetDate.Value = DateTime.Now;
            }
            if (data.請求予定日終了加減値 == null)
            {
                if (data.請求予定日終了月 != null)
                {
                    targetDate.Value = targetDate.Value.Value.AddMonths((int)data.請求予定日終了月);
                }
                if (data.請求予定日終了日 != null)
                {
                    setCustomDateTimePickerDay(targetDate, (int)data.請求予定日終了日);
                }
            }
            else
            {
                targetDate.Value = targetDate.Value.Value.AddDays((double)data.請求予定日終了加減値);
            }

            targetDate = dtp_StartDateRecovery;
            targetDate.Value = null;

            if (data.入金予定日開始加減値 != null || data.入金予定日開始月 != null || data.入金予定日開始日 != null)
            {
                targetDate.Value = DateTime.Now;
            }
            if (data.入金予定日開始加減値 == null)
            {
                if (data.入金予定日開始月 != null)
                {
                    targetDate.Value = targetDate.Value.Value.AddMonths((int)data.入金予定日開始月);
                }
                if (data.入金予定日開始日 != null)
                {
                    setCustomDateTimePickerDay(targetDate, (int)data.入金予定日開始日);
                }
            }
            else
            {
                targetDate.Value = targetDate.Value.Value.AddDays((double)data.入金予定日開始加減値);
            }

            targetDate = dtp_EndDateRecovery;
            targetDate.Value = null;

            if (data.入金予定日終了加減値 != null || data.入金予定日終了月 != null || data.入金予定日終了日 != null)
            {
                targetDate.Value = DateTime.Now;
            }
            if (data.入金予定日終了加減値 == null)
            {
                if (data.入金予定日終了月 != null)
                {
                    targetDate.Value = targetDate.Value.Value.AddMonths((int)data.入金予定日終了月);
                }
                if (data.入金予定日終了日 != null)
                {
                    setCustomDateTimePickerDay(targetDate, (int)data.入金予定日終了日);
                }
            }
            else
            {
                targetDate.Value = targetDate.Value.Value.AddDays((double)data.入金予定日終了加減値);
            }
            // A null slip number leaves the text box unchanged rather than clearing it, unlike the
            // estimate and instruction numbers, which are always assigned.
            if (data.納品書no != null)
            {
                txb_SlipNum.Text = data.納品書no.Value.ToString();
            }
            txb_EstimatedNum.Text = data.見積番号;
            if (data.請求先 != null)
            {
                // The billing code is passed to the combo as its string form.
                cmb_CustomersData.ItemSelect(data.請求先.Value.ToString());
            }
            txb_InstructionsNo.Text = data.指示書番号;
            tbx_InvoiceNumber.Text = data.請求書番号.ToString();

            // The status fields are compared as strings "0", "1" and "2". Any other code leaves
            // all three radio buttons as they were.
            if (data.納品書発行状態.Equals("0"))
            {
                rdb_Confirm.Checked = true;
            }
            else if (data.納品書発行状態.Equals("1"))
            {
                rdb_Interim.Checked = true;
            }
            else if (data.納品書発行状態.Equals("2"))
            {
                rdb_All.Checked = true;
            }

            if (data.請求書発行.Equals("0"))
            {
                rdb_Pre.Checked = true;
            }
            else if (data.請求書発行.Equals("1"))
            {
                rdb_Not.Checked = true;
            }
            else if (data.請求書発行.Equals("2"))
            {
                rdb_All2.Checked = true;
            }
            // Only two codes exist here. "0" means include deleted rows and "1" means exclude
            // them.
            if (data.削除済みを含める.Equals("0"))
            {
                rbd_DeleteInclude.Checked = true;
            }
            else if (data.削除済みを含める.Equals("1"))
            {
                rbd_DeleteNotInclude.Checked = true;
            }

            if (data.専用伝票.Equals("0"))
            {
                rdb_PrivateVoucher.Checked = true;
            }
            else if (data.専用伝票.Equals("1"))
            {
                rdb_NoPrivateVoucher.Checked = true;
            }
            else if (data.専用伝票.Equals("2"))
            {
                rdb_AllPrivateVoucher.Checked = true;
            }

            // "0" selects yen and "1" selects dollars. The invoice export uses the same 0/non-0
            // split on each slip's CurrencyFlag.
            if (data.通貨.Equals("0"))
            {
                rbn_CurrencyEn.Checked = true;
            }
            else if (data.通貨.Equals("1"))
            {
                rbn_CurrencyDol.Checked = true;
            }
        }
        #endregion

        #region カスタムイベントハンドラ

        /// <summary>
        /// 対象日付コントロールの日付を設定処理
        /// </summary>
        /// <param name="picker">対象日付</param>
        /// <param name="setDay">日</param>
        private void setCustomDateTimePickerDay(CustomDateTimePicker picker, int setDay)
        {
            // The picker must already hold a date. setSearchPatternData guarantees this by setting
            // it to now before calling.
            DateTime dateVal = picker.Value.Value;
            // Used to clamp the requested day. Example: asking for day 31 in April gives day 30,
            // because April has 30 days.
            int maxday = DateTime.DaysInMonth(dateVal.Year, dateVal.Month);
            if (setDay == 0)
            {
                // Day 0 is a special value that resets the date to the current moment, time of day
                // included. It does not mean the last day of the month.
                dateVal = DateTime.Now;
            }
            else if (maxday < setDay)
            {
                dateVal = new DateTime(dateVal.Year, dateVal.Month, maxday);
            }
            else
            {
                // The time of day is dropped here and in the clamped branch, because the new
                // DateTime starts at midnight.
                dateVal = new DateTime(dateVal.Year, dateVal.Month, setDay);
            }
            picker.Value = dateVal;
        }

        /// <summary>
        /// 売上残高クリック
        /// </summary>
        /// <param name="sender">送信者</param>
        /// <param name="e">パラメータ</param>
        private void btn_SellTakesResidual_Click(object sender, EventArgs e)
        {
        }
        #endregion

        #region イベントハンドラ

        /// <summary>
        /// 一覧のセルのダブルクリックイベントハンドラ
        /// </summary>
        /// <param name="sender">送信者</param>
        /// <param name="e">パラメータ</param>
        private void grid_A_DoubleClick(object sender, EventArgs e)
        {
            try
            {
                // With no current cell there is no row for the sales input to open.
                if (grid_A.CurrentCell == null)
                {
                    return;
                }
                Point point = this.grid_A.PointToClient(Cursor.Position);
                // The hit test uses the mouse position at the moment of the double-click, not the
                // current cell. A double-click on the column header or on empty grid space gives
                // RowIndex -1 and opens nothing.
                DataGridView.HitTestInfo info = this.grid_A.HitTest(point.X, point.Y);
                if (info.RowIndex == -1)
                {
                    return;
                }
                showSalesInputForm();
            }
            catch (Exception exc)
            {
                // Any failure while opening the sales input is shown as an error box instead of
                // reaching the caller.
                MessageBox.Show(exc.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }
        
        /// <summary>
        /// フォームキー入力イベントハンドラ
        /// </summary>
        /// <param name="sender">送信者</param>
        /// <param name="e">パラメータ</param>
        private void SalesListForm_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                // Enter moves focus to the next control in tab order, so the search fields can be
                // filled from the keyboard.
                if (e.KeyCode == Keys.Enter)
                {
                    // When the grid has focus, Enter is left to the grid and is not turned into a
                    // tab move.
                    if (sender.GetType() == this.GetType() && this.ActiveControl.Name.Equals(this.grid_A.Name))
                    {
                        return;
                    }
                    // true moves forward in the tab order.
                    this.ProcessTabKey(true);
                }
            }
            catch (Exception exc)
            {
                MessageBox.Show(exc.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 帳票出力メニュークリックイベントハンドラ
        /// </summary>
        /// <param name="sender">送信者</param>
        /// <param name="e">パラメータ</param>
        private void btn_ReportMenu_Click(object sender, EventArgs e)
        {
            try
            {
                ReportMenu menu = new ReportMenu();
                // The menu is modal, so the list form cannot be used until it closes.
                menu.ShowDialog();
            }
            catch (Exception exc)
            {
                this.ShowErrorDialog(exc.Message);
            }
        }

        /// <summary>
        /// フォーム終了イベントハンドラ
        /// </summary>
        /// <param name="sender">送信者</param>
        /// <param name="e">パラメータ</param>
        private void SalesListForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // This persists the user-scoped application settings every time the form closes. It
            // runs unconditionally, including when the close is cancelled elsewhere.
            Settings.Default.Save();
        }
        #endregion

    }
}
