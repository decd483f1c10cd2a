/*
 * Handles SalesInputForm's grid edits of sales lines, its billing and payment dates, its tax
 * selection, its customer and billing lookups and the loading of instruction numbers. Cell edits
 * parse the value and write it into the entry of _SalesListDatas at the same index. Price-related
 * edits then call setUnitPrice, which recomputes line amounts and the footer totals from that
 * list. Customer validation loads the billing choices, and both it and billing validation can then
 * run setBillingDate before setDatePayment, because the payment date is derived from the billing
 * date picker. _MasterCustomerRegData supplies cutoff, recovery and rounding rules. While
 * _isInstructionsNumber is set, edited values are compared with _instructionsNumberData to switch
 * rows and labels between change and default colours.
 */
using System;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using System.Collections.Generic;

using CommonClassLib.Db;
using CommonControlsLib.Controls;
using CommonProcessLib;

using DatType.MasterCustomerReg;

namespace SalesInput
{
    public partial class SalesInputForm : Form
    {
        /// <summary>
        /// Copies the edited cell's value into the sales line at the same index in _SalesListDatas,
        /// so grid rows and list entries must stay in the same order. Each column branch parses its
        /// value. While instruction data is loaded, it colours the whole row with changeColor if
        /// the value differs from the loaded line at that index, or with beforeCellColor if it
        /// matches. Any exception, such as int.Parse on non-numeric text, is shown in a message
        /// box, and fields assigned before the throw keep their new values.
        /// </summary>
        private void grid_CellEndEdit(Object sender, DataGridViewCellEventArgs e)
        {
            try
            {
                int SalesListDatasCount = this._SalesListDatas.Count;
                int RowIndex = e.RowIndex;

                // The grid's placeholder new row has no backing entry yet. Mono ends the edit of a
                // typed new row before it becomes a real row (its cells read empty until then), so
                // the edit is handled again once it is one.
                if (grid.Rows[e.RowIndex].IsNewRow)
                {
                    BeginInvoke(new Action(() => { if (!grid.Rows[e.RowIndex].IsNewRow) grid_CellEndEdit(sender, e); }));
                    return;
                }

                SalesInputData target;
                // An index equal to the list's count is a row that has no entry yet, so a new
                // SalesInputData is appended for it; e.g. with 3 entries, editing row 3 adds the
                // fourth.
                if (SalesListDatasCount == RowIndex)
                {
                    target = new SalesInputData();
                    this._SalesListDatas.Add(target);
                }
                else
                {
                    target = this._SalesListDatas[RowIndex];
                }

                // The branches below match this name against each column's Name; a column matching
                // none of them changes nothing.
                string columnName = this.grid.Columns[e.ColumnIndex].Name;

                // Mono のコンボボックスセルは確定で表示名(選ばなければ "")を値にするので、名称はIDに、"" は未選択に戻す(.NET では値は既にID)
                DataGridViewComboBoxCell comboCell = grid.Rows[e.RowIndex].Cells[e.ColumnIndex] as DataGridViewComboBoxCell;
                if (comboCell != null && comboCell.Value is string)
                {
                    // Only the first row whose Display matches is used, so duplicate display names
                    // resolve to the first one's Value.
                    DataRow named = ((DataTable)comboCell.DataSource).Rows.Cast<DataRow>().FirstOrDefault(item => item["Display"].Equals(comboCell.Value));
                    comboCell.Value = named == null ? null : named["Value"];
                }

                if (columnName.Equals(clm_Detail.Name))
                {
                    // A null value clears MoreContent but leaves the process fields from an
                    // earlier selection unchanged.
                    if (grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value == null)
                    {
                        target.MoreContent = string.Empty;
                    }
                    else
                    {
                        // The cell value is a detail ID; detailKey starts as that same ID in text
                        // and stays so unless the ID is in _ProvisionalIDList.
                        int detailId = int.Parse(grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString());
                        string detailKey = grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString();
                        bool flag = false;
                        // For a provisional ID, the display text from the column's table replaces
                        // detailKey, and the process fields are read from the OtherCode row
                        // instead of the ID's own row.
                        foreach (int item in this._ProvisionalIDList)
                        {
                            if (item == detailId)
                            {
                                DataGridViewComboBoxColumn detailColumn = (DataGridViewComboBoxColumn)grid.Columns[clm_Detail.Name];
                                DataTable detailTable = (DataTable)detailColumn.DataSource;
                                string filterExpression = string.Format("Value ={0}", detailId);
                                DataRow[] matches = detailTable.Select(filterExpression);
                                // The Select filter matches on Value and the first match is taken;
                                // e.g. ID 7 builds the filter "Value =7".
                                DataRow dataRow = matches[0];
                                detailKey = dataRow["Display"].ToString();
                                flag = true;
                                break;
                            }
                        }
                        DataRow detailRow = null;
                        if (!flag)
                        {
                            // Regular IDs are looked up by the numeric key, which here equals
                            // detailId.
                            detailRow = this._DetailDatas.Find(int.Parse(detailKey));
                        }
                        else
                        {
                            detailRow = this._DetailDatas.Find(OtherCode);
                        }

                        // The four process fields and MoreContent all come from the chosen row,
                        // and the numeric columns are parsed from their text form.
                        target.ProcessName = detailRow["工程名"].ToString();
                        target.ProcessDetailsNo = new int?(int.Parse(detailRow["工程詳細no"].ToString()));
                        target.ProcessMoreName = detailRow["工程詳細名"].ToString();
                        target.RevenueItemId = new int?(int.Parse(detailRow["売上項目id"].ToString()));
                        target.MoreContent = detailKey;
                    }

                    if (_isInstructionsNumber)
                    {
                        // Lines past the end of the loaded instruction lines return here without
                        // any colour change; the other column branches below follow the same rule
                        // for colours.
                        if (this._instructionsNumberData.salesListDatas.Count <= RowIndex)
                        {
                            return;
                        }

                        // MoreContent is compared as text, so a provisional detail counts as
                        // unchanged only if the loaded line holds the same display text.
                        if (!this._instructionsNumberData.salesListDatas[RowIndex].MoreContent.Equals(target.MoreContent))
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = changeColor;
                        }
                        else
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = beforeCellColor;
                        }
                    }
                }
                else if (columnName.Equals(clm_InstructionsNumber.Name))
                {

                    if (grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value == null)
                    {
                        target.InstructionsNo = string.Empty;
                    }
                    else
                    {
                        target.InstructionsNo = grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString();
                    }

                    if (_isInstructionsNumber)
                    {

                        if (this._instructionsNumberData.salesListDatas.Count <= RowIndex)
                        {
                            return;
                        }

                        if (!this._instructionsNumberData.salesListDatas[RowIndex].InstructionsNo.Equals(target.InstructionsNo))
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = changeColor;
                        }
                        else
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = beforeCellColor;
                        }
                    }
                }

                else if (columnName.Equals(clm_ModelName.Name))
                {
                    if (grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value == null)
                    {
                        target.ModelName = string.Empty;
                    }
                    else
                    {
                        target.ModelName = grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString();
                    }
                    if (_isInstructionsNumber)
                    {

                        if (this._instructionsNumberData.salesListDatas.Count <= RowIndex)
                        {
                            return;
                        }

                        if (!this._instructionsNumberData.salesListDatas[RowIndex].ModelName.Equals(target.ModelName))
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = changeColor;
                        }
                        else
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = beforeCellColor;
                        }
                    }
                }
                else if (columnName.Equals(clm_Quantity.Name))
                {
                    // An empty quantity is stored as 0, not null, so the line still counts in
                    // setUnitPrice whenever it has a price.
                    if (grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value == null)
                    {
                        target.Quantity = new int?(0);
                    }
                    else
                    {
                        target.Quantity = new int?(int.Parse(grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString()));
                    }
                    if (_isInstructionsNumber)
                    {

                        if (this._instructionsNumberData.salesListDatas.Count <= RowIndex)
                        {
                            return;
                        }

                        // The values differ if either the numbers or the presence of a value
                        // differ.
                        if (this._instructionsNumberData.salesListDatas[RowIndex].Quantity != target.Quantity)
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = changeColor;
                        }
                        else
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = beforeCellColor;
                        }
                    }
                    // Quantity changes the line amount and the totals, so they are recomputed
                    // after the value is stored.
                    this.setUnitPrice();
                }
                else if (columnName.Equals(clm_Unit.Name))
                {
                    if (grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value == null)
                    {
                        target.Unit = 0;
                    }
                    else
                    {
                        target.Unit = int.Parse(grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString());
                    }
                    if (_isInstructionsNumber)
                    {

                        if (this._instructionsNumberData.salesListDatas.Count <= RowIndex)
                        {
                            return;
                        }

                        if (this._instructionsNumberData.salesListDatas[RowIndex].Unit != target.Unit)
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = changeColor;
                        }
                        else
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = beforeCellColor;
                        }
                    }
                }
                else if (columnName.Equals(clm_UnitPrice.Name))
                {
                    string str;
                    // An empty or cleared price stores 0, blanks the amount cell and recomputes
                    // the totals.
                    if (grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value == null || string.IsNullOrEmpty(grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString()))
                    {
                        target.UnitPrice = new double?(0.0);
                        grid.Rows[e.RowIndex].Cells[clm_Amount.Name].Value = string.Empty;
                        this.setUnitPrice();
                        return;
                    }
                    double money;
                    // Text that is not a number resets the cell and the price to 0 and restores
                    // the display format that grid_CellBeginEdit switched for editing.
                    if (!double.TryParse(grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString(), out money))
                    {
                        grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = 0;
                        target.UnitPrice = new double?(0.0);
                        setUnitPrice();
                        grid.Columns[clm_UnitPrice.Name].DefaultCellStyle.Format = clmUnitPriceDefaultCellStyleFormat_EnDouble;
                        return;
                    }

                    // For any Id other than "2", the typed amount becomes UnitPrice and
                    // UnitPriceTax is that amount times 消費税; e.g. 1000 with a factor of 1.1 gives
                    // 1100.
                    str = cmb_TaxationMethod.SelectedItem.Id;
                    if (!str.Equals("2"))
                    {
                        target.UnitPrice = new double?(money);
                        target.UnitPriceTax = new double?(money * (double)this._consumptionTaxTableData.消費税);
                    }
                    else
                    {
                        // With Id "2", the typed amount is kept as UnitPriceTax, and UnitPrice is
                        // the amount minus money / 税 rounded by setFraction. For example, 1000
                        // with a 税 of 11 gives 90.9..., which truncates to 90 without a customer
                        // rounding rule, so UnitPrice is 910.
                        double taxInPrice = money / (double)this._consumptionTaxTableData.税;
                        int roundedTax = this.setFraction(taxInPrice);
                        target.UnitPrice = new double?(money - (double)roundedTax);
                        target.UnitPriceTax = new double?(money);
                    }
                    // This check does not return early, so the totals below are still recomputed
                    // for lines beyond the loaded instruction lines.
                    if (_isInstructionsNumber && this._instructionsNumberData.salesListDatas.Count > RowIndex)
                    {
                        grid.Columns[clm_UnitPrice.Name].DefaultCellStyle.Format = clmUnitPriceDefaultCellStyleFormat_EnDouble;
                        if (this._instructionsNumberData.salesListDatas[RowIndex].UnitPrice != target.UnitPrice)
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = changeColor;
                        }
                        else
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = beforeCellColor;
                        }
                    }

                    this.setUnitPrice();
                    // Restores the display format that grid_CellBeginEdit switched to "N2" for
                    // editing.
                    grid.Columns[clm_UnitPrice.Name].DefaultCellStyle.Format = clmUnitPriceDefaultCellStyleFormat_EnDouble;
                }
                else if (columnName.Equals(clm_Remarks.Name))
                {
                    if (grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value == null)
                    {
                        target.Remarks = string.Empty;
                    }
                    else
                    {
                        target.Remarks = grid.Rows[e.RowIndex].Cells[e.ColumnIndex].Value.ToString();
                    }

                    if (_isInstructionsNumber)
                    {

                        if (this._instructionsNumberData.salesListDatas.Count <= RowIndex)
                        {
                            return;
                        }

                        if (!this._instructionsNumberData.salesListDatas[RowIndex].Remarks.Equals(target.Remarks))
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = changeColor;
                        }
                        else
                        {
                            grid.Rows[e.RowIndex].DefaultCellStyle.BackColor = beforeCellColor;
                        }
                    }
                }
            }
            catch (Exception clsEx)
            {
                MessageBox.Show(clsEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Before a unit price edit, loads the cell with the stored raw price, shown with two
        /// decimals, and treats a missing value as 0. Under taxation method Id "2" the cell gets
        /// UnitPriceTax, since that is the figure grid_CellEndEdit reads back as the typed amount
        /// there; otherwise it gets UnitPrice.
        /// </summary>
        private void grid_CellBeginEdit(Object sender, DataGridViewCellCancelEventArgs e)
        {
            try
            {
                if (grid.Columns[e.ColumnIndex].Name.Equals(clm_UnitPrice.Name))
                {
                    // The placeholder row has no list entry, so its cell keeps whatever it holds.
                    if (this._SalesListDatas.Count == e.RowIndex)
                    {
                        return;
                    }
                    SalesInputData data = this._SalesListDatas[e.RowIndex];
                    grid.Columns[clm_UnitPrice.Name].DefaultCellStyle.Format = "N2";
                    DataGridViewCell cell = grid.Rows[e.RowIndex].Cells[e.ColumnIndex];
                    double value = 0.0;
                    string str = cmb_TaxationMethod.SelectedItem.Id;
                    if (str.Equals("2"))
                    {
                        if (!data.UnitPriceTax.HasValue)
                        {
                            value = 0.0;
                        }
                        else
                        {
                            value = data.UnitPriceTax.Value;
                        }
                    }
                    else if (!data.UnitPrice.HasValue)
                    {
                        value = 0.0;
                    }
                    else
                    {
                        value = data.UnitPrice.Value;
                    }
                    cell.Value = value;
                }
            }
            catch (Exception clsEx)
            {
                MessageBox.Show(clsEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Shows the line built by sample in the grid, appends it to _SalesListDatas and recomputes
        /// the totals.
        /// </summary>
        private void button1_Click(object sender, EventArgs e)
        {
            SalesInputData data = this.sample();
            this.setGridData(data);
            this._SalesListDatas.Add(data);
            this.setUnitPrice();
        }

        /// <summary>
        /// Recomputes the billing date from the current customer, then colours label11 by comparing
        /// the loaded BillingDate with the picker.
        /// </summary>
        private void btn_CutoffDateAuto_Click(object sender, EventArgs e)
        {
            try
            {
                this.setBillingDate(_MasterCustomerRegData);

                if (this._isInstructionsNumber)
                {
                    if (_instructionsNumberData.BillingDate.Value.CompareTo(dtp_BillingDate.Value.Value) != 0)
                    {
                        label11.ForeColor = changeColor;
                    }
                    else
                    {
                        label11.ForeColor = beforeColor;
                    }
                }
                return;
            }
            catch (Exception clsEx)
            {
                MessageBox.Show(clsEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Derives the billing date from the document date and the customer's cutoff days, writes
        /// it to dtp_BillingDate and returns it. It returns null without touching the picker when
        /// the customer data is null, and also when CutoffDate1 or the document date is missing,
        /// showing an error in those two cases. A CutoffDate1 of 0 makes the document date itself
        /// the billing date.
        /// </summary>
        private DateTime? setBillingDate(MasterCustomerRegData data)
        {
            if (data == null)
            {
                return null;
            }

            if (!data.CutoffDate1.HasValue)
            {
                ShowDefaultErrorMessageBox("締日1が設定されていません");
                return null;
            }
            if (!this.dtp_DocumentDate.Value.HasValue)
            {
                ShowDefaultErrorMessageBox("伝票日付が設定されていません");
                return null;
            }

            DateTime targetDateTime = this.dtp_DocumentDate.Value.Value;
            DateTime? returnDate;
            if (data.CutoffDate1.Value == 0)
            {
                returnDate = new DateTime?(this.dtp_DocumentDate.Value.Value);
            }
            else if (targetDateTime.Day <= data.CutoffDate1)
            {
                // A document day up to CutoffDate1 closes on CutoffDate1 in the same month; e.g.
                // day 10 with cutoff 20 gives day 20 of that month.
                returnDate = new DateTime?(this.checkCutoffDate(data.CutoffDate1.Value, this.dtp_DocumentDate.Value.Value));
            }
            else if (!data.CutoffDate2.HasValue)
            {
                // Past CutoffDate1 with no second cutoff, the close moves to CutoffDate1 of the
                // next month; e.g. day 25 with cutoff 20 gives day 20 of the next month.
                returnDate = new DateTime?(this.checkCutoffDate(data.CutoffDate1.Value, this.dtp_DocumentDate.Value.Value));
                returnDate = new DateTime?(returnDate.Value.AddMonths(1));
            }
            else if (targetDateTime.Day < data.CutoffDate2.Value)
            {
                // Before CutoffDate2, the close is CutoffDate2 of the same month; e.g. cutoffs 10
                // and 31 on day 25 give the last day of that month.
                returnDate = new DateTime?(this.checkCutoffDate(data.CutoffDate2.Value, this.dtp_DocumentDate.Value.Value));
            }
            else if (data.CutoffDate1.Value > data.CutoffDate2.Value)
            {
                // When CutoffDate1 is the later day, being past both cutoffs makes the close
                // CutoffDate2 of the next month; e.g. cutoffs 25 and 10 on day 28 give day 10 of
                // the next month.
                returnDate = new DateTime?(this.checkCutoffDate(data.CutoffDate2.Value, this.dtp_DocumentDate.Value.Value));
                returnDate = new DateTime?(returnDate.Value.AddMonths(1));
            }
            else
            {
                // Past both cutoffs with CutoffDate1 the earlier day, the close is CutoffDate1 of
                // the next month; e.g. cutoffs 10 and 20 on day 25 give day 10 of the next month.
                returnDate = new DateTime?(this.checkCutoffDate(data.CutoffDate1.Value, this.dtp_DocumentDate.Value.Value));
                returnDate = new DateTime?(returnDate.Value.AddMonths(1));
            }
            this.dtp_BillingDate.Value = new DateTime?(returnDate.Value);
            // The label colour stays default when no billing date was loaded.
            if (this._isInstructionsNumber) {
                if (!this._instructionsNumberData.BillingDate.HasValue)
                {
                    label11.ForeColor = beforeColor;
                }
                else if (this._instructionsNumberData.BillingDate.Value.CompareTo(this.dtp_BillingDate.Value.Value) != 0)
                {
                    label11.ForeColor = changeColor;
                }
                else
                {
                    label11.ForeColor = beforeColor;
                }
            }
            return returnDate;
        }

        /// <summary>
        /// Returns the cutoff day within the target's month and clamps a day the month lacks to its
        /// last day; e.g. cutoff 31 in a 30-day month gives day 30. A cutoff of 0 returns the
        /// target unchanged, time of day included, while the other cases return midnight.
        /// </summary>
        private DateTime checkCutoffDate(int cutoffDate, System.DateTime targetDateTime)
        {
            DateTime targetDate = targetDateTime;

            DateTime compareTargetDate;
            int Days = DateTime.DaysInMonth(targetDate.Year, targetDate.Month);

            if (cutoffDate == 0)
            {
                compareTargetDate = targetDateTime;
            }
            else if (cutoffDate <= Days)
            {
                compareTargetDate = new DateTime(targetDate.Year, targetDate.Month, cutoffDate);
            }
            else//cutoffDate > Days
            {
                // The first of the month plus one month, minus one day, is the month's last day
                // whatever its length.
                compareTargetDate = new DateTime(targetDate.Year, targetDate.Month, 1, 0, 0, 0);
                compareTargetDate = compareTargetDate.AddMonths(1);
                compareTargetDate = compareTargetDate.AddDays(-1);
            }
            return compareTargetDate;
        }

        /// <summary>
        /// Recomputes the payment date, then colours label12 by comparing the loaded DatePayment
        /// with the picker.
        /// </summary>
        private void btn_DatePaymentAuto_Click(object sender, EventArgs e)
        {
            try
            {
                this.setDatePayment(_MasterCustomerRegData);

                if (this._isInstructionsNumber)
                {
                    if (_instructionsNumberData.DatePayment.Value.CompareTo(dtp_DatePayment.Value.Value) != 0)
                    {
                        label12.ForeColor = changeColor;
                    }
                    else
                    {
                        label12.ForeColor = beforeColor;
                    }
                }
            }
            catch (Exception clsEx)
            {
                MessageBox.Show(clsEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
            }
        }

        /// <summary>
        /// Derives the payment date from the billing date picker rather than the document date, so
        /// setBillingDate must run first. It writes the result to dtp_DatePayment and returns it.
        /// Null customer data returns null, and a missing document date shows an error and returns
        /// null.
        /// </summary>
        private DateTime? setDatePayment(MasterCustomerRegData data)
        {
            if (data == null)
            {
                return null;
            }
            if (!this.dtp_DocumentDate.Value.HasValue)
            {
                ShowDefaultErrorMessageBox("伝票日付が設定されていません");
                return null;
            }

            DateTime targetDateTime = this.dtp_BillingDate.Value.Value;
            // DateRecoveryMonths shifts the billing date by whole months; e.g. billing day 20 with
            // 1 month and recovery day 10 gives day 10 of the following month. A DateRecoveryDay
            // of 0 keeps the shifted day as it is.
            targetDateTime = targetDateTime.AddMonths(data.DateRecoveryMonths.Value);
            if (data.DateRecoveryDay.Value != 0)
            {
                // With no month shift, a billing day past the recovery day moves to the recovery
                // day of the next month, e.g. day 20 with recovery day 10. A day on or before it,
                // e.g. day 5, moves to day 10 of the same month.
                if (targetDateTime.Day > data.DateRecoveryDay.Value && data.DateRecoveryMonths.Value == 0)
                {
                    targetDateTime = this.checkCutoffDate(data.DateRecoveryDay.Value, targetDateTime);
                    targetDateTime = targetDateTime.AddMonths(1);
                }
                else
                {
                    targetDateTime = this.checkCutoffDate(data.DateRecoveryDay.Value, targetDateTime);
                }
            }
            this.dtp_DatePayment.Value = new DateTime?(targetDateTime);

            if (this._isInstructionsNumber)
            {
                if (!this._instructionsNumberData.DatePayment.HasValue)
                {
                    label12.ForeColor = beforeColor;
                }
                else if (this._instructionsNumberData.DatePayment.Value.CompareTo(this.dtp_DatePayment.Value.Value) != 0)
                {
                    label12.ForeColor = changeColor;
                }
                else
                {
                    label12.ForeColor = beforeColor;
                }
            }
            return new DateTime?(targetDateTime);
        }

        /// <summary>
        /// Recomputes the totals for the new tax category, then colours label13 only when the
        /// chosen Id differs from a non-empty loaded TaxCategory.
        /// </summary>
        private void cmb_TaxCategory_SelectionChangeCommitted(Object sender, EventArgs e)
        {
            this.setUnitPrice();
            if (_isInstructionsNumber)
            {
                if (!this._instructionsNumberData.TaxCategory.Equals(this.cmb_TaxCategory.SelectedItem.Id))
                {
                    if (string.IsNullOrEmpty(_instructionsNumberData.TaxCategory))
                    {
                        label13.ForeColor = beforeColor;
                    }
                    else
                    {
                        label13.ForeColor = changeColor;
                    }
                }
                else
                {
                    label13.ForeColor = beforeColor;
                    return;
                }
            }
        }

        /// <summary>
        /// Rounds by the customer's Fraction setting through CommonConstantClass.getFraction;
        /// without a customer or setting it truncates toward zero, e.g. 90.9 gives 90 and -2.5
        /// gives -2.
        /// </summary>
        private int setFraction(double data)
        {
            int returnData = 0;
            if (_MasterCustomerRegData == null
                || !_MasterCustomerRegData.Fraction.HasValue )
            {
                return (int)data;
            }
            returnData = CommonConstantClass.getFraction(data, _MasterCustomerRegData.Fraction.Value);
            return returnData;
        }

        /// <summary>
        /// Recomputes every line's price and amount and the footer totals. Lines missing a price or
        /// a quantity are skipped, contributing nothing to any total. BillingPrice accumulates the
        /// net amount, totalWithTax the amount including tax, and totalTax the tax.
        /// </summary>
        private void setUnitPrice(_UnitPriceType type)
        {
            double BillingPrice = 0.0;
            long totalWithTax = 0L;
            long totalTax = 0L;
            for (int i = 0; i < this._SalesListDatas.Count; i++)
            {
                double unitPrice, lineAmount;
                long conTax;
                SalesInputData data = this._SalesListDatas[i];
                if (data.UnitPrice.HasValue && data.Quantity.HasValue)
                {
                    unitPrice = 0.0;
                    lineAmount = 0;
                    conTax = 0L;
                    
                    // UnitPriceTypeA works from the stored UnitPriceTax. Tax comes from
                    // getAmountTax on that price, BillingPrice adds the rounded line total minus
                    // that tax, and the rounded line total itself feeds totalWithTax.
                    if (type == _UnitPriceType.UnitPriceTypeA)
                    {
                        // The rate-adjusted price is stored back into the line before it is used.
                        data.UnitPriceTax = new double?(this.setRate(data.UnitPriceTax.Value));
                        unitPrice = data.UnitPriceTax.Value;
                        conTax = this.setFraction(this._consumptionTaxTableData.getAmountTax(unitPrice) * data.Quantity.Value);
                        BillingPrice += this.setFraction(unitPrice * data.Quantity.Value) - conTax;

                        // Without a customer, getFraction receives 1 as its mode.
                        int Fraction = 0;
                        if (_MasterCustomerRegData != null)
                        {
                            Fraction = this._MasterCustomerRegData.Fraction.Value;
                        }
                        else
                        {
                            Fraction = 1;
                        }
                        lineAmount = CommonConstantClass.getFraction(unitPrice * data.Quantity.Value, Fraction);

                        totalWithTax += (long)lineAmount;
                    }
                    else
                    {
                        // With _isRate set, the unconverted price is kept in UnitPriceDol before
                        // UnitPrice is overwritten by the converted value truncated to two
                        // decimals.
                        if (_isRate)
                        {
                            data.UnitPriceDol = data.UnitPrice;
                        }

                        data.UnitPrice = new double?(ToRoundDown(this.setRate(data.UnitPrice.Value), 2));
                        unitPrice = data.UnitPrice.Value;
                        // Other types tax the line as unitPrice × quantity × 税率, with each result
                        // rounded by setFraction; e.g. 1000 × 3 with a 税率 of 0.1 gives a conTax of
                        // 300 and adds 3300 to totalWithTax.
                        conTax = this.setFraction(unitPrice * data.Quantity.Value * (double)this._consumptionTaxTableData.税率);
                        totalWithTax += this.setFraction(conTax + unitPrice * data.Quantity.Value);

                        // Under En, BillingPrice adds the rounded gross amount minus the tax, 3000
                        // in that example; otherwise it adds the unrounded net amount.
                        if (rbn_En.Checked)
                        {
                            BillingPrice += (this.setFraction(conTax + (unitPrice * data.Quantity.Value))) - conTax;
                        }
                        else
                        {
                            BillingPrice += (unitPrice * data.Quantity.Value);
                        }

                        lineAmount = data.Quantity.Value * unitPrice;
                    }


                    // roundedLineAmount is computed but feeds no total or display.
                    int roundedLineAmount = this.setFraction(unitPrice);

                    // The grid shows the price truncated to two decimals.
                    this.grid.Rows[i].Cells[this.clm_UnitPrice.Name].Value = ToRoundDown(unitPrice, 2);
                    if (data.Quantity.HasValue)
                    {
                        roundedLineAmount *= data.Quantity.Value;
                        totalTax += conTax;

                        string cmbValue = cmb_TaxationMethod.SelectedItem.Id;
                        // The amount cell is rounded by setFraction, except under taxation method
                        // Id "3" without En, where the raw product keeps its decimals.
                        if (!cmbValue.Equals("3") || rbn_En.Checked)
                        {
                            this.grid.Rows[i].Cells[this.clm_Amount.Name].Value = this.setFraction(lineAmount);
                        }
                        else
                        {
                            this.grid.Rows[i].Cells[this.clm_Amount.Name].Value = lineAmount;
                        }
                    }
                }
            }
            string StringFormat = string.Empty;
            if (rbn_En.Checked)
            {
                StringFormat = EnStringFormat;
            }
            else
            {
                StringFormat = DolStringFormat;
            }

            // tbx_TotalTax receives BillingPrice, the summed net amount, not totalTax.
            // UnitPriceTypeA shows "-" instead, and En drops the decimals by casting to long.
            if (type == _UnitPriceType.UnitPriceTypeA)
            {
                this.tbx_TotalTax.Text = "-";
            }
            else if (rbn_En.Checked)
            {
                this.tbx_TotalTax.Text = string.Format(StringFormat, (long)BillingPrice);
            }
            else
            {
                this.tbx_TotalTax.Text = string.Format(StringFormat, BillingPrice);
            }

            // UnitPriceTypeD replaces the per-line tax sum with tax on the whole BillingPrice;
            // e.g. a BillingPrice of 1005 with a 税率 of 0.1 gives 100.5, which truncates to 100
            // without a customer rounding rule.
            if (_UnitPriceType.UnitPriceTypeD == type)
            {
                totalTax = this.setFraction(BillingPrice * (double)this._consumptionTaxTableData.税率);
            }
            // The summed or recomputed tax goes to txb_Amount_Hidde.
            this.txb_Amount_Hidde.Text = string.Format(StringFormat, totalTax);
            int tmpDiscount = 0;
            // Discount text that is not an integer counts as 0.
            if (!string.IsNullOrEmpty(this.tbx_Discount.Text))
            {
                bool parsed = int.TryParse(this.tbx_Discount.Text, out tmpDiscount);
                if (!parsed)
                {
                    tmpDiscount = 0;
                }
            }

            // UnitPriceTypeD also rebuilds the gross total from BillingPrice plus that tax, 1105
            // in the example, in place of the per-line sums.
            if (_UnitPriceType.UnitPriceTypeD == type)
            {
                totalWithTax = this.setFraction(BillingPrice + totalTax);
            }

            // The discount is subtracted only from the displayed gross total; the net and tax
            // figures are not affected.
            this.tbx_TotalAmount.Text = string.Format(StringFormat, totalWithTax - tmpDiscount);
        }

        /// <summary>
        /// Multiplies the price by the rate in tbx_Rate when _isRate is set; otherwise returns the
        /// price unchanged.
        /// </summary>
        private double setRate(double price)
        {
            Double rate = 0;

            if (_isRate)
            {
                Double.TryParse(tbx_Rate.Text, out rate);
                price *= rate;
            }
            return price;

        }

        // 第二引数分の下位を切り捨てる
        public static double ToRoundDown(double dValue, int iDigits)
        {
            // Truncates toward zero at the given number of decimal places, using Floor for
            // positive values and Ceiling for the rest; e.g. 12.345 and -12.345 with 2 digits give
            // 12.34 and -12.34.
            double dCoef = System.Math.Pow(10, iDigits);

            return dValue > 0 ? System.Math.Floor(dValue * dCoef) / dCoef :
                                System.Math.Ceiling(dValue * dCoef) / dCoef;
        }

        /// <summary>
        /// Clears _isInstructionsNumber first, so change highlighting stays off if this method
        /// returns or throws before Reflection runs.
        /// </summary>
        private void btn_InstructionsNumber_Click(object sender, EventArgs e)
        {
            DBAccess dBAccess = null;

            this._isInstructionsNumber = false;
            try
            {
                if (string.IsNullOrEmpty(this.lbx_InstructionsNumber.Text))
                {
                    ShowDefaultErrorMessageBox("指示書番号を入力してください");
                    return;
                }
                // CR characters are removed and trailing newlines trimmed, so a list ending in a
                // newline adds no empty entry; e.g. "A\r\nB\r\n" becomes ["A","B"]. Blank lines in
                // the middle still produce empty entries.
                string text = lbx_InstructionsNumber.Text.Replace('\r'.ToString(), "");
                text = text.TrimEnd('\n');
                string[] value = text.Split('\n');

                // More than 10 lines are rejected before any connection is opened.
                if (value.Length > 10)
                {
                    ShowDefaultErrorMessageBox("指示書番号が10件を超えています。");
                    return;
                }

                dBAccess = new DBAccess(CommonClassLib.Globals.InitParam);
                dBAccess.Connect();
                List<DataRow> list = new List<DataRow>();
                list = this.get見積データ関係For指示書番号(dBAccess, value);
                this.Reflection(list);
            }
            catch (Exception clsEx)
            {
                MessageBox.Show(clsEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
            }
            finally
            {
                // The connection is closed whether loading succeeds or throws.
                if (dBAccess != null)
                {
                    dBAccess.Disconnect();
                }
            }
        }

        /// <summary>
        /// Finds the customer combo item whose Id equals the typed code, selects it and loads
        /// billing targets using the item's _Code. An unknown code clears the customer, the billing
        /// fields and both dates and sets _MasterCustomerRegData to null, after which
        /// setBillingDate and setDatePayment return null without changes. e.Cancel is never set, so
        /// focus moves on even for an unknown code.
        /// </summary>
        private void tbx_CustomerCode_Validating(object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                bool flag = false;
                int CustomerID = 0;
                foreach (CustomComboBoxItemType item in this.cmb_CustomerName.Items)
                {
                    if (item.Id.Equals(this.tbx_CustomerCode.Text))
                    {
                        CustomerID = int.Parse(item._Code);
                        this.cmb_CustomerName.ItemSelect(item.Id);
                        flag = true;
                        break;
                    }
                }
                if (!flag)
                {
                    this.cmb_CustomerName.ItemSelect(CommonConstantClass._BlankCode);
                    this.dtp_BillingDate.Value = null;
                    this.dtp_DatePayment.Value = null;
                    this.txb_Billing.Text = string.Empty;
                    this.cmb_Billing.ItemSelect(CommonConstantClass._BlankCode);
                    _MasterCustomerRegData = null;
                }
                else
                {
                    this.setBillingData(CustomerID);
                }
                return;
            }
            catch (Exception clsEx)
            {
                MessageBox.Show(clsEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
            }
        }
        private void cmb_CustomerName_SelectionChangeCommitted(Object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Refills the billing combo for the customer, with a blank item first. When at least one
        /// billing target exists, the first is selected and its data, billing date, payment date
        /// and tax settings are applied in that order. Returns whether any target was found; on an
        /// exception it shows the message and returns false, and the connection is closed in every
        /// case.
        /// </summary>
        private bool setBillingData(int 顧客ID)
        {  
            DBAccess dBAccess = null;
            bool returnValue = false;
            try
            {
                cmb_Billing.Clear();
                this.txb_Billing.Text = string.Empty;
                dBAccess = new DBAccess(CommonClassLib.Globals.InitParam);
                dBAccess.Connect();
                DataRowCollection dataRowCollection = dBAccess.Select請求先マスターFor顧客ID(顧客ID);
                
                if (dataRowCollection.Count == 0)
                {
                    returnValue = false;
                }
                else
                {
                    returnValue = true;
                }
                foreach (System.Data.DataRow dataRow in dataRowCollection)
                {
                    CustomComboBoxItemType item = new CustomComboBoxItemType(dataRow["請求先no"].ToString(), dataRow["請求先名"].ToString());
                    this.cmb_Billing.Items.Add(item);
                }
                // The blank item is inserted at index 0 after the loop, so index 1 is the first
                // billing target from the query.
                CustomComboBoxItemType item2 = new CustomComboBoxItemType(CommonConstantClass._BlankCode, CommonConstantClass._BlankName);
                this.cmb_Billing.Items.Insert(0, item2);
                this.cmb_Billing.SelectedIndex = 0;
                if (this.cmb_Billing.Items.Count > 1)
                {
                    this.cmb_Billing.SelectedIndex = 1;
                    this.txb_Billing.Text = cmb_Billing.SelectedItem.Id;
                    this.getBillingData(int.Parse(cmb_Billing.SelectedItem.Id));
                    this.setBillingDate(_MasterCustomerRegData);
                    this.setDatePayment(_MasterCustomerRegData);
                    this.setTaxCategoryANDTaxationMethod();
                }

                if (_isInstructionsNumber)
                {
                    // With no targets the blank item stays selected, and that is what gets
                    // compared with the loaded BillingID.
                    if (!this._instructionsNumberData.BillingID.Equals(this.cmb_Billing.SelectedItem.Id))
                    {
                        label14.ForeColor = changeColor;
                    }
                    else
                    {
                        label14.ForeColor = beforeColor;
                    }
                }
                
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
                returnValue = false;
            }
            finally
            {
                if (dBAccess != null)
                {
                    dBAccess.Disconnect();
                }
            }
            return returnValue;
        }

        /// <summary>
        /// Selects the billing item whose Id equals the typed number and reapplies its data, dates
        /// and tax settings. An unknown number selects the blank item, clears both dates and sets
        /// _MasterCustomerRegData to null.
        /// </summary>
        private void txb_Billing_Validating(Object sender, System.ComponentModel.CancelEventArgs e)
        {
            try
            {
                bool flag = false;
                foreach (CustomComboBoxItemType item in this.cmb_Billing.Items)
                {
                    if (item.Id.Equals(txb_Billing.Text))
                    {
                        cmb_Billing.ItemSelect(item.Id);
                        this.cmb_Billing.ItemSelect(this.tbx_CustomerCode.Text);

                        flag = true;
                        this.getBillingData(int.Parse(item.Id));
                        this.setBillingDate(_MasterCustomerRegData);
                        this.setDatePayment(_MasterCustomerRegData);

                        this.setTaxCategoryANDTaxationMethod();
                        break;
                    }
                }
                if (!flag)
                {
                    this.cmb_Billing.ItemSelect(CommonConstantClass._BlankCode);
                    this.dtp_BillingDate.Value = null;
                    this.dtp_DatePayment.Value = null;
                    _MasterCustomerRegData = null;
                }
            }
            catch (Exception clsEx)
            {
                MessageBox.Show(clsEx.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Hand, MessageBoxDefaultButton.Button1);
            }
        }
    }
}
