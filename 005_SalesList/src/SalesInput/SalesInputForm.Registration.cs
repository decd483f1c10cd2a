/*
 * Handles the register button of the sales input form. It validates the header controls and grid
 * rows, then asks a chain of Yes/No questions that decide whether a delivery slip is issued. It
 * then writes the slip header, its detail rows and the sales master rows derived from them inside
 * one database transaction. setTermsData copies the form controls into _searchData, which the
 * registration method reads for every write; checkEntryData must pass first and uses its own
 * short-lived connection. After the commit, updating a slip that was already billed renames the
 * matching spreadsheet on the shared folder, and a confirmed registration goes on to load billing
 * address data and print. The remaining helpers add or paste grid rows and attach the row-header
 * context menu.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using System.IO;
using CommonProcessLib;
using CommonClassLib;
using CommonClassLib.Db;

namespace SalesInput
{
    public partial class SalesInputForm : Form
    {
        #region btn_Registration_Click(登録ボタン押下で起動)

        /// <summary>登録ボタン押下で起動</summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btn_Registration_Click(object sender, EventArgs e)
        {

            // Declared outside the try so the catch can roll back and the finally can disconnect
            // whatever was opened.
            DBAccess dbAccess = null;

            // True only between Transaction() and Commit(). The catch calls Rollback only while it
            // is set, so a failure before the transaction starts or after the commit never tries
            // to roll back.
            bool isBeginTransaction = false;
            // Holds the answer to the delivery slip question. After the commit, No closes the form
            // without printing, and an interim save forces No.
            DialogResult dialog_res = DialogResult.No;
            try
            {

                // 入力チェック
                if (checkEntryData() == false)
                {
                    // checkEntryData has already shown its message and focused the offending
                    // control, so this only stops the registration.
                    return;
                }

                // 半角スペースの致命的な文字を検索
                bool bl = false;
                string checkedText = txb_Memo.Text; ;
                // The second argument is the field label passed with the text. On false, the whole
                // memo text is selected so the user can correct it at once.
                bl = CommonConstantClass.CheckCode(checkedText, "メモ");
                if (!bl)
                {
                    txb_Memo.Focus();
                    txb_Memo.Select(0, checkedText.Length);
                    return;
                }
                // Walks every grid row, including the trailing new row. Rows whose model-name cell
                // is null are skipped here, because checkEntryData has already rejected empty
                // model names on data rows.
                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    DataGridViewRow gr = grid.Rows[i];
                    var _value = gr.Cells[clm_ModelName.Name].Value;
                    if (_value != null)
                    {
                        checkedText = _value.ToString();
                        bl = CommonConstantClass.CheckCode(checkedText, "品名・型式");
                        if (!bl)
                        {
                            grid.Focus();
                            // Selects the cell that failed CheckCode so focus lands on the exact
                            // row to fix.
                            gr.Cells[clm_ModelName.Name].Selected = true;
                            return;
                        }
                    }
                }

                // 登録確認
                DialogResult dres = MessageBox.Show("登録を行いますか？", "登録確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                if (dres == DialogResult.No)
                {
                    return;
                }

                // 納品書有りの場合
                DialogResult del_dres;
                // Asked only when updating a slip whose loaded data has Billing 1. The same
                // condition is tested after the commit to rename the slip's existing spreadsheet.
                if (_type == SalesInputFormType.SalesInputFormType_UpData && _instructionsNumberData.Billing == 1)
                {
                    del_dres = MessageBox.Show("納品書が既に発行されています。登録しますか？", "登録確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    if (del_dres == DialogResult.No)
                    {
                        return;
                    }
                }

                // 登録・出力ステータス値格納
                setTermsData();

                string _strWMessage;
                DialogResult _dres;
                // Decides Billing. An interim save gives 0 with no prompt. Otherwise a No to the
                // slip question gives 0. A Yes gives 1, unless the customer's PrivateVoucher
                // equals _PrivateVoucherCode, in which case a second prompt decides. Trace: Yes,
                // then No on the second prompt, gives Billing 0 while dialog_res stays Yes.
                if (rdb_Interim.Checked)
                {
                    // 一時保存時は納品書は発行しない
                    dialog_res = DialogResult.No;
                    _searchData.Billing = 0;
                }
                else
                {
                    dialog_res = MessageBox.Show("納品書を出力しますか？", "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                    if (dialog_res == DialogResult.No)
                    {
                        _searchData.Billing = 0;
                    }
                    else
                    {
                        // 専用の納品書を得意先で指定しているか
                        if (CommonConstantClass._PrivateVoucherCode.Equals(_MasterCustomerRegData.PrivateVoucher))
                        {
                            _strWMessage = "専用伝票です。発行しますか？"; ;
                            _dres = MessageBox.Show(_strWMessage, "確認", MessageBoxButtons.YesNo, MessageBoxIcon.Question);
                            if (_dres == DialogResult.No)
                            {
                                _searchData.Billing = 0;
                            }
                            else
                            {
                                _searchData.Billing = 1;
                            }
                        }
                        else
                        {
                            _searchData.Billing = 1;
                        }
                    }
                }

                // Element 1 of the command line is parsed as an int and used as the input, creator
                // and checker employee id. With fewer than two arguments, or a non-numeric one,
                // the parse throws inside the try and the catch reports it.
                string[] commandLineArgs = Environment.GetCommandLineArgs();

                dbAccess = new DBAccess(Globals.InitParam);
                dbAccess.Connect();
                // Set before any write. The catch sets _isClose back to false if anything below
                // throws.
                _isClose = true;
                DialogResult = DialogResult.OK;

                dbAccess.Transaction();

                isBeginTransaction = true;
                // A new slip has an empty number, so the next sequence value is taken inside the
                // transaction and written back to the textbox. Later steps parse both
                // tbx_SlipNum.Text and _searchData.SlipNum.
                if (String.IsNullOrEmpty(tbx_SlipNum.Text))
                {
                    _searchData.SlipNum = dbAccess.Select売上管理テーブルFor伝票番NextVal().ToString();
                    tbx_SlipNum.Text = _searchData.SlipNum;
                }

                // 売上マスター用のデータ
                List<SalesMasterData> massterList = new List<SalesMasterData>();
                // The current maxima are read once and new ids are handed out by incrementing
                // locally. Trace: a sales id maximum of 41 gives 42 to the first new group and 43
                // to the next.
                int _intSalesId = dbAccess.Select売上マスターMAX売上id();
                int _intSalesDetailedId = dbAccess.Select売上詳細マスターMAX売上詳細id();

                // Declared false here; the sales master reorganisation after the SQL switch is
                // guarded by this flag.
                bool _blDeletet = false;

                // 明細用
                foreach (SalesInputData item in _SalesListDatas)
                {
                    // 該当の売上マスターがあるか
                    SalesMasterData _masterData = null;
                    if (String.IsNullOrEmpty(item.InstructionsNo))
                    {
                        // 指示書番号が入力されていない場合
                        if (!item.SalesDetailsID.HasValue)
                        {
                            _intSalesDetailedId++;
                            item.SalesDetailsID = _intSalesDetailedId;
                        }
                    }
                    else
                    {
                        // 指示書番号が入力されている場合
                        foreach (SalesMasterData itemM in massterList)
                        {
                            if (itemM.指示書no.Equals(item.InstructionsNo))
                            {
                                _masterData = itemM;
                            }
                        }
                        if (_masterData == null)
                        {
                            // 同一指示書なし・なしの場合売上マスターに投入
                            _masterData = new SalesMasterData();
                            massterList.Add(_masterData);

                            // 指示書番号に紐づく業務マスターデータ取得
                            _masterData.指示書no = item.InstructionsNo;
                            // Only the first business master row for the number is used. If no row
                            // comes back, the [0] index throws and the catch rolls back.
                            DataRowCollection clms_Business = dbAccess.Select業務マスターFor指示書番号(item.InstructionsNo);
                            DataRow Business = clms_Business[0];


                            // 売上マスターに登録するデータをセットする
                            int _wSalesId;
                            if (item.EarningsID.HasValue)
                            {
                                // An existing sales id is reused so the delete-then-insert below
                                // replaces that master row instead of adding a second one.
                                // _intSalesId is left as it is, so the next new group still
                                // increments from the table maximum.
                                _wSalesId = item.EarningsID.Value;
                            }
                            else {
                                _intSalesId++;
                                _wSalesId = _intSalesId;
                            }
                            // 売上ID
                            var _intEmployee = Int32.Parse(commandLineArgs[1].ToString());
                            _masterData.売上id = _wSalesId;
                            // 業務ID
                            _masterData.業務id = (Int32)Business["業務id"];
                            // 業務詳細ID・・・ 詳細情報設定の次にくるのだが0設定
                            _masterData.業務詳細id = 0;
                            // 入力社員ID
                            _masterData.入力社員id = _intEmployee;
                            // The master's input date is the slip's document date when set,
                            // otherwise the current time.
                            if(_searchData.DocumentDate.HasValue){
                                _masterData.入力日 = _searchData.DocumentDate.Value;
                            } else {
                                _masterData.入力日 = DateTime.Now;
                            }
                            // その他情報・・・ 個別の詳細情報用だが空白
                            _masterData.その他 = String.Empty;
                            // 作成者
                            _masterData.作成者id = _intEmployee;
                            // 確認者
                            _masterData.確認者id = _intEmployee;
                            // 伝票フラグ
                            if (_searchData.Billing == 1)
                            {
                                _masterData.伝票 = true;
                            }
                            else
                            {
                                _masterData.伝票 = false;
                            }
                            // 入金フラグ・・・初回登録
                            _masterData.入金 = false;
                            // 伝票番号
                            _masterData.伝票番号 = Int32.Parse(tbx_SlipNum.Text);
                            // アップデート用
                            item.SlipNum = Int32.Parse(_searchData.SlipNum);
                        }

                        // Every row that carries an instruction number becomes exactly one detail
                        // under its group's master.
                        SalesDetailsMaster _detailsMasters = new SalesDetailsMaster();
                        _masterData.salesDetailsMaster.Add(_detailsMasters);

                        // A row that was never saved gets the next detail id, and the id is
                        // written back to the row so the detail table and the sales detail master
                        // share it. A saved row keeps its id.
                        if (!item.SalesDetailsID.HasValue)
                        {
                            _intSalesDetailedId++;
                            // 売上詳細マスターid
                            _detailsMasters.売上詳細id = _intSalesDetailedId;
                            item.SalesDetailsID = _intSalesDetailedId;
                        }
                        else
                        {
                            _detailsMasters.売上詳細id = item.SalesDetailsID;
                        }

                        // 売上項目
                        DataRowCollection clms_Items = dbAccess.Select売上項目マスターFor売上項目id((int)item.RevenueItemId);
                        DataRow R_Items = clms_Items[0];
                        _detailsMasters.売上id = _masterData.売上id;
                        _detailsMasters.工程no = (int)R_Items["工程no"];
                        _detailsMasters.工程 = item.ProcessName;
                        // Without a process-details number, 工程詳細no keeps its default value.
                        if (item.ProcessDetailsNo.HasValue)
                        {
                            _detailsMasters.工程詳細no = item.ProcessDetailsNo.Value;
                        }
                        _detailsMasters.工程詳細 = item.ProcessMoreName;
                        // Quantity.Value and UnitPrice.Value throw when null; the catch then rolls
                        // the whole registration back.
                        _detailsMasters.数量 = item.Quantity.Value;
                        _detailsMasters.アットマーク = item.UnitPrice.Value;
                        // Both adjustment amounts are always 0 on this path.
                        _detailsMasters.マイナス調整金額 = 0;
                        _detailsMasters.プラス調整金額 = 0;
                        _detailsMasters.備考 = item.Remarks;
                    }
                }

                // 削除リスト内の工程詳細があれば
                foreach (SalesInputData item in _DeleteSalesListDatas)
                {
                    if (item.MoreNum.HasValue)
                    {
                        dbAccess.Delete売上明細テーブル(item.SlipNum, item.MoreNum.Value);
                    }
                }

                // 伝票作成日付と基準日との差
                DateTime _dateCompareTo = dtp_DocumentDate.Value.Value.Date;
                TimeSpan _timeSpan = _dateCompareTo - Threshold_Date_Entry;

                // 原価登録以外は売上詳細IDをクリア
                if (!rbt_Real.Checked)
                {
                    foreach(SalesInputData itemSales in _SalesListDatas){
                        itemSales.SalesDetailsID = null;
                    }
                }

                // SQL処理
                switch (_type)
                {
                    case SalesInputFormType.SalesInputFormType_Insert:
                        // 売上管理テーブル
                        dbAccess.Insert売上管理テーブル(Int32.Parse(_searchData.SlipNum), _searchData.InstructionsNum,
                            Int32.Parse(_searchData.Customer), Int32.Parse(_searchData.SalesRepresentative),
                            _searchData.DocumentDate.Value, _searchData.BillingDate.Value, _searchData.DatePayment.Value,
                            _searchData.TaxCategory, _searchData.Billing, _searchData.Deposit, Int32.Parse(commandLineArgs[1].ToString()),
                            _searchData.BillingNo.Value, _searchData.Memo, _searchData.EstimatedNum, _searchData.TaxationMethod,
                            _searchData.Discount, _searchData.CurrencyFlag, _searchData.ExchangeRate, _searchData.RegistrationStatus, 
                            _searchData.sendStatus);
                        // 明細テーブル
                        SalesInputData itemD = null;
                        // Line numbers follow list order: the first row gets 1 and each later row
                        // gets the previous row's number plus 1, giving 1, 2, 3 for three rows.
                        foreach (SalesInputData item in _SalesListDatas)
                        {
                            item.SlipNum = Int32.Parse(_searchData.SlipNum);
                            if (itemD == null)
                            {
                                item.MoreNum = 1;
                            }
                            else
                            {
                                item.MoreNum = itemD.MoreNum.Value + 1;
                            }
                            // UnitPriceTax.Value throws when null, which rolls the transaction
                            // back.
                            dbAccess.Insert売上明細テーブル(item.SlipNum, item.MoreNum.Value, item.ModelName, item.MoreContent, item.Quantity.Value,
                                item.Unit, item.UnitPrice.Value, item.Remarks, item.InstructionsNo, item.SalesDetailsID, item.UnitPriceTax.Value, item.UnitPriceDol);
                            itemD = item;
                        }
                        break;
                    case SalesInputFormType.SalesInputFormType_UpData:
                        // 売上管理テーブル
                        dbAccess.Update売上管理テーブル(Int32.Parse(_searchData.SlipNum), _searchData.InstructionsNum,
                            Int32.Parse(_searchData.Customer), Int32.Parse(_searchData.SalesRepresentative),
                            _searchData.DocumentDate.Value, _searchData.BillingDate.Value, _searchData.DatePayment.Value,
                            _searchData.TaxCategory, _searchData.Billing, _searchData.Deposit, Int32.Parse(commandLineArgs[1].ToString()),
                            _searchData.BillingNo.Value, _searchData.Memo, _searchData.EstimatedNum, _searchData.TaxationMethod,
                            _searchData.Discount, _searchData.CurrencyFlag, _searchData.ExchangeRate, _searchData.RegistrationStatus, 
                            _searchData.sendStatus);
                        // 詳細テーブル
                        foreach (SalesInputData item in _SalesListDatas)
                        {
                            // Rows with a line number are updated in place by slip and line
                            // number. New rows are appended after the current maximum line number
                            // stored for the slip.
                            if (item.MoreNum.HasValue)
                            {
                                dbAccess.Update売上明細テーブル(item.SlipNum, item.MoreNum.Value, item.ModelName, item.MoreContent, item.Quantity.Value,
                                    item.Unit, item.UnitPrice.Value, item.Remarks, item.InstructionsNo, item.SalesDetailsID, item.UnitPriceTax.Value,  item.UnitPriceDol);
                            }
                            else
                            {
                                item.SlipNum = Int32.Parse(_searchData.SlipNum);
                                int _wmoreMax = dbAccess.Selectt売上明細テーブルMAX詳細番号(item.SlipNum);
                                item.MoreNum = _wmoreMax + 1;
                                dbAccess.Insert売上明細テーブル(item.SlipNum, item.MoreNum.Value, item.ModelName, item.MoreContent, item.Quantity.Value,
                                    item.Unit, item.UnitPrice.Value, item.Remarks, item.InstructionsNo, item.SalesDetailsID, item.UnitPriceTax.Value, item.UnitPriceDol);
                            }
                        }
                        break;
                }

                // 売上マスターへのデータの整理を行う
                if (_blDeletet == false)
                {
                    // Cost registration (status 1) dated on or after the threshold deletes and
                    // reinserts each group's master and details. Any other case only deletes the
                    // masters for these groups and for removed rows. Trace: an estimate (status 0)
                    // leaves no sales master rows for its instruction numbers.
                    if (_searchData.RegistrationStatus == 1 && _timeSpan.Days >= 0)
                    {
                        // 削除リスト内の工程詳細があれば
                        foreach (SalesInputData item in _DeleteSalesListDatas)
                        {
                            if (item.EarningsID.HasValue)
                            {
                                // Removed rows that belonged to a master lose both the master row
                                // and all its detail rows by sales id.
                                dbAccess.Delete売上マスターFor売上id(item.EarningsID.Value);
                                dbAccess.Delete売上詳細マスターFor売上id(item.EarningsID.Value);
                            }
                        }
                        foreach (SalesMasterData item in massterList)
                        {
                            // 登録済みがあれば削除
                            dbAccess.Delete売上マスターFor売上id(item.売上id);
                            // 売上マスターに新規で入力
                            dbAccess.Insert売上マスター(item.売上id, item.業務id, item.業務詳細id, item.入力社員id, item.その他,
                                item.作成者id, item.確認者id, item.伝票, item.入金, item.伝票番号, item.入力日);
                            // All detail rows for the sales id are deleted, then the group's
                            // current details are inserted, so details dropped from the group
                            // disappear.
                            dbAccess.Delete売上詳細マスターFor売上id(item.売上id);
                            foreach (SalesDetailsMaster details in item.salesDetailsMaster)
                            {
                                dbAccess.Insert売上詳細マスター(details.売上詳細id.Value, details.売上id, details.工程no,
                                details.工程, details.工程詳細no, details.工程詳細, details.数量, details.アットマーク,
                                details.マイナス調整金額, details.プラス調整金額, details.備考);
                            }
                        }
                    }
                    else
                    {
                        // 削除リスト内の工程詳細があれば
                        foreach (SalesInputData item in _DeleteSalesListDatas)
                        {
                            if (item.EarningsID.HasValue)
                            {
                                dbAccess.Delete売上マスターFor売上id(item.EarningsID.Value);
                                dbAccess.Delete売上詳細マスターFor売上id(item.EarningsID.Value);
                            }
                        }
                        foreach (SalesMasterData item in massterList)
                        {
                            // 登録済みがあれば削除
                            dbAccess.Delete売上マスターFor売上id(item.売上id);
                            // 売上詳細マスターも
                            dbAccess.Delete売上詳細マスターFor売上id(item.売上id);
                        }
                    }
                }

                // After this point isBeginTransaction is false, so a failure while renaming the
                // file or printing is still reported by the catch but cannot undo the saved data.
                dbAccess.Commit();

                isBeginTransaction = false;
                MessageBox.Show("登録が完了しました", Application.ProductName);

                // 納品書有りの場合フォルダに削除を付与
                if (_type == SalesInputFormType.SalesInputFormType_UpData && _instructionsNumberData.Billing == 1)
                {
                    // 伝票作成日付
                    string documentDate = dtp_DocumentDate.Value.Value.ToString("yyyyMMdd");

                    string documentType = String.Empty;
                    if (_instructionsNumberData.RegistrationStatus == 1)
                    {
                        documentType = "原価登録";
                    }
                    else
                    {
                        documentType = "お客様登録";
                    }

                    string send = String.Empty;
                    if (_instructionsNumberData.sendStatus == 1)
                    {
                        send = "◯";
                    }
                    else
                    {
                        send = "×";
                    }

                    // 検索用ファイル名
                    string wfileName = String.Format("{0}_{1}_{2}_{3}_{4}.xls", tbx_SlipNum.Text, cmb_Billing.SelectedItem.Name,
                        documentDate, documentType, send);

                    if (System.IO.Directory.Exists(Globals.InitParam.NAS.GeneralAffairsPath))
                    {
                        string[] files = System.IO.Directory.GetFiles(Globals.InitParam.NAS.GeneralAffairsPath, wfileName, System.IO.SearchOption.AllDirectories);

                        // Only the first match is renamed. The new name prefixes the old one with
                        // a bracketed delete marker and the current yyMMdd HHmmss, so the old file
                        // stays in the same folder.
                        if (files != null && files.Length > 0)
                        {
                            string fileName = string.Format("【削除_{0} {1}】{2}", DateTime.Now.ToString("yyMMdd"), DateTime.Now.ToString("HHmmss"), wfileName);
                            string renameFilePath = String.Format("{0}\\{1}", Path.GetDirectoryName(files[0]), fileName);
                            File.Move(files[0], renameFilePath);
                        }
                    }
                    else
                    {
                        // When the shared folder is unreachable, only a message is shown; the
                        // registration itself has already been committed.
                        string mes = string.Format("『{0}』 に接続できなかったため 『{1}』 を削除にリネーム出来ませんでした", Globals.InitParam.NAS.GeneralAffairsPath, wfileName);
                        MessageBox.Show(mes, "確認", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    }
                }

                // 登録後の処理
                if (rdb_Interim.Checked)
                {
                    // 一時保存は出力なし
                    Close();

                    return;
                }

                // 登録後の処理
                if (dialog_res == DialogResult.No)
                {
                    Close();
                    return;
                }

                // 納品書出力
                Cursor.Current = Cursors.WaitCursor;
                // Runs on the still-open connection after the commit. It fills _billingMasterData
                // before printingInvoice is called.
                DataRowCollection clms_BillingMaster = dbAccess.Select請求先マスターFor請求先no(Int32.Parse(cmb_Billing.SelectedItem.Id));
                _billingMasterData = new BillingMasterData();
                DataRow R_BillingMaster = clms_BillingMaster[0];
                _billingMasterData.PostCode = R_BillingMaster["郵便番号"].ToString();
                _billingMasterData.Address1 = R_BillingMaster["住所1"].ToString();
                _billingMasterData.Address2 = R_BillingMaster["住所2"].ToString();
                _billingMasterData.Country = R_BillingMaster["国名"].ToString();
                // The honorific column holds a code, which is looked up in the division master to
                // get its display name.
                int _title = (int)R_BillingMaster["敬称"];
                System.Data.DataRowCollection R_clms_Honorific = dbAccess.Select区分マスターFor区分idAnd区分コード(CommonConstantClass.区分コード_敬称, _title);
                _billingMasterData.Title = R_clms_Honorific[0]["名称"].ToString();
                printingInvoice();
                Close();
            }
            catch (Exception wex)
            {
                // Rolls back only when a transaction is open and uncommitted; a failure in Connect
                // or after Commit skips this.
                if (dbAccess != null)
                {
                    if (isBeginTransaction)
                    {
                        dbAccess.Rollback();
                    }
                }
                MessageBox.Show(wex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                // Cleared so the form's close handling knows the registration did not finish.
                _isClose = false;
            }
            finally
            {
                if (dbAccess != null)
                {
                    // Runs on every path, including the early returns after the commit, so the
                    // connection never outlives this handler.
                    dbAccess.Disconnect();
                }
                dbAccess = null;
            }
        }

        #endregion

        /// <summary>登録・出力ステータス値格納</summary>
        private void setTermsData()
        {
            // A fresh object replaces the previous one each time. Fields not assigned below keep
            // their defaults, e.g. Discount when the discount box is empty.
            _searchData = new SalesInputDataForTerms();

            // 指示書番号
            if (!String.IsNullOrEmpty(lbx_InstructionsNumber.Text))
            {
                var instructionNumbers = lbx_InstructionsNumber.Text;
                // A multi-line list becomes a comma list with the trailing comma removed. Trace:
                // "A", newline, "B", newline gives "A,B".
                instructionNumbers = instructionNumbers.Replace(Environment.NewLine, ",");
                instructionNumbers = instructionNumbers.TrimEnd(',');
                _searchData.InstructionsNum = instructionNumbers;
            }

            // 伝票番号
            _searchData.SlipNum = tbx_SlipNum.Text;

            // 見積番号
            if (!String.IsNullOrEmpty(tbx_EstimateNum.Text))
            {
                var estimateNumbers = tbx_EstimateNum.Text;
                estimateNumbers = estimateNumbers.Replace(Environment.NewLine, ",");
                estimateNumbers = estimateNumbers.TrimEnd(',');
                _searchData.EstimatedNum = estimateNumbers;
            }

            // 請求先
            _searchData.BillingNo = Int32.Parse(cmb_Billing.SelectedItem.Id);

            // 顧客CD
            _searchData.Customer = cmb_CustomerName.SelectedItem._Code;

            // 営業担当CD
            CommonControlsLib.Controls.CustomComboBoxItemType selectedItem = cmb_Sales.SelectedItem;
            _searchData.SalesRepresentative = selectedItem.Id;

            // 伝票作成日付
            _searchData.DocumentDate = dtp_DocumentDate.Value;

            // 納入日・請求日
            _searchData.BillingDate = dtp_BillingDate.Value;

            // 入金予定日 
            _searchData.DatePayment = dtp_DatePayment.Value;

            // 課税方法
            _searchData.TaxationMethod = Int32.Parse(cmb_TaxationMethod.SelectedItem.Id);

            // 税区分
            if (cmb_TaxCategory.Enabled)
            {
                selectedItem = cmb_TaxCategory.SelectedItem;
                _searchData.TaxCategory = selectedItem.Id;
            } 
            else
            {
                _searchData.TaxCategory = String.Empty;
            }

            // 伝票発行フラグ
            if (rdb_Confirm.Checked)
            {
                _searchData.Billing = 1;
            }
            else
            {
                _searchData.Billing = 0;
            }

            if (!String.IsNullOrEmpty(tbx_Discount.Text))
            {
                // Int32.Parse throws on text that is not a whole number, e.g. "10.5"; the caller's
                // catch shows the message.
                _searchData.Discount = Int32.Parse(tbx_Discount.Text);
            }

            // 通貨区分フラグ
            if (rbn_En.Checked)
            {
                _searchData.CurrencyFlag = 0;
            } 
            else
            {
                _searchData.CurrencyFlag = 1;
            }

            if (String.IsNullOrEmpty(tbx_Rate.Text))
            {
                _searchData.ExchangeRate = null;
            }
            else
            {
                double rate = 0;
                // The TryParse result is ignored, so text that fails to parse stores 0 rather than
                // null. Trace: "abc" gives ExchangeRate 0.
                double.TryParse(tbx_Rate.Text, out rate);
                _searchData.ExchangeRate = rate;
            }

            // 備考
            _searchData.Memo = txb_Memo.Text;

            // 登録ステータス　外部項目
            if (rbt_Real.Checked) { 
                //実行
                _searchData.RegistrationStatus = 1;
            } else {
                // 見積
                _searchData.RegistrationStatus = 0;
            }

            // メール送信済み　外部項目
            if (rbt_Send.Checked)
            {
                // Stored with the header. The file name after the commit uses the loaded
                // sendStatus, not this one.
                _searchData.sendStatus = 1;
            } else {
                _searchData.sendStatus = 0;
            }

        }

        #region : チェック処理(登録ボタン押下で起動・他所一部に散在(合計金額のチェック等))

        /// <summary>登録ボタン押下で起動・他所一部に散在(合計金額のチェック等)</summary>
        /// <returns></returns>
        private bool checkEntryData()
        {
            #region 変数

            // The connection is opened only after the header checks pass, and the finally
            // disconnects it on every return.
            DBAccess dbAccess = null;
            // 入力チェック用
            string output_string = string.Empty;

            #endregion

            try
            {
                #region 必須入力チェック

                // 顧客
                if (cmb_CustomerName.SelectedItem == null || String.IsNullOrEmpty(cmb_CustomerName.SelectedItem.Id)
                    || cmb_CustomerName.SelectedItem.Id == CommonConstantClass._BlankCode)
                { 
                    ShowDefaultErrorMessageBox("顧客 が選択されていません");
                    cmb_CustomerName.Focus();
                    return false;
                }
                // 営業担当
                if (String.IsNullOrEmpty(cmb_Sales.SelectedItem.Id) || cmb_Sales.SelectedItem.Id == CommonConstantClass._BlankCode)
                {
                    ShowDefaultErrorMessageBox("営業担当 が選択されていません");
                    cmb_Sales.Focus();
                    return false;
                }
                // 請求先
                if (CommonConstantClass._BlankCode.Equals(cmb_Billing.SelectedItem.Id))
                {
                    ShowDefaultErrorMessageBox("請求先 が選択されていません");
                    cmb_Billing.Focus();
                    return false;
                }
                // 請求日
                if (!dtp_BillingDate.Value.HasValue)
                {
                    ShowDefaultErrorMessageBox("請求日 が指定されていません");
                    dtp_BillingDate.Focus();
                    return false;
                }
                // 入金予定日
                if (!dtp_DatePayment.Value.HasValue)
                {
                    ShowDefaultErrorMessageBox("入金予定日 が指定されていません");
                    dtp_DatePayment.Focus();
                    return false;
                }
                
                #endregion

                dbAccess = new DBAccess(Globals.InitParam);
                dbAccess.Connect();

                #region 詳細項目の入力チェック
                // 詳細リストに1でもデータあるかチェック
                if (grid.Rows.Count == 1)
                {
                    ShowDefaultErrorMessageBox("登録できるデータがありません");
                    return false;
                }
                // 購入品名・型式に何か入っていて数量が入力されていない場合
                for (int i = 0; i < grid.Rows.Count; i++)
                {
                    DataGridViewRow gr = grid.Rows[i];
                    if (gr.IsNewRow != true)
                    {
                        // 指示書が設定されている場合詳細必須
                        if (gr.Cells[clm_InstructionsNumber.Name].Value != null && !String.IsNullOrEmpty(gr.Cells[clm_InstructionsNumber.Name].Value.ToString()))
                        {
                            if (gr.Cells[clm_Detail.Name].Value == null || String.IsNullOrEmpty(gr.Cells[clm_Detail.Name].Value.ToString()))
                            {
                                output_string = String.Format("{0}の{1}行目が入力されていません", clm_Detail.HeaderText, i + 1);
                                ShowDefaultErrorMessageBox(output_string);
                                grid.Focus();
                                gr.Cells[clm_Detail.Name].Selected = true;
                                return false;
                            }
                        }
                        if (gr.Cells[clm_InstructionsNumber.Name].Value != null && !String.IsNullOrEmpty(gr.Cells[clm_InstructionsNumber.Name].Value.ToString()))
                        {
                            // The lookup goes through the connection opened above; an instruction
                            // number missing from the business master fails here, before
                            // registration indexes that master's first row.
                            var res = dbAccess.is業務マスターFor指示書番号(gr.Cells[clm_InstructionsNumber.Name].Value.ToString());
                            if (res == false)
                            {
                                output_string = String.Format("{0}の{1}行目。存在しない指示書番号です", clm_InstructionsNumber.HeaderText, i + 1);
                                ShowDefaultErrorMessageBox(output_string);
                                grid.Focus();
                                gr.Cells[clm_InstructionsNumber.Name].Selected = true;
                                return false;
                            }
                        }
                        if (gr.Cells[clm_ModelName.Name].Value == null)
                        {
                            output_string = String.Format("{0}の{1}行目が入力されていません", clm_ModelName.HeaderText, i + 1);
                            ShowDefaultErrorMessageBox(output_string);
                            grid.Focus();
                            gr.Cells[clm_ModelName.Name].Selected = true;
                            return false;
                        }
                        if (gr.Cells[clm_Quantity.Name].Value == null)
                        {
                            output_string = String.Format("{0}の{1}行目が入力されていません", clm_Quantity.HeaderText, i + 1);
                            ShowDefaultErrorMessageBox(output_string);
                            grid.Focus();
                            gr.Cells[clm_Quantity.Name].Selected = true;
                            return false;
                        }
                        if (gr.Cells[clm_UnitPrice.Name].Value == null)
                        {
                            output_string = String.Format("{0}の{1}行目が入力されていません", clm_UnitPrice.HeaderText, i + 1);
                            ShowDefaultErrorMessageBox(output_string);
                            grid.Focus();
                            gr.Cells[clm_UnitPrice.Name].Selected = true;
                            return false;
                        }
                        // 原価登録時は指示書番号が必須
                        if (rbt_Real.Checked && string.IsNullOrEmpty((string)gr.Cells[clm_InstructionsNumber.Name].Value) )
                        {
                            output_string = String.Format("{0}の{1}行目が入力されていません" + "\n" + "原価登録時には指示書番号の入力が必須です", clm_InstructionsNumber.HeaderText, i + 1);
                            ShowDefaultErrorMessageBox(output_string);
                            grid.Focus();
                            gr.Cells[clm_InstructionsNumber.Name].Selected = true;
                            return false;
                        }
                    }
                }

                #endregion

            }
            catch (Exception wex)
            {
                // Any exception counts as a failed check, so registration stops without writing.
                MessageBox.Show(wex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
                return false;
            }
            finally
            {
                if (dbAccess != null)
                {
                    dbAccess.Disconnect();
                }
            }

            return true;
        }

        #endregion

        private void ShowDefaultErrorMessageBox(string msg)
        {
            // The product name is used as the caption; this is the single error-dialog format used
            // by the checks above.
            MessageBox.Show(msg, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
        }

        #region setGridData(グリッドにデータを追加)

        /// <summary>新規データを作成時に使用・マスターデータからグリッドを作成</summary>
        /// <param name="data">追加するデータ</param>
        private void setGridData(SalesInputData data)
        {
            // Rows.Add inserts above the trailing new row, so the added row sits at Count - 2.
            // Trace: 2 data rows plus the new row, then one add, gives Count 4 and index 2.
            grid.Rows.Add();
            // 行の引き出し
            int wrowIdx = grid.Rows.Count - 2;
            DataGridViewRow _row = grid.Rows[wrowIdx];

            // 工程詳細
            setGridClmDetail(data.MoreContent, wrowIdx);
            // 指示書番号
            _row.Cells[clm_InstructionsNumber.Name].Value = data.InstructionsNo;
            // 購入品名・型式
            _row.Cells[clm_ModelName.Name].Value = data.ModelName;
            // 数量
            _row.Cells[clm_Quantity.Name].Value = data.Quantity;
            // 単位
            if (data.Unit != 0)
            {
                _row.Cells[clm_Unit.Name].Value = data.Unit;
            }

            // 課税方法を取得
            CommonControlsLib.Controls.CustomComboBoxItemType taxationMethod = cmb_TaxationMethod.SelectedItem;
            double? _wUnitPrice;
            // 外税 非課税
            if (taxationMethod != null && taxationMethod.Id.Equals("1"))
            {
                _wUnitPrice = data.UnitPriceTax;
            } else
            {
                _wUnitPrice = data.UnitPrice;
            }

            // 単価
            _row.Cells[clm_UnitPrice.Name].Value = _wUnitPrice;
            // 金額
            _row.Cells[clm_Amount.Name].Value = _wUnitPrice * data.Quantity;
            // 備考
            _row.Cells[clm_Remarks.Name].Value = data.Remarks;
            // グリッドにメニュー付け
            _row.HeaderCell.ContextMenuStrip = cms_gridMenu;

            // 追加した行をセンターに持ってくる
            grid.CurrentCell = grid.Rows[wrowIdx].Cells[0];
        }
        #endregion

        #region setPasteGridData(貼り付け用)
        /// <summary>貼り付け用・貼り付けをする際に処理を行う</summary>
        /// <param name="data"></param>
        private void setPasteGridData(SalesInputData data)
        {
            DataGridViewRow _row = new DataGridViewRow();

            // The pasted row goes in above the current row at the same index.
            int wNewNowId = grid.CurrentRow.Index;
            grid.Rows.Insert(wNewNowId, 1);
            _row = grid.Rows[wNewNowId];

            // 指示書番号
            _row.Cells[clm_InstructionsNumber.Name].Value = data.InstructionsNo;
            // 工程詳細
            setGridClmDetail(data.MoreContent, wNewNowId);
            // 購入品名・型式
            _row.Cells[clm_ModelName.Name].Value = data.ModelName;
            // 数量
            _row.Cells[clm_Quantity.Name].Value = data.Quantity;
            // 単位
            if (data.Unit != 0)
            {
                _row.Cells[clm_Unit.Name].Value = data.Unit;
            }
            // 単価
            _row.Cells[clm_UnitPrice.Name].Value = data.UnitPrice;
            // 金額
            _row.Cells[clm_Amount.Name].Value = data.Amount;
            // 備考
            _row.Cells[clm_Remarks.Name].Value = data.Remarks;

            grid.CurrentCell = grid.Rows[wNewNowId].Cells[0];
            data.SlipNum = _SlipNum;
            // Inserted at the same index as the grid row so the list stays aligned with the grid
            // by position. The copy is taken after SlipNum is set, so later changes to data do not
            // reach the stored entry.
            _SalesListDatas.Insert(wNewNowId ,data.DeepCopy());
            SetGridmenu(wNewNowId);
            // Runs after the list entry is inserted, so any price recalculation sees the pasted
            // row.
            setUnitPrice();
        }
        #endregion

        #region サンプルデータを作成
        /// <summary>サンプルデータを作成</summary>
        /// <returns>サンプルデータ</returns>
        private SalesInputData sample()
        {
            // Builds one fixed row with its amount equal to unit price × quantity (150000 × 1).
            SalesInputData data = new SalesInputData();
            data.SlipNum = _SlipNum;
            data.ModelName = "携帯カメラ用レンズ";
            data.Quantity = 1;
            data.Unit = 1;
            data.UnitPrice = 150000;
            data.Amount = 150000;
            data.Remarks = "備考テスト";
            return data;
        }
        #endregion

        #region btn_Cancel_Click(キャンセルボタンが押されたとき起動)
        /// <summary>キャンセルボタンが押されたとき起動</summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btn_Cancel_Click(object sender, EventArgs e)
        {
            // Closes without saving; nothing in this handler touches the database.
            Close();
        }
        #endregion

        #region grid_RowsAdded(gridに行を追加された際起動)

        /// <summary>gridに行を追加された際起動</summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grid_RowsAdded(object sender, DataGridViewRowsAddedEventArgs e)
        {
            try
            {
                // Any failure while attaching the menu is shown, not propagated to the grid event.
                setGridmenu();
            }
            catch (Exception wex)
            {
                MessageBox.Show(wex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error, MessageBoxDefaultButton.Button1);
            }
        }
        #endregion

        /// <summary>
        /// Attaches the row-header menu to the given row. setPasteGridData uses it for the inserted
        /// row.
        /// </summary>
        private void SetGridmenu(int rowIdx)
        {
            // 行の引き出し
            DataGridViewRow _row = grid.Rows[rowIdx];
            // グリッドにメニュー付け
            _row.HeaderCell.ContextMenuStrip = cms_gridMenu;
        }

        #region setGridmenu(グリッドにメニュー付け)
        /// <summary>グリッドにメニュー付け</summary>
        private void setGridmenu()
        {
            // 行の引き出し
            int wrowIdx = grid.Rows.Count - 1;
            DataGridViewRow _row = grid.Rows[wrowIdx];
            // グリッドにメニュー付け
            _row.HeaderCell.ContextMenuStrip = cms_gridMenu;
        }
        #endregion
    }
}
