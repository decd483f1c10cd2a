/*
 * Builds an accounts-receivable spreadsheet for one customer or for all customers as of a chosen
 * date. Load fills the customer combo box with an "all" entry first. The output button then runs
 * three steps in order over the shared _sellTakesResidualDatas list: setSearchData creates one
 * entry per customer, getDBData fills each entry's billed and deposited totals from the database,
 * and ExcelOutput writes one row per entry into a copy of a template workbook. Currency and
 * send-status radio buttons steer both the queries and the amount formatting.
 */
namespace SellTakesResidual
{
    using CommonControlsLib.Controls;
    using CommonProcessLib;
    using System;
    using System.Collections.Generic;
    using System.Data;
    using System.Drawing;
    using System.Globalization;
    using System.Windows.Forms;

    public partial class SellTakesResidualForm : Form
    {
        #region フィールド

        /// <summary>
        /// "C0" is the standard currency format with no decimal places, so 123456.7 prints as
        /// 123,457 with the symbol of whichever culture is passed in.
        /// </summary>
        private static string toStringFormat = "C0";

        /// <summary>
        /// Id of the extra combo box entry that stands for every customer; setSearchData recognises
        /// it and expands it into all real entries.
        /// </summary>
        private static string _AllCode = "-1";
        private static string _AllName = "全て";

        /// <summary>
        /// Rebuilt from scratch on every output click by setSearchData, then filled in place by
        /// getDBData and read by ExcelOutput.
        /// </summary>
        private List<SellTakesResidualData> _sellTakesResidualDatas;

        #endregion

        #region コンストラクタ
        /// <summary>
        /// コンストラクタ
        /// </summary>
        public SellTakesResidualForm()
        {
            this.InitializeComponent();
        }
        #endregion


        #region イベントハンドラー

        private void btn_Output_Click(object sender, EventArgs e)
        {
            //出力
            try
            {
                // The order matters: getDBData and ExcelOutput iterate this list, so it must be
                // rebuilt first. A failure at any step aborts the remaining steps and shows a
                // message box.
                this.setSearchData();
                this.getDBData();
                this.ExcelOutput();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1);
            }
        }

        private void ExcelOutput()
        {
            CommonProcessLib.ExcelOutput.ExcelObject xls = null;
            try
            {
                string SaveFile = string.Empty;
                // The suggested file name embeds the chosen date as yyyyMMdd, for example
                // 売掛残一覧(20240105).xls for 5 January 2024.
                string FileName = string.Format("売掛残一覧({0}).xls", 
                    this.dtp_Calendar.Value.Value.ToString("yyyyMMdd"));
                DialogResult dr = CommonFileDialog.showSaveFileDialog(ref SaveFile, FileName, "Excelファイル(*.xls)|*.xls");
                // Cancelling returns before any file is touched; the finally block still runs but
                // finds xls null.
                if (dr == DialogResult.Cancel)
                {
                    return;
                }
                // The template is found relative to the current working directory, not the
                // executable's folder.
                string TemplateFile = System.IO.Directory.GetCurrentDirectory() + 
                    @"\SellTakesResidualExcel\売掛残テンプレート.xls";

                CultureInfo cultureInfo = null;
                //送付通貨選択
                if (this.rbn_CurrencyEn.Checked)
                {
                    // The culture chosen here only decides how amounts are formatted; which
                    // amounts were fetched was already decided in getDBData by the same radio
                    // button.
                    cultureInfo = CommonConstantClass.EnCultureInfo;
                }
                else
                {
                    cultureInfo = CommonConstantClass.DolCultureInfo;
                }

                // Overwrites any existing file at the chosen path with a fresh copy of the
                // template before it is opened.
                System.IO.File.Copy(TemplateFile, SaveFile, true);
                xls = new CommonProcessLib.ExcelOutput.ExcelObject(false, false, SaveFile);

                // Data rows start at row 10, and each customer's five values sit at positions 2 to
                // 6 of its row.
                int rw = 10;
                int cellW = 2;

                foreach (SellTakesResidualData data in this._sellTakesResidualDatas)
                {
                    // cellW is reset for every entry, so each row starts again at position 2: No,
                    // name, deposit, billing and balance at 2, 3, 4, 5 and 6.
                    cellW = 2;
                    //請求先No
                    xls.SetTextForRange(cellW, rw, cellW, rw, data.請求先no.ToString());
                    cellW++;
                    //請求先名
                    xls.SetTextForRange(cellW, rw, cellW, rw, data.請求先名);
                    cellW++;
                    //入金金額
                    xls.SetTextForRange(cellW, rw, cellW, rw, data.入金金額.ToString(toStringFormat, cultureInfo));
                    cellW++;
                    //請求金額
                    xls.SetTextForRange(cellW, rw, cellW, rw, data.請求金額.ToString(toStringFormat, cultureInfo));
                    cellW++;
                    //売掛残
                    decimal totalAmount = data.get売掛残();
                    // The balance is computed from the amounts that getDBData left in the entry;
                    // an entry with no matching rows still shows 0 for both amounts and 0 for the
                    // balance.
                    xls.SetTextForRange(cellW, rw, cellW, rw, totalAmount.ToString(toStringFormat, cultureInfo).ToString());
                    //罫線
                    xls.SetLine(2, rw, cellW, rw);
                    rw++;
                }
                //入力日
                xls.SetTextForRange(6,7, 6,7, this.dtp_Calendar.Value.Value.ToString("yyyy/MM/dd"));

                // Saves to the copied file and then shows the workbook; Release in finally runs
                // afterwards on success and on failure.
                xls.ExcelSave();
                xls.Visible(true);
            }
            catch (Exception e)
            {
                if (xls != null)
                {
                    // On failure the book is closed before the exception is passed up to the click
                    // handler.
                    xls.CloseBook();
                }
                throw e;
            }
            finally 
            {
                if (xls != null)
                {
                    xls.Release();
                }
            }
        }

        private void getDBData()
        {
            CommonClassLib.Db.DBAccess dba = null;
            try
            {
                int status = 0;
                // The send-status radio buttons map to 1 (◯) or 0 (×) and are passed to the
                // billing queries only; the deposit query takes no status.
                if (this.rbt_Send.Checked)
                {
                    status = 1;
                }
                else
                {
                    status = 0;
                }

                dba = new CommonClassLib.Db.DBAccess(CommonClassLib.Globals.InitParam);
                dba.Connect();

                DataRowCollection rows = null;
                // One connection serves every customer; the finally block disconnects it even if a
                // query or cast fails partway through the list.
                foreach (SellTakesResidualData data in this._sellTakesResidualDatas)
                {
                    rows = null;
                    //請求金額
                    if (this.rbn_CurrencyEn.Checked)
                    {
                        // Takes 金額 from the first returned row. If no rows come back, 請求金額 keeps
                        // the 0 set by Clear, and a DBNull value would fail the decimal cast.
                        rows = dba.Select請求金額合計(data.請求日.Value, data.請求先no, status);
                        if (rows.Count != 0)
                        {
                            DataRow row = rows[0];
                            data.請求金額 = (decimal)row["金額"];
                        }
                    }
                    else
                    {
                        //ドル
                        rows = dba.Select請求金額合計Forドル通貨(data.請求日.Value, data.請求先no, status);
                        // For dollars, the second query is tried only when the first returns no
                        // rows, so a customer's total never combines both queries.
                        if (rows.Count != 0)
                        {
                            DataRow row = rows[0];
                            data.請求金額 = (decimal)row["金額"];
                        }
                        else
                        {
                            //旧システムの明細単位で通貨設定された情報を取得
                            rows = dba.Select請求金額合計Forドル通貨2nd(data.請求日.Value, data.請求先no, status);
                            if (rows.Count != 0)
                            {
                                DataRow row = rows[0];
                                data.請求金額 = (decimal)row["金額"];
                            }
                        }
                    }
                    //入金金額
                    rows = dba.Select入金金額合計(data.入金日.Value, data.請求先no);
                    // As with billing, no rows leaves 入金金額 at 0; both queries take the same date,
                    // because setData copies one calendar value into both fields.
                    if (rows.Count != 0)
                    {
                        DataRow row = rows[0];
                        data.入金金額 = (decimal)row["金額"];
                    }
                }
            }
            catch (Exception e)
            {
                throw e;
            }
            finally 
            {
                if (dba != null)
                {
                    dba.Disconnect();
                }
            }
        }

        private void setSearchData()
        {
            // A new list replaces the previous click's results, so entries never accumulate across
            // outputs.
            this._sellTakesResidualDatas = new List<SellTakesResidualData>();
            // SelectedItem is assumed to be set, which Load guarantees by selecting index 0 after
            // filling the list.
            if (this.cmb_CustomersData.SelectedItem.Id.Equals(_AllCode))
            {
                foreach (CustomComboBoxItemType comboItem in this.cmb_CustomersData.Items)
                {
                    // The "all" entry itself is skipped, so choosing it yields one entry per real
                    // customer in combo box order.
                    if (comboItem.Id.Equals(_AllCode))
                    {
                        continue;
                    }
                    this.setData(comboItem);
                }
            }
            else
            {
                this.setData(this.cmb_CustomersData.SelectedItem);
            }
        }
        
        private void setData(CustomComboBoxItemType itemType)
        {
            SellTakesResidualData data = new SellTakesResidualData();
            // The entry is added before its fields are set; int.Parse throws for a non-numeric Id,
            // and that aborts the whole output.
            this._sellTakesResidualDatas.Add(data);
            data.請求先no = int.Parse(itemType.Id);
            data.請求先名 = itemType.Name;
            //請求日
            data.請求日 = this.dtp_Calendar.Value;
            //入金日
            data.入金日 = this.dtp_Calendar.Value;
        }
        #endregion

        private void SellTakesResidualForm_Load(object sender, EventArgs e)
        {
            try
            {
                if (CommonClassLib.Globals.InitParam.Mode.AppMode.Equals(CommonConstantClass.APP_MODE_CM))
                {
                    // Same CM-mode icon and colour switch as the menu form.
                    this.Icon = global::PayMaster.Properties.Resources.iconM;
                    this.BackColor = CommonConstantClass.CM_FORM_COLOR;
                }

                // Defaults the as-of date to the current moment, time of day included; only the
                // date part is formatted into the file name and sheet.
                this.dtp_Calendar.Value = DateTime.Now;

                // A database failure here is caught below, and the form then opens with an empty
                // customer list.
                this.SetCustomerNameComboBox();
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1);
            }

        }

        private void SetCustomerNameComboBox()
        {
            CommonClassLib.Db.DBAccess dba = null;
            try
            {
                dba = new CommonClassLib.Db.DBAccess(CommonClassLib.Globals.InitParam);
                dba.Connect();

                CustomComboBoxItemType itemType;
                DataRowCollection rows = dba.Select請求先マスター();
                foreach (DataRow row in rows)
                {
                    itemType = new CustomComboBoxItemType(row["請求先no"].ToString(), row["請求先名"].ToString());
                    this.cmb_CustomersData.Items.Add(itemType);
                }
                // Inserted at index 0 only after the database rows are added, so the "all" entry
                // always comes first whatever order the query returns.
                itemType = new CustomComboBoxItemType(_AllCode, _AllName);
                this.cmb_CustomersData.Items.Insert(0, itemType);

                // Selecting index 0 makes "all customers" the default choice.
                cmb_CustomersData.SelectedIndex = 0;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                if (dba != null)
                {
                    dba.Disconnect();
                }
            }
        }

        #region フォーム上のイベント
        private void SellTakesResidualForm_KeyDown(object sender, KeyEventArgs e)
        {
            try
            {
                if (e.KeyCode == Keys.Enter)
                {
                    // Enter moves focus forward to the next control, as Tab does.
                    this.ProcessTabKey(true);
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message, Application.ProductName,
                                MessageBoxButtons.OK,
                                MessageBoxIcon.Error,
                                MessageBoxDefaultButton.Button1);
            }
        }

        #endregion

        private void btnBack_Click(object sender, EventArgs e)
        {
            this.Close();
        }
    }
}
