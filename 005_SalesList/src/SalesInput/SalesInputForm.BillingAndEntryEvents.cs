/*
 * Handles the sales input form's billing, tax, currency, date and grid events. Choosing a billing
 * party loads its master row into _MasterCustomerRegData. That data then sets the billing date,
 * payment date, tax category and taxation method, and changeCurrency runs last. The taxation
 * method and tax category decide the unit price type in setUnitPrice, which is called again after
 * nearly every edit: discount, row deletion, currency, rate button and document date. When
 * _isInstructionsNumber is set, many of the handlers compare a field with _instructionsNumberData
 * and colour its label changeColor or beforeColor. A change of document date reloads the
 * consumption tax row and reprices every line in _SalesListDatas.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.Windows.Forms;
using System.Data;
using CommonControlsLib.Controls;
using CommonProcessLib;
using CommonClassLib;
using CommonClassLib.Db;
using System.Security;
using MasutaMentenansu;

namespace SalesInput
{
    public partial class SalesInputForm : Form
    {
        #region イベント

        /// <summary>
        /// SelectionChangedCommittedイベント
        /// Selectedイベントだと怪しい動きをしたため採用
        /// 請求先コンボボックス選択時、請求先テキストボックスにデータを入れ、各項目に反映する
        /// </summary>
        /// <param name="sender">イベント送信元</param>
        /// <param name="e">イベント</param>
        private void cmb_Billing_SelectionChangeCommitted(object sender, EventArgs e)
        {
            // isBlank remembers a blank choice so that the label colouring below still runs before
            // the method returns early.
            bool isBlank = false;
            try
            {
                CustomComboBoxItemType customComboBoxItemType = cmb_Billing.SelectedItem;
                // The blank entry is recognised by CommonConstantClass._BlankCode; any other Id is
                // a billing code and is copied into the text box.
                if (!(customComboBoxItemType.Id.Equals(CommonConstantClass._BlankCode)))
                {
                    txb_Billing.Text = customComboBoxItemType.Id;
                }
                else
                {
                    // A blank choice clears both dates, the code box and the loaded master data,
                    // so later handlers see _MasterCustomerRegData as null.
                    isBlank = true;
                    dtp_BillingDate.Value = null;
                    dtp_DatePayment.Value = null;
                    txb_Billing.Text = string.Empty;
                    _MasterCustomerRegData = null;
                }

                // Only for data loaded from instruction numbers: label14 turns changeColor
                // whenever the selected Id differs from the loaded BillingID, so choosing blank
                // against a loaded billing party also counts as a change.
                if (_isInstructionsNumber)
                {
                    if (!_instructionsNumberData.BillingID.Equals(customComboBoxItemType.Id))
                    {
                        label14.ForeColor = changeColor;
                    }
                    else
                    {
                        label14.ForeColor = beforeColor;
                    }
                }

                // Returning here keeps a blank choice away from int.Parse of the blank code and
                // from the tax setup, which dereferences _MasterCustomerRegData.
                if (isBlank)
                {
                    return;
                }

                // Order matters here. getBillingData fills _MasterCustomerRegData, which the next
                // three calls read. The Id must parse as an int: "12" becomes 12, and a
                // non-numeric Id throws FormatException into the catch below. getBillingData shows
                // its own errors and returns normally, so the later steps run with whatever
                // _MasterCustomerRegData then holds.
                getBillingData(int.Parse(customComboBoxItemType.Id));
                setBillingDate(_MasterCustomerRegData);
                setDatePayment(_MasterCustomerRegData);
                setTaxCategoryANDTaxationMethod();

                //通貨の変更
                changeCurrency();
            }
            catch (Exception Ex)
            {
                // Any failure is shown in a message box captioned with the product name and is not
                // rethrown, so the form stays open.
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 税区分と課税方法を選択する
        /// </summary>
        private void setTaxCategoryANDTaxationMethod()
        {
            // An empty tax rate in the master data selects the combo's first entry; otherwise
            // ItemSelect picks the entry whose value is stored there.
            if (string.IsNullOrEmpty(_MasterCustomerRegData.TaxCategory))
            {
                cmb_TaxCategory.SelectedIndex = 0;
            }
            else
            {
                cmb_TaxCategory.ItemSelect(_MasterCustomerRegData.TaxCategory);
            }

            // TaxationMethod is held as an int and turned into a string so that it can match combo
            // Ids such as "1", "2" or "3".
            cmb_TaxationMethod.ItemSelect(_MasterCustomerRegData.TaxationMethod.ToString());
            // checkTaxationMethod runs first because it may force the tax category, for example to
            // "1" under method "2". checkTaxExemption then sets the currency controls from the
            // final method. Both calls end in a setUnitPrice call.
            checkTaxationMethod();
            checkTaxExemption();
        }

        /// <summary>
        /// 請求先マスターから請求先のデータを取得する
        /// </summary>
        /// <param name="BillingNo">請求先</param>
        private void getBillingData(int BillingNo)
        {
            DBAccess db = null;
            try
            {
                // Each call opens its own connection, which the finally block closes.
                db = new DBAccess(Globals.InitParam);
                db.Connect();
                // Only the first returned row is used. An empty result makes dataRows[0] throw,
                // and the catch below then leaves _MasterCustomerRegData as it was before the
                // call.
                DataRowCollection dataRows = db.Select請求先マスターForMAX請求先no(BillingNo);
                DataRow row = dataRows[0];

                // The object is replaced before any column is read, so a parse failure part way
                // through leaves a partly filled object in the field.
                _MasterCustomerRegData = new DatType.MasterCustomerReg.MasterCustomerRegData();

                // Cutoff days are optional: a null or empty cell leaves CutoffDate1 or CutoffDate2
                // at its default, while "20" becomes 20.
                if (row["締日1"] != null && !string.IsNullOrEmpty(row["締日1"].ToString()))
                {
                    _MasterCustomerRegData.CutoffDate1 = int.Parse(row["締日1"].ToString());
                }

                if (row["締日2"] != null && !string.IsNullOrEmpty(row["締日2"].ToString()))
                {
                    _MasterCustomerRegData.CutoffDate2 = int.Parse(row["締日2"].ToString());
                }

                // These columns are parsed with no empty check, so an empty cell throws
                // FormatException and ends the load at that column.
                _MasterCustomerRegData.Fraction = int.Parse(row["端数処理"].ToString());
                _MasterCustomerRegData.DateRecoveryMonths = int.Parse(row["回収予定月数"].ToString());
                _MasterCustomerRegData.DateRecoveryDay = int.Parse(row["回収予定日数"].ToString());
                _MasterCustomerRegData.TaxationMethod = int.Parse(row["課税方法"].ToString());
                // TaxCategory is read from the 税率 column as text; setTaxCategoryANDTaxationMethod
                // matches it against the cmb_TaxCategory Ids.
                _MasterCustomerRegData.TaxCategory = row["税率"].ToString();
                _MasterCustomerRegData.PrivateVoucher = row["専用伝票"].ToString();

                // The 敬称 column holds a code. Its display text comes from 区分マスター under
                // CommonConstantClass.区分コード_敬称, and only the first row's 名称 is kept.
                int titleKbn = int.Parse(row["敬称"].ToString());
                DataRowCollection dataRowCollection = db.Select区分マスターFor区分idAnd区分コード(CommonConstantClass.区分コード_敬称, titleKbn);
                DataRow titleRow = dataRowCollection[0];
                _MasterCustomerRegData.Title = titleRow["名称"].ToString();

            }
            catch(Exception e)
            {
                // The error is shown here and not rethrown, so the caller carries on with the next
                // step.
                MessageBox.Show(e.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                db.Disconnect();
            }
        }

        /// <summary>
        /// 課税方法を参照し、通貨の種類のグループを有効化するか判定し、
        /// タブストップを設定する
        /// </summary>
        private void checkTaxExemption()
        {
            // Only taxation method "3" enables the currency group, the rate box and the rate
            // button; any other method forces yen.
            bool currencyChoiceEnabled = false;
            if (cmb_TaxationMethod.SelectedItem.Id.Equals("3"))
            {
                currencyChoiceEnabled = true;
            }
            else
            {
                // Checking rbn_En sends the changeCurrency call below into its yen branch.
                currencyChoiceEnabled = false;
                //デフォルトに日本円を選択させる
                rbn_En.Checked = true;
            }

            // changeCurrency runs afterwards and sets tbx_Rate and btn_Rate again from rbn_En
            // alone, so their final state follows the radio button. For example, method "1" forces
            // yen, and both controls end up enabled.
            grb_Currency.Enabled = currencyChoiceEnabled;
            tbx_Rate.Enabled = currencyChoiceEnabled;
            btn_Rate.Enabled = currencyChoiceEnabled;
            changeCurrency();
        }

        /// <summary>
        /// 課税方法コンボボックス選択変更時、代入された項目に従って残高をテキストボックスに反映し、
        /// 単価をセットし、通貨についても、課税方法が「免税」でなければ反映する
        /// </summary>
        /// <param name="sender">イベント送信元</param>
        /// <param name="e">イベント</param>
        private void cmb_TaxationMethod_SelectionChangeCommitted(object sender, EventArgs e)
        {
            // Order matters here. checkTaxationMethod may force the tax category and already
            // reprices. setUnitPrice then reprices with the final category, and checkTaxExemption
            // updates the currency controls, which reprice once more.
            try
            {
                checkTaxationMethod();
                setUnitPrice();
                checkTaxExemption();
                if (_isInstructionsNumber)
                {
                    // A difference counts as a change only when the loaded method is non-empty. A
                    // stored "" against a selected "1" keeps label16 at beforeColor.
                    if (!_instructionsNumberData.TaxationMethod.Equals(cmb_TaxationMethod.SelectedItem.Id))
                    {
                        if (string.IsNullOrEmpty(_instructionsNumberData.TaxationMethod))
                        {
                            label16.ForeColor = beforeColor;
                        }
                        else
                        {
                            label16.ForeColor = changeColor;
                        }
                    }
                    else
                    {
                        label16.ForeColor = beforeColor;
                    }
                }
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 課税方法の選択値に従って、UnitPriceTypeの指定を行い
        /// 各単価を計算する
        /// </summary>
        private void setUnitPrice()
        {
            // The price type depends on both combos. Method "1" branches on category: "1" gives B,
            // "2" gives D and "3" gives C. Method "2" gives A whatever the category, and "3" gives
            // C. Any other combination leaves the prices untouched.
            CustomComboBoxItemType taxKbn = cmb_TaxCategory.SelectedItem;
            CustomComboBoxItemType taxMethod = cmb_TaxationMethod.SelectedItem;

            //外税時
            if (taxMethod.Id.Equals("1"))
            {
                // Under method "1", a category outside "1" to "3", such as the blank code, reaches
                // no branch and nothing is recomputed.
                if (taxKbn.Id.Equals("1"))
                {
                    setUnitPrice(_UnitPriceType.UnitPriceTypeB);
                }
                else if (taxKbn.Id.Equals("2"))
                {
                    setUnitPrice(_UnitPriceType.UnitPriceTypeD);
                }
                else if (taxKbn.Id.Equals("3"))
                {
                    setUnitPrice(_UnitPriceType.UnitPriceTypeC);
                    // Wherever type C is used, the total box shows "-" instead of an amount; that
                    // happens here and under method "3".
                    tbx_TotalAmount.Text = "-";
                }
            }
            //内税時
            else if (taxMethod.Id.Equals("2"))
            {
                setUnitPrice(_UnitPriceType.UnitPriceTypeA);
            }
            //免税時
            else if (taxMethod.Id.Equals("3"))
            {
                setUnitPrice(_UnitPriceType.UnitPriceTypeC);
                tbx_TotalAmount.Text = "-";
            }
        }

        /// <summary>
        /// 外税：有効、内税、免税：無効
        /// </summary>
        private void checkTaxationMethod()
        {
            // Method "1" only re-enables the category combo and keeps its current choice. Method
            // "2" fixes category "1" and method "3" selects blank, and both of those lock the
            // combo. Any other Id changes nothing, but prices are still recomputed.
            string taxMethod = cmb_TaxationMethod.SelectedItem.Id;

            if (taxMethod.Equals("1"))
            {
                cmb_TaxCategory.Enabled = true;
            }
            else if (taxMethod.Equals("2"))
            {
                cmb_TaxCategory.ItemSelect("1");
                cmb_TaxCategory.Enabled = false;
            }
            else if (taxMethod.Equals("3"))
            {
                cmb_TaxCategory.ItemSelect(CommonConstantClass._BlankCode);
                cmb_TaxCategory.Enabled = false;
            }

            // Prices are recomputed at once, because the category may have just been forced.
            setUnitPrice();
        }

        /// <summary>
        /// バグ対応
        /// 在庫・割引からフォーカスが外れた時に単価をセットしていなかったので、
        /// セットするようにした
        /// </summary>
        /// <param name="sender">イベントの送信元</param>
        /// <param name="e">フォーカスが外れたことを知らせるイベント</param>
        private void tbx_Discount_Leave(object sender, EventArgs e)
        {
            // Repricing on Leave makes an edited discount take effect without waiting for another
            // trigger.
            setUnitPrice();
        }

        /// <summary>
        /// 締日1を確定した後、それに基づいて支払日を反映させたが
        /// ChangeValueイベントだと何度も値が入力されるため、
        /// 指示書番号入力画面から入力するときはValidatedイベントにしていたが
        /// 締日を確定した後に支払日が入力されなかったので
        /// Validatedイベントで入力できるようにした
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void dtp_BillingDate_Validated(object sender, EventArgs e)
        {
            try
            {
                // The payment date is recomputed from the master data as soon as a billing date is
                // confirmed.
                setDatePayment(_MasterCustomerRegData);

                if (_isInstructionsNumber)
                {
                    // Both the stored BillingDate and the picker must hold a date. A null in
                    // either makes the cast or .Value throw, which the catch below reports.
                    DateTime guiBillingDate = (DateTime)_instructionsNumberData.BillingDate;

                    // CompareTo compares the full DateTime, so the same day with a different time
                    // counts as a change.
                    if (guiBillingDate.CompareTo(dtp_BillingDate.Value.Value) != 0)
                    {
                        label11.ForeColor = changeColor;
                    }
                    else
                    {
                        label11.ForeColor = beforeColor;
                    }
                }
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// バグ対応
        /// 手で入力するとValidatedが呼ばれないが、DateTimePickerだと呼ばれるため
        /// Validatedイベントを使用することにした
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void dtp_DatePayment_Validated(object sender, EventArgs e)
        {
            // Both the stored DatePayment and the picker value must hold dates here. A null in
            // either makes the cast or .Value throw, and this handler has no catch of its own.
            if (_isInstructionsNumber)
            {
                DateTime datePayment = (DateTime)_instructionsNumberData.DatePayment;

                if (datePayment.CompareTo(dtp_DatePayment.Value.Value) != 0)
                {
                    label12.ForeColor = changeColor;
                }
                else
                {
                    label12.ForeColor = beforeColor;
                }
            }
        }

        /// <summary>
        /// 営業担当者コンボボックスを変更し、確定したときのイベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void cmb_Sales_SelectionChangeCommitted(object sender, EventArgs e)
        {
            if (_isInstructionsNumber)
            {
                // A stored empty representative never marks a change: a stored "" against a
                // selected "5" keeps label5 at beforeColor.
                if (!_instructionsNumberData.SalesRepresentative.Equals(cmb_Sales.SelectedItem.Id))
                {

                    if (string.IsNullOrEmpty(_instructionsNumberData.SalesRepresentative))
                    {
                        label5.ForeColor = beforeColor;
                    }
                    else
                    {
                        label5.ForeColor = changeColor;
                    }
                }
                else
                {
                    label5.ForeColor = beforeColor;
                }
            }
        }

        /// <summary>
        /// グリッドのセルクリック時イベント
        /// </summary>
        /// <param name="sender">イベント送信元</param>
        /// <param name="e">イベント</param>
        private void grid_CellClick(object sender, DataGridViewCellEventArgs e)
        {
            try
            {
                // An index of -1 means a click on the column header row or the row header column.
                if (e.RowIndex == -1 || e.ColumnIndex == -1)
                {//ヘッダー行、列の場合何もしない

                    return;
                }

                DataGridView grid = (DataGridView)sender;
                // The column's type must be exactly DataGridViewComboBoxColumn; a subclass does
                // not match this comparison.
                if (grid.Columns[e.ColumnIndex].GetType().Equals(typeof(DataGridViewComboBoxColumn)))
                {//選択された列がコンボボックス列ならフォーカスを移し、ドロップダウンボックスを表示させる
                    // BeginEdit(true) creates the editing control, and opening its drop-down at
                    // once lets one click both select the cell and show the choices.
                    grid.BeginEdit(true);
                    DataGridViewComboBoxEditingControl comboBoxControl = grid.EditingControl as DataGridViewComboBoxEditingControl;
                    comboBoxControl.DroppedDown = true;
                }
            }
            catch(Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 指示書番号を確定した時のイベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void lbx_InstructionsNumber_Validated(object sender, EventArgs e)
        {
            if (_isInstructionsNumber)
            {

                // The list box separates numbers with CRLF while the stored value uses commas, so
                // "A\r\nB" becomes "A,B" before the comparison.
                string editInstructionsNumber = lbx_InstructionsNumber.Text.Replace("\r\n", ",");

                if (!_instructionsNumberData.InstructionsNumber.Equals(editInstructionsNumber))
                {
                    if (string.IsNullOrEmpty(_instructionsNumberData.InstructionsNumber))
                    {
                        label7.ForeColor = beforeColor;
                    }
                    else
                    {
                        label7.ForeColor = changeColor;
                    }
                }
                else
                {
                    label7.ForeColor = beforeColor;
                }
            }
        }

        /// <summary>
        /// メモ　確定時のイベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void txb_Memo_Validated(object sender, EventArgs e)
        {
            if (_isInstructionsNumber)
            {
                // The memo is compared as exact text, and an empty stored memo never marks a
                // change, even when text is added.
                if (!_instructionsNumberData.Memo.Equals(txb_Memo.Text))
                {

                    if (string.IsNullOrEmpty(_instructionsNumberData.Memo))
                    {
                        label8.ForeColor = beforeColor;
                    }
                    else
                    {
                        label8.ForeColor = changeColor;
                    }

                }
                else
                {
                    label8.ForeColor = beforeColor;
                }
            }
        }

        /// <summary>
        /// 在庫・割引　検証時のイベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void tbx_Discount_Validated(object sender, EventArgs e)
        {
            if (_isInstructionsNumber)
            {
                // The discount is compared as text, so "10" and "10.0" count as different.
                if (!_instructionsNumberData.Discount.Equals(tbx_Discount.Text))
                {

                    if (string.IsNullOrEmpty(_instructionsNumberData.Discount))
                    {
                        label17.ForeColor = beforeColor;
                    }
                    else
                    {
                        label17.ForeColor = changeColor;
                    }

                }
                else
                {
                    label17.ForeColor = beforeColor;
                }
            }
        }

        /// <summary>
        /// 得意先コードから確定した時のイベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void tbx_CustomerCode_Validated(object sender, EventArgs e)
        {
            if (_isInstructionsNumber)
            {

                // The customer label is set from the combo's Id, and the billing data is then
                // reloaded from the selected customer's _Code.
                if (!_instructionsNumberData.CustomerID.Equals(cmb_CustomerName.SelectedItem.Id))
                {
                    label4.ForeColor = changeColor;
                }
                else
                {
                    label4.ForeColor = beforeColor;
                }

                // _Code must parse as an int. A blank or non-numeric code throws, and this handler
                // has no catch of its own.
                setBillingData(int.Parse(cmb_CustomerName.SelectedItem._Code));
            }
        }

        /// <summary>
        /// 請求先コンボボックスの値が変更された時のイベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void txb_Billing_Validated(object sender, EventArgs e)
        {
            if (_isInstructionsNumber)
            {
                // The comparison uses the billing combo's selected Id, not the text typed in
                // txb_Billing.
                if (!_instructionsNumberData.BillingID.Equals(cmb_Billing.SelectedItem.Id))
                {
                    label14.ForeColor = changeColor;
                }
                else
                {
                    label14.ForeColor = beforeColor;
                }
            }
        }

        /// <summary>
        /// Loads the tax row that applies to the document date into a new _consumptionTaxTableData.
        /// It throws when no row matches, and the caller reports the error in a message box.
        /// </summary>
        private void getConsumptionTaxTableData()
        {
            DBAccess db = null;

            try
            {
                // The object is created before the query, so after a failure the field holds an
                // empty object instead of the previous rates.
                _consumptionTaxTableData = new ConsumptionTaxTableData();

                DateTime dt = dtp_DocumentDate.Value.Value;

                db = new DBAccess(Globals.InitParam);
                db.Connect();

                // The picker must hold a date; an empty dtp_DocumentDate makes .Value throw before
                // any query runs.
                DataRowCollection rows = db.Select消費税テーブル(dtp_DocumentDate.Value.Value);
                if (rows.Count == 0)
                {
                    // When no tax row covers the date, this message reaches the calling handler's
                    // message box.
                    throw new Exception("登録された伝票日付に該当する消費税が見つかりませんでした");
                }
                else
                {
                    DataRow row = rows[0];

                    // The direct casts need the three columns to be decimal values; DBNull or
                    // another type throws InvalidCastException.
                    _consumptionTaxTableData.消費税 = (decimal)row["消費税"];
                    _consumptionTaxTableData.税率 = (decimal)row["税率"];
                    _consumptionTaxTableData.税 = (decimal)row["税"];

                }
            }
            catch (Exception e)
            {
                throw e;
            }
            finally
            {
                // The null check covers a failure in the DBAccess constructor, before any
                // connection exists.
                if (db != null)
                {
                    db.Disconnect();
                }
            }
        }

        /// <summary>
        /// 伝票日付確定時のイベント
        /// 伝票日付が変更された時の、課税方法「内税」の単価の扱いが曖昧だったので、
        /// 確認してから変更した
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void dtp_DocumentDate_Validated(object sender, EventArgs e)
        {
            try
            {
                if (_isInstructionsNumber)
                {
                    // A loaded record with no document date counts as unchanged, which also avoids
                    // a failing cast of null.
                    if (_instructionsNumberData.DocumentDate == null)
                    {
                        label10.ForeColor = beforeColor;
                    }
                    else
                    {
                        DateTime guiDocumentDate = (DateTime)_instructionsNumberData.DocumentDate;

                        if (guiDocumentDate.CompareTo(dtp_DocumentDate.Value.Value) != 0)
                        {
                            label10.ForeColor = changeColor;
                        }
                        else
                        {
                            label10.ForeColor = beforeColor;
                        }
                    }
                }

                //基準となる締日などの更新
                setBillingDate(_MasterCustomerRegData);
                // The billing date is recomputed before the payment date, in the same order as in
                // the billing selection handler.
                setDatePayment(_MasterCustomerRegData);

                //キャッシュ対応
                getConsumptionTaxTableData();
                //税計算を再度行う
                string taxMethod = cmb_TaxationMethod.SelectedItem.Id;
                // Under method "2", UnitPrice is the tax-included price minus its rounded tax
                // share. If UnitPriceTax were 1100 and 税 11, the share is 100, which setFraction
                // rounds, giving a UnitPrice of 1000. Under any other method, UnitPriceTax becomes
                // UnitPrice × 消費税: with a 消費税 of 1.1, 1000 becomes 1100.
                foreach (SalesInputData salesInputData in _SalesListDatas)
                {
                    if (taxMethod.Equals("2"))
                    {
                        // UnitPriceTax must be set on every line; a null makes .Value throw, which
                        // stops the loop and shows the error.
                        double taxPortion = salesInputData.UnitPriceTax.Value / (double)_consumptionTaxTableData.税;
                        int roundedTax = setFraction(taxPortion);
                        salesInputData.UnitPrice = (salesInputData.UnitPriceTax.Value - roundedTax);
                    }
                    else
                    {
                        salesInputData.UnitPrice = salesInputData.UnitPrice.Value;
                        salesInputData.UnitPriceTax = salesInputData.UnitPrice.Value * (double)_consumptionTaxTableData.消費税;
                    }


                }

                // Once every line has been repriced, setUnitPrice applies the current price type
                // to the grid again.
                setUnitPrice();
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }


        /// <summary>
        /// 行削除時のイベント
        /// 削除する行のデータを退避し、一覧から取り除く
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void grid_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e)
        {
            try
            {
                DataGridViewCell cell = grid.CurrentCell;

                // The uncommitted new row, or a row with no index, has no entry in
                // _SalesListDatas, so its deletion is cancelled.
                if(e.Row.IsNewRow || e.Row.Index == -1)
                {
                    e.Cancel = true;
                    return;
                }

                // The grid row index is used directly as the list index, so the grid and
                // _SalesListDatas must stay in the same order. The removed line is kept in
                // _DeleteSalesListDatas before it leaves the list.
                _DeleteSalesListDatas.Add(_SalesListDatas[e.Row.Index]);
                _SalesListDatas.RemoveAt(e.Row.Index);
                // Prices and totals are recomputed from the lines that remain.
                setUnitPrice();
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        #endregion

        #region 関数

        /// <summary>
        /// 通貨の変更を行う
        /// 通貨の種類の変更、為替レートの入力可否
        /// 通貨種類から単価に関する列の書式、更に単価の合計値を計算し
        /// 初期画面の請求金額へ代入し、表示させる
        /// </summary>
        private void changeCurrency()
        {
            // With rbn_En checked, the code uses EnCultureInfo with format "c0", a currency string
            // with no decimals. Otherwise it uses DolCultureInfo with "c2", a currency string with
            // two decimals.
            bool rateEntryEnabled = false;
            CultureInfo currencyCulture = null;
            string currencyFormat = string.Empty;

            if (rbn_En.Checked)
            {
                rateEntryEnabled = true;
                currencyCulture = CommonConstantClass.EnCultureInfo;
                currencyFormat = "c0";
            }
            else
            {
                rateEntryEnabled = false;
                currencyCulture = CommonConstantClass.DolCultureInfo;
                currencyFormat = "c2";
            }

            // Only the amount column's Format is changed here; the unit price column keeps its own
            // format and only receives the culture.
            grid.Columns[clm_Amount.Name].DefaultCellStyle.Format = currencyFormat;
            grid.Columns[clm_UnitPrice.Name].DefaultCellStyle.FormatProvider = currencyCulture;
            grid.Columns[clm_Amount.Name].DefaultCellStyle.FormatProvider = currencyCulture;

            // Rate entry follows rbn_En alone, overriding what checkTaxExemption set just before.
            tbx_Rate.Enabled = rateEntryEnabled;
            btn_Rate.Enabled = rateEntryEnabled;

            // Every currency change ends by repricing, so the totals and grid are shown in the new
            // format.
            setUnitPrice();
        }

        /// <summary>
        /// 通貨rbnCheck変更時のイベント
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベントに関する補助情報</param>
        private void rbn_En_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                // CheckedChanged fires both when rbn_En becomes checked and when it loses its
                // check, so each switch between currencies runs changeCurrency.
                changeCurrency();
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 為替レートボタンクリック時のイベント
        /// 課税方法の変更のイベントなどを参照した
        /// 入力された為替レートを通貨入力金額に反映し、表示させる
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベントに関する補助情報</param>
        private void btn_Rate_Click(object sender, EventArgs e)
        {
            try
            {
                // An empty rate is rejected before _isRate is touched, so nothing is repriced.
                if (string.IsNullOrEmpty(tbx_Rate.Text))
                {
                    ShowDefaultErrorMessageBox("為替レートが入力されていません");
                    return;
                }

                // _isRate is true only around this one setUnitPrice call and is reset straight
                // afterwards.
                _isRate = true;
                setUnitPrice();
                _isRate = false;
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// KeyDownイベントを登録した
        /// 目的は、指示書番号のグループを取得した時に、拡張した行数でボタンが隠れたのを
        /// コントロールしやすくするためである
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">押下されたキー</param>
        private void SalesInputForm_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                // Enter moves focus forward like Tab. When the form itself raised the event and
                // the focus is in the instruction number list, memo, grid or estimate number box,
                // the method returns instead, so Enter keeps its normal use in those controls.
                if (e.KeyCode == Keys.Return)
                {
                    if (sender.GetType() == this.GetType())
                    {
                        //ここにメモ、指示書番号、グリッドの条件処理
                        if (this.ActiveControl.Name.Equals(lbx_InstructionsNumber.Name) || this.ActiveControl.Name.Equals(txb_Memo.Name) || this.ActiveControl.Name.Equals(grid.Name) || this.ActiveControl.Name.Equals(tbx_EstimateNum.Name))
                        {
                            return;
                        }
                    }
                    this.ProcessTabKey(true);
                }
                // Mono deletes the selected rows on Delete without raising UserDeletingRow, so their
                // lines leave the list here first, from the last row up (.NET raises it itself).
                if (Type.GetType("Mono.Runtime") != null && e.KeyCode == Keys.Delete && ActiveControl == grid && !grid.IsCurrentCellInEditMode)
                {
                    // Going from the last index down keeps the earlier selected indices valid,
                    // because RemoveAt(i) shifts only the list entries after i.
                    for (int i = grid.Rows.Count - 1; i >= 0; i--)
                    {
                        // The called handler's own IsNewRow check skips the new row even when it
                        // is selected.
                        if (grid.Rows[i].Selected) grid_UserDeletingRow(grid, new DataGridViewRowCancelEventArgs(grid.Rows[i]));
                    }
                }
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 閉じるを押下した際のイベント
        /// キャンセルした時と処理できていなかったので、強制的に閉じる場合は処理をスルーするようにした
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void SalesInputForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            try
            {
                // When _isClose is set, the form closes with OK and no question is asked.
                if (_isClose)
                {
                    DialogResult = DialogResult.OK;
                    e.Cancel = false;
                    return;
                }

                // On a user close, Yes closes with Cancel as the result and saves the settings,
                // while No keeps the form open.
                DialogResult result = MessageBox.Show("売上入力画面を終了しますか？", Application.ProductName, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1);
                if (result == DialogResult.Yes)
                {
                    DialogResult = DialogResult.Cancel;
                    e.Cancel = false;
                    // Settings are saved only on a confirmed user close, not on the _isClose path.
                    PayMaster.Properties.Settings.Default.Save();
                }
                else
                {
                    e.Cancel = true;
                }
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// 得意先コンボボックスに変更を加え、選択したとき
        /// </summary>
        /// <param name="sender">送信元</param>
        /// <param name="e">イベント</param>
        private void cmb_CustomerName_SelectedValueChanged(object sender, EventArgs e)
        {

            // This handler has no catch, so any exception in it leaves the event unhandled.
            CustomComboBoxItemType customComboBoxItemType = cmb_CustomerName.SelectedItem;
            // A blank customer also clears the customer code, both dates, the billing code, the
            // billing combo and the loaded master data.
            if (!(customComboBoxItemType.Id.Equals(CommonConstantClass._BlankCode)))
            {
                tbx_CustomerCode.Text = customComboBoxItemType.Id;
            }
            else
            {
                tbx_CustomerCode.Text = string.Empty;
                dtp_BillingDate.Value = null;
                dtp_DatePayment.Value = null;
                txb_Billing.Text = string.Empty;
                cmb_Billing.ItemSelect(CommonConstantClass._BlankCode);
                _MasterCustomerRegData = null;
            }

            if (_isInstructionsNumber)
            {
                // The label compares the stored CustomerID with _Code, while the text box above
                // receives Id.
                if (!_instructionsNumberData.CustomerID.Equals(customComboBoxItemType._Code))
                {
                    label4.ForeColor = changeColor;
                }
                else
                {
                    label4.ForeColor = beforeColor;
                }
            }

            // setBillingData runs even for the blank entry, so its _Code must parse as an int as
            // well.
            setBillingData(int.Parse(cmb_CustomerName.SelectedItem._Code));

            //通貨の変更
            changeCurrency();
        }

        private void rdb_Confirm_CheckedChanged(object sender, EventArgs e)
        {
            try
            {
                // A checked rdb_Confirm counts as 1 and anything else as 0, compared with the
                // loaded Billing value; groupBox1 turns changeColor when they differ.
                if (_isInstructionsNumber)
                {
                    int confirmCheck = 0;
                    if (rdb_Confirm.Checked)
                    {
                        confirmCheck = 1;
                    }
                    else
                    {
                        confirmCheck = 0;
                    }

                    if (_instructionsNumberData.Billing != confirmCheck)
                    {
                        groupBox1.ForeColor = changeColor;
                    }
                    else
                    {
                        groupBox1.ForeColor = beforeColor;
                    }
                }
            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Runs one query per instruction number and appends the rows in the order of SplitDatas.
        /// Rows returned for several numbers appear once for each, and an empty array gives an
        /// empty list.
        /// </summary>
        private List<DataRow> get見積データ関係For指示書番号(DBAccess db, string[] SplitDatas)
        {
            List<DataRow> dataList = new List<DataRow>();
            for (int i = 0; i < SplitDatas.Length; i++)
            {
                string instructionsNumber = SplitDatas[i];
                DataRowCollection dataRows = db.Select見積データ関係For指示書番号(instructionsNumber);

                foreach (DataRow row in dataRows)
                {
                    dataList.Add(row);
                }

            }

            return dataList;
        }

        private void btn_EstimateNum_Click(object sender, EventArgs e)
        {
            DBAccess db = null;
            // The flag is cleared before any check, so the comparison handlers stop marking labels
            // even when the lookup below fails.
            _isInstructionsNumber = false;
            try
            {
                if (string.IsNullOrEmpty(tbx_EstimateNum.Text))
                {
                    ShowDefaultErrorMessageBox("見積番号を入力してください");
                    return;
                }

                // Removing CR and trimming trailing LF turns "A\r\nB\r\n" into ["A", "B"]; blank
                // lines in the middle remain as empty entries.
                string estimateNumbers = tbx_EstimateNum.Text.Replace('\r'.ToString(), "");
                estimateNumbers = estimateNumbers.TrimEnd('\n');
                string[] splitDatas = estimateNumbers.Split('\n');

                // More than 10 numbers are rejected before any database access, and exactly 10 are
                // accepted.
                if (splitDatas.Length > 10)
                {
                    ShowDefaultErrorMessageBox("見積番号が10件を超えています。");
                    return;
                }

                db = new DBAccess(Globals.InitParam);
                db.Connect();
                List<DataRow> dataList = new List<DataRow>();
                // All the estimate numbers go to a single query, unlike the instruction number
                // path, which queries once per number.
                DataRowCollection dataRows = db.Select見積データ関係For見積番号(splitDatas);
                foreach (DataRow row in dataRows)
                {
                    dataList.Add(row);
                }
                _isInstructionsNumber = false;
                // The rows are handed to Reflection while _isInstructionsNumber is false.
                Reflection(dataList);

            }
            catch (Exception Ex)
            {
                MessageBox.Show(Ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                if (db != null)
                {
                    db.Disconnect();
                }
            }
        }

        /// <summary>
        /// 各データの指示書番号を確認し、足りなければ合算する
        /// </summary>
        /// <param name="row">複数の見積データ行</param>
        /// <param name="columnName">指示書番号</param>
        /// <param name="value">この見積・受注に関する指示書番号</param>
        /// <returns></returns>
        private string setDataRowData(DataRow row, string columnName, string value)
        {
            // A missing column returns value unchanged. Otherwise, the cell is appended with a
            // trailing Environment.NewLine unless it already equals one of value's lines. With
            // value "A\r\n", cell "B" gives "A\r\nB\r\n", while cell "A" leaves it unchanged.
            if (row.Table.Columns.Contains(columnName))
            {
                string data = row[columnName].ToString();
                // The split uses each character of Environment.NewLine, so "\r\n" leaves empty
                // pieces. An empty cell then matches one of them and is never appended.
                string[] kariSplits = value.Split(Environment.NewLine.ToCharArray());
                bool kariChecked = false;

                foreach (string kariSplit in kariSplits)
                {
                    if (kariSplit.Equals(data))
                    {
                        kariChecked = true;
                    }
                }

                if(!kariChecked)
                {
                    value += row[columnName].ToString();
                    value += Environment.NewLine;
                }

            }

            return value;
        }


        #endregion
    }

}
