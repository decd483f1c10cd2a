/*
 * Registers a work directive and keeps the parts grid in step with a fixed set of ten per-row
 * controls: text boxes, hidden path labels and picture boxes. The grid handlers renumber column 1
 * and copy column 2 into the matching text box. When a row is deleted, they shift the controls'
 * contents up one slot. entryAllData writes the customer, contact person, maker, delivery method,
 * obtained materials, process outlines, work master and work details inside one PostgreSQL
 * transaction. It commits only if every step succeeds and rolls back and rethrows otherwise.
 * checkNewData and checkNewWrkInfo share the NEW_* lists, which entryAllData resets at the start
 * of each save, so these helpers must run only after that reset.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Windows.Forms;

using static CommonClassLib.Globals;
using CommonClassLib.Types.Db;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonProcessLib.DirectDbAccess.process;
using CommonProcessLib.Process;
using CommonProcessLib.Types;
using Excel = Microsoft.Office.Interop.Excel;
using Process = CommonProcessLib.Process;

namespace ProcessDirective
{
    /// <summary>
    /// 指示書登録画面クラス
    /// </summary>
    public partial class RegisterForm : Form
    {
        /// <summary>
        /// セル値変更検知イベント時処理
        /// </summary>
        /// <param name="sender">イベント送信者の参照値</param>
        /// <param name="e">イベント引数</param>
        private void dgvPartsInfo_CellValueChanged(object sender, DataGridViewCellEventArgs e)
        {
            // Walks every grid row to renumber column 1 and copy the part value in column 2 into
            // the matching text box.
            for (int index = 0; index < dgvPartsInfo.RowCount; index++)
            {
                // Only the first ten rows have a text box in partsTexts, so reaching index 10 ends
                // the whole handler rather than skipping one row.
                if (index == 10) 
                {
                    return;
                }
                // インデックスにインデックス番号代入(Mono は同じ値の代入でも CellValueChanged を起こし、新規行には値が残らないので、
                // 入力行の番号が変わる時だけ)
                if (!dgvPartsInfo.Rows[index].IsNewRow && !object.Equals(dgvPartsInfo.Rows[index].Cells[1].Value, index + 1))
                {
                    // Writing a cell from inside this handler raises CellValueChanged again. On
                    // that re-entry the numbers already match, so the equality check stops the
                    // recursion. Example: rows holding 1,2,3 are left untouched, and a row holding
                    // 5 at index 2 is rewritten to 3.
                    dgvPartsInfo.Rows[index].Cells[1].Value = index + 1;
                }
                // 入力フラグがtrueかつ部品番号テキストボックスがnullの場合
                if (this.initFlag && this.partsTexts[index] == null) 
                {
                    // 部品番号を未入力にする
                    this.partsTexts[index].Text = "";
                }
                // 部品判定用DataGridView.Rows[行番号].Cells[セル番号]の値がnull以外の場合
                if (this.dgvPartsInfo.Rows[index].Cells[2].Value != null) 
                {
                    // 自動入力用テキストボックスに判定も用DataGridView.Rows[行番号].Cells[セル番号]を代入
                    this.partsTexts[index].Text = this.dgvPartsInfo.Rows[index].Cells[2].Value.ToString();
                }
                else if (this.initFlag)
                {
                    // 自動入力用テキストボックスを空で代入
                    this.partsTexts[index].Text = "";
                }
            }
        }

        /// <summary>
        /// DataGridView行削除後イベント
        /// </summary>
        /// <param name="sender">イベント送信者の参照値</param>
        /// <param name="e">イベント引数</param>
        private void dgvPartsInfo_UserDeletedRow(object sender, DataGridViewRowEventArgs e)
        {
            // Runs after the row has gone, so RowCount is already one less. Every row is
            // renumbered from 1 without the equality guard used in CellValueChanged. Example:
            // deleting the second of rows 1,2,3,4 leaves 1,2,3.
            for(int index = 0 ; index < dgvPartsInfo.RowCount ; index++)
            {
                // インデックスにインデックス番号代入
                dgvPartsInfo.Rows[index].Cells[1].Value = index + 1;             
            }
        }
        
        /// <summary>
        /// DataGridView行削除前イベント
        /// </summary>
        /// <param name="sender">イベント送信者の参照値</param>
        /// <param name="e">イベント引数</param>
        private void dgvPartsInfo_UserDeletingRow(object sender, DataGridViewRowCancelEventArgs e)
        {
            // 10行目以降はテキストボックス等と対応しないため処理しない
            if (e.Row.Index >= 10)
            {
                // A deleted row at index 10 or beyond has no per-row controls to clear or shift.
                return;
            }
            // 削除行の部品番号テキストボックスを空文字で初期化
            this.partsTexts[e.Row.Index].Text = string.Empty;
            // 削除行の概要シートのファイルパスを空文字に入れる 
            this.invisiblLabels[e.Row.Index].Text = string.Empty;
            // 削除行の作業明細シートのファイルパスを空文字に入れる 
            this.invisiblEntryLabels[e.Row.Index].Text = string.Empty;
            // 削除行の概要シートの画像が貼り付けられているかどうか
            if (this.picBoxs[e.Row.Index].Image != null) 
            {
                // 画像の開放
                this.picBoxs[e.Row.Index].Image.Dispose();
                // 画像の参照解除
                this.picBoxs[e.Row.Index].Image = null;
            }
            // 削除行の以下にあるテキストボックス、非表示ラベルをずらすためのループ
            for (int index = e.Row.Index + 1; index < dgvPartsInfo.RowCount; index++)
            {
                // Controls exist only for indexes 0 to 9, so the shift stops when the next source
                // slot would be index 10. The control at index 9 then stays empty after moving
                // into 8.
                if (index == 10)
                {
                    // Ends the handler, not just the loop, because nothing above index 9 has a
                    // control to move.
                    return;
                }
                // 削除行以下のテキストボックスの値を一つ前のテキストボックスに移し変え
                this.partsTexts[index - 1].Text = this.partsTexts[index].Text;
                // テキストボックスを空文字で初期化
                this.partsTexts[index].Text = string.Empty;
                // 削除行以下の非表示ラベルの値を一つ前の非表示ラベルに移し変え
                this.invisiblLabels[index - 1].Text = this.invisiblLabels[index].Text;
                // 非表示ラベルを空文字で初期化
                this.invisiblLabels[index].Text = string.Empty;
                // 削除行以下の作業用明細非表示ラベルの値を一つ前の非表示ラベルに移し変え
                this.invisiblEntryLabels[index - 1].Text = this.invisiblEntryLabels[index].Text;
                // 非表示ラベルを空文字で初期化
                this.invisiblEntryLabels[index].Text = string.Empty;
                // 一つ前の非表示ラベルの値が空文字ではなかった場合
                if (this.invisiblLabels[index - 1].Text != "") 
                {
                    // 非表示ラベルのファイルパスから画像を読み込み貼り付け
                    Bitmap image = new Bitmap(this.invisiblLabels[index - 1].Text);
                    // The image is reloaded from the path just moved into the previous hidden
                    // label. The old image at this index is disposed right after, so each picture
                    // box keeps only its own bitmap.
                    this.picBoxs[index - 1].Image = image;
                }
                // 削除行以下のpictureBoxに画像が貼り付けられている場合
                if (this.picBoxs[index].Image != null)
                {
                    // 画像の開放
                    this.picBoxs[index].Image.Dispose();
                    // 画像の参照解除
                    this.picBoxs[index].Image = null;
                }
            }
        }

        /// <summary>
        /// SQL文字列リテラル用に値をエスケープする
        /// </summary>
        /// <param name="value">エスケープする値</param>
        /// <returns>エスケープ後の値</returns>
        private static string escapeSql(string value)
        {
            // A null value passes through unchanged instead of throwing on Replace.
            if (value == null)
            {
                // When the result is concatenated into SQL text, C# treats the null as an empty
                // string.
                return null;
            }
            // Doubles each single quote so the value stays inside a quoted SQL literal. Example:
            // a'b becomes a''b.
            return value.Replace("'", "''");
        }

        /// <summary>
        /// 全ての入力欄のデータを格納する
        /// </summary>
        private void entryAllData()
        {
            // Connect is called before the try, so if connecting throws, neither Rollback nor
            // Disconnect runs.
            CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
            // Every write below runs in one transaction. An exception at any step undoes all
            // earlier inserts and deletes, including the master rows added for new names.
            try
            {
                // 追加したデータ名称IDリスト作成
                NEW_DATA_ID = new List<string>();
                // 追加したデータ名称リスト作成
                NEW_DATA_NAME = new List<string>();
                // 追加した工程概要IDリスト作成
                NEW_WRK_INFO_ID = new List<string>();
                // 追加した工程概要名称リスト作成
                NEW_WRK_INFO_NAME = new List<string>();
                // トランザクション開始
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Transaction().Begin();
                // DB操作用オブジェクトを用意
                DbAccesser dataBaseObj = new DbAccesser();
                // 会社名重複チェックSQL用意
                string sql = "SELECT 顧客id FROM 顧客マスター WHERE 会社名= '" + escapeSql(cmbClient.Text) + "'";
                // DBから会社名の取得 SQL発行
                List<List<Object>> datas = dataBaseObj.SelectData(sql);

                // 重複なし
                if (datas.Count == 0)
                {
                    // DBから最大顧客ID取得 SQL用意
                    string sql_maxClient = "SELECT MAX(顧客id) FROM 顧客マスター";
                    // DBから最大顧客IDを取得 SQL発行
                    List<List<Object>> datas_maxClient = dataBaseObj.SelectData(sql_maxClient);
                    // 戻りの値のリストを取得
                    List<Object> maxIdClient = datas_maxClient[0];
                    // 顧客IDに代入
                    CUST_ID = (int)maxIdClient[0] + 1;

                    // 顧客マスター用データセット作成
                    顧客マスターTableDataSetType ClientData = new 顧客マスターTableDataSetType();
                    // 顧客IDに顧客ID代入
                    ClientData.顧客ID = this.CUST_ID;
                    // 会社名にcmbClient.Text代入
                    ClientData.会社名 = cmbClient.Text;
                    // 顧客マスター行追加
                    Process.Client.InsertData(ClientData);

                    //顧客マスターの取引区分を取得中に更新する
                    string strSql = string.Format("Update 顧客マスター set 取引区分='1' where 顧客id='{0}'", this.CUST_ID);
                    // Right after the new customer row is inserted, its 取引区分 is set to '1' with a
                    // plain UPDATE on the new CUST_ID. Example: if the highest existing 顧客id is
                    // 41, the new customer is 42 and row 42 is updated.
                    dataBaseObj.UpdateData2(strSql);

                    // 顧客担当者欄が空じゃない場合
                    if (cmbctctPerson.Text != "")
                    {
                        // 顧客担当者マスター用データセット作成
                        顧客担当者マスターTableDataSetType CurPersonData = new 顧客担当者マスターTableDataSetType();
                        // 顧客IDに作成した顧客ID代入
                        CurPersonData.顧客ID = CUST_ID;
                        // 担当者IDに1代入
                        CurPersonData.担当者ID = 1;
                        //今回の担当者ID記録用
                        CIP_ID = 1;
                        // 氏名にcmbctctPerson.Text代入
                        CurPersonData.氏名 = cmbctctPerson.Text;
                        // 電話番号が空文字じゃない場合
                        if (txtTelNo.Text != "")
                        {
                            // 電話番号にtxtTelNo.Text代入
                            CurPersonData.電話番号 = txtTelNo.Text;
                        }
                        // メールアドレスが空文字じゃない場合
                        if (txtEmail.Text != "")
                        {
                            // 電子メールアドレスにtxtEmail.Text代入
                            CurPersonData.電子メールアドレス = txtEmail.Text;
                        }
                        //顧客担当者マスター行追加
                        Process.ClientPersonInCharge.InsertData(CurPersonData);
                    }
                    // メーカー名が空文字じゃない場合
                    if (cmbMaker.Text != "")
                    {
                        // メーカーマスター用データセット作成
                        メーカーマスターTableDataSetType MakerData = new メーカーマスターTableDataSetType();
                        // メーカーIDに1代入
                        MakerData.メーカーID = "1";
                        // 顧客IDに作成した顧客ID代入
                        MakerData.顧客ID = CUST_ID;
                        // メーカー名にcmbMaker.Text代入
                        MakerData.メーカー名 = cmbMaker.Text;
                        // メーカー部署が空文字じゃない場合
                        if (cmbMakerUnit.Text != "")
                        {
                            // メーカー部署にcmbMakerUnit.Text代入
                            MakerData.メーカー部署 = cmbMakerUnit.Text;
                        }
                        // 最終更新者にログインユーザーID代入
                        MakerData.最終更新者 = LoginUserData.getID();
                        // 最終更新日時に現在日時代入
                        MakerData.最終更新日時 = DateTime.Now;
                        //メーカーマスター行追加
                        Process.Manufacturer.InsertData(MakerData);
                    }

                    //顧客ランクマスター用データセット作成
                    顧客ランクマスターTableDataSetType ClientRankData = new 顧客ランクマスターTableDataSetType();
                    //顧客IDを作成した顧客IDで初期化
                    ClientRankData.顧客ID = CUST_ID;
                    //最大ランクID取得 SQL用意
                    string sql_maxClientRank = "SELECT MAX(ランクid) FROM 顧客ランクマスター";
                    //最大ランクID取得 SQL発行
                    List<List<Object>> datas_maxClientRank = dataBaseObj.SelectData(sql_maxClientRank);
                    //ランクIDに0を代入
                    int maxIdClientRank = 0;
                    //取得結果が存在する時
                    if (datas_maxClientRank.Count != 0)
                    {
                        //ランクIDに取得した最大ランクIDを代入
                        List<Object> data = datas_maxClientRank[0];
                        // MAX over a table always returns one row. If the table is empty, MAX
                        // yields DBNull and the rank id stays 0.
                        if (data[0] != null && !(data[0] is DBNull))
                        {
                            // The cast assumes the rank id column comes back as an int. Example: a
                            // highest rank id of 7 leads to the new rank 8, and an empty table
                            // leads to rank 1.
                            maxIdClientRank = (int)data[0];
                        }
                    }
                    //ランクIDに1を足す
                    ++maxIdClientRank;
                    //ランクIDに作成したランクIDを代入
                    ClientRankData.ランクID = maxIdClientRank;
                    //ランクにFを代入
                    ClientRankData.ランク = "F";
                    //チャージIDにチャージID代入
                    ClientRankData.チャージID = chargeId;
                    //営業担当者IDに選択された営業担当者のIDを代入
                    ClientRankData.営業担当者ID = int.Parse(cmbOperate.SelectedItem.Id);
                    //顧客ランクマスター行追加
                    Process.ClientRank.InsertData(ClientRankData);
                }
                // DBにすでに入力した顧客名がある
                else
                {
                    //顧客マスターの取引区分を取得中に更新する
                    string strSql = string.Format("Update 顧客マスター set 取引区分='1' where 顧客id='{0}'", datas[0][0]);
                    // An existing company is matched by exact name, and only the first returned
                    // row is used both for this update and for CUST_ID.
                    dataBaseObj.UpdateData2(strSql);

                    // 取得した値リスト作成
                    List<Object> datas_Client = datas[0];
                    // 顧客ID取得
                    CUST_ID = (int)datas_Client[0];

                    // 顧客担当者欄が''以外の場合
                    if (cmbctctPerson.Text != "")
                    {
                        // SELECT文に変数を当てはめる
                        string sql_Person = "SELECT 担当者id FROM 顧客担当者マスター WHERE 顧客id = " + CUST_ID + " AND 氏名 = '" + escapeSql(cmbctctPerson.Text) + "'";
                        // DBから入力した担当者名で一致するデータを取得
                        List<List<Object>> datas_Person = dataBaseObj.SelectData(sql_Person);
                        // 取得した値が0件だった場合
                        if (datas_Person.Count == 0)
                        {
                            // SELECT文に変数を当てはめる
                            string sql_null = "SELECT 担当者id FROM 顧客担当者マスター WHERE 顧客id = " + CUST_ID;
                            // DBから顧客IDが一致する担当者の件数を取得(1件もない場合, 0件)
                            List<List<Object>> datas_number = dataBaseObj.SelectData(sql_null);
                            // 既に担当者が登録されている場合
                            if (datas_number.Count != 0)
                            {
                                //顧客IDから最大idを取り出すSQLを生成
                                string sql_Mid = "SELECT MAX(担当者id) FROM 顧客担当者マスター WHERE 顧客id = " + CUST_ID;
                                //最大idを取得
                                List<List<Object>> datas_Mid = dataBaseObj.SelectData(sql_Mid);
                                // This branch runs only when the customer already has contact
                                // persons, so MAX returns a number here. Example: existing ids 1,
                                // 2 and 5 give the new CIP_ID 6.
                                List<Object> data_Mid = datas_Mid[0];
                                //最大idに1足して担当者idに代入
                                CIP_ID = (int)data_Mid[0] + 1;
                            }
                            else
                            {
                                // 担当者IDに1代入
                                CIP_ID = 1;
                            }
                            // 顧客担当者マスター用データセット作成
                            顧客担当者マスターTableDataSetType CurPersonData = new 顧客担当者マスターTableDataSetType();
                            // 顧客IDに取得した顧客ID代入
                            CurPersonData.顧客ID = CUST_ID;
                            // 担当者IDに作成した担当者ID代入
                            CurPersonData.担当者ID = CIP_ID;
                            // 氏名にcmbctctPerson.Text代入
                            CurPersonData.氏名 = cmbctctPerson.Text;
                            // 電話番号が空文字じゃない場合
                            if (txtTelNo.Text != "")
                            {
                                // 電話番号にtxtTelNo.Text代入
                                CurPersonData.電話番号 = txtTelNo.Text;
                            }
                            // メールアドレスが空文字じゃない場合
                            if (txtEmail.Text != "")
                            {
                                // 電子メールアドレスにtxtEmail.Text代入
                                CurPersonData.電子メールアドレス = txtEmail.Text;
                            }
                            // 顧客担当者マスター行追加
                            Process.ClientPersonInCharge.InsertData(CurPersonData);
                        }
                        // 取得した値が0件じゃなかった場合
                        else
                        {
                            // 取得した値のリストを作成
                            List<Object> datas_Person_for = datas_Person[0];
                            // 担当者IDに取得したidを代入
                            CIP_ID = (int)datas_Person_for[0];
                            // 取得したデータを入れるデータセットを作成
                            顧客担当者マスターTableDataSetType CurPersonData = new 顧客担当者マスターTableDataSetType();
                            // SELECT文で絞り込んだ該当データを取得
                            CurPersonData = Process.ClientPersonInCharge._GetData(CUST_ID, (int)datas_Person_for[0]);
                            // 電話番号が空文字じゃない場合
                            if (txtTelNo.Text != "")
                            {
                                // 電話番号にtxtTelNo.Text代入
                                CurPersonData.電話番号 = txtTelNo.Text;
                            }
                            // 電話番号が空文字の場合
                            else
                            {
                                // 電話番号に何も入力しない
                                CurPersonData.電話番号 = null;
                            }
                            // メールアドレスが空文字じゃない場合
                            if (txtEmail.Text != "")
                            {
                                // 電子メールアドレスにtxtEmail.Text代入
                                CurPersonData.電子メールアドレス = txtEmail.Text;
                            }
                            else
                            {
                                // 電子メールアドレスに何も入力しない
                                CurPersonData.電子メールアドレス = null;
                            }
                            // 該当データの削除
                            Process.ClientPersonInCharge.DeleteData((int)datas_Person_for[0], CUST_ID);
                            // 変更したデータを代入する
                            Process.ClientPersonInCharge.InsertData(CurPersonData);
                        }

                        // Skips the update when the directive number text is exactly "sample". The
                        // update is inside the contact-person block, so it runs only when a
                        // contact name was entered.
                        if (!txtDrctvNo.Text.Equals("sample"))
                        { 
                            // アップデート情報取得したデータ用意
                            FieldType CntractType = new FieldType(顧客マスターTableFieldsType.取引区分.Name, CommonClassLib.Types.Db.FieldType.fieldTypes.Varchar, false, false, string.Empty);
                            // アップデート情報に取得したデータ用意
                            FieldValueType CntractTypeFieldValue = new FieldValueType(CntractType, "1");
                            // 顧客取引区分('1','0')を変更する SQL発行
                            Process.Client.UpdateData(this.CUST_ID, CntractTypeFieldValue);
                        }
                    }

                    // メーカー名欄が空文字でない場合
                    if (cmbMaker.Text != "")
                    {
                        // 条件式が入る変数初期化
                        string sql_Maker = string.Empty;

                        // メーカー部署が入力されていた場合
                        if (!string.IsNullOrEmpty(cmbMakerUnit.Text))
                        {
                            // SELECT文に変数を当てはめる
                            sql_Maker = string.Format(" AND メーカー部署 = '{0}'", escapeSql(cmbMakerUnit.Text));
                        }
                        // メーカー部署が入力されていなかった場合
                        else
                        {
                            // SELECT文に変数を当てはめる
                            sql_Maker = string.Format(" AND メーカー部署 IS NULL");
                        }
                        // SELECT文作成
                        string sql_SelectMaker = string.Format("SELECT メーカーid FROM メーカーマスター WHERE 顧客id = {0} AND メーカー名 = '{1}' {2}", this.CUST_ID, escapeSql(cmbMaker.Text),sql_Maker);
                        // メーカー重複チェック
                        List<List<Object>> datas_Maker = dataBaseObj.SelectData(sql_SelectMaker);
                        // 取得した値が0件だった場合
                        if (datas_Maker.Count == 0)
                        {
                            // メーカー全件取得
                            List<メーカーマスターTableDataSetType> Makers = Manufacturer._GetDatas();
                            // ID最大値を初期化
                            int maxId = 0;
                            // メーカーが存在していた場合
                            if (Makers.Count != 0)
                            {
                                // 最大ID=DBから取得した先頭項目のIDを代入
                                maxId = int.Parse(Makers[0].メーカーID);
                                // DBから取得したメーカー件数まで繰り返す
                                for (int i = 0; i < Makers.Count; ++i)
                                {
                                    // IDを数値変換しMaxIdより大きいか
                                    if (maxId < int.Parse(Makers[i].メーカーID))
                                    {
                                        // 各メーカーIDの最大値を取得
                                        maxId = int.Parse(Makers[i].メーカーID);
                                    }
                                }
                            }
                            // 入力された最大値+1処理
                            int inputMaxId = maxId + 1;
                            // メーカーマスター用データセット作成
                            メーカーマスターTableDataSetType MakerData = new メーカーマスターTableDataSetType();
                            // 顧客IDにDBから取得した顧客IDを代入
                            MakerData.顧客ID = CUST_ID;
                            // メーカーIDに作成したメーカーID代入
                            MakerData.メーカーID = inputMaxId.ToString();
                            // メーカー名にcmbMaker.Text代入
                            MakerData.メーカー名 = cmbMaker.Text;
                            // メーカー部署が空文字じゃない場合
                            if (cmbMakerUnit.Text != "")
                            {
                                // メーカー部署にcmbMakerUnit.Text代入
                                MakerData.メーカー部署 = cmbMakerUnit.Text;
                            }
                            // 最終更新者にログインユーザーID代入
                            MakerData.最終更新者 = LoginUserData.getID();
                            // 最終更新日時に現在日時代入
                            MakerData.最終更新日時 = DateTime.Now;
                            // メーカーマスター行追加
                            Process.Manufacturer.InsertData(MakerData);
                        }
                        // 取得した値が0件じゃなかった場合
                        else
                        {
                            // 取得した値のリストを作成
                            List<Object> datas_Maker_for = datas_Maker[0];
                            // 取得したデータを入れるデータセットを作成
                            メーカーマスターTableDataSetType MakerData = new メーカーマスターTableDataSetType();
                            // SELECT文で絞り込んだ該当データを取得
                            MakerData = Process.Manufacturer._GetData(CUST_ID, (string)datas_Maker_for[0]);
                            // メーカー部署が空文字じゃない場合
                            if (cmbMakerUnit.Text != "")
                            {
                                // メーカー部署に文字が入っている場合
                                MakerData.メーカー部署 = cmbMakerUnit.Text;
                            }
                            // メーカー部署に文字がない場合
                            else
                            {
                                // メーカー部署に何も入力しない
                                MakerData.メーカー部署 = null;
                            }
                            // 最終更新者にログインユーザーID代入
                            MakerData.最終更新者 = LoginUserData.getID();
                            // 最終更新日時に現在日時代入
                            MakerData.最終更新日時 = DateTime.Now;
                            // 該当データの削除
                            Process.Manufacturer.DeleteData(CUST_ID, (string)datas_Maker_for[0]);
                            // 変更したデータを代入する
                            Process.Manufacturer.InsertData(MakerData);
                        }
                    }
                }

                //DBから納品方法を取得
                if (cmbHowToDelivery.Text != "")
                {
                    //SELECT文作成
                    string sql_howToDelivery = "SELECT 納入方法id FROM 納入方法マスター WHERE 納入方法 = '" + escapeSql(cmbHowToDelivery.Text) + "'";
                    //SELECT文実行
                    List<List<Object>> datas_howToDelivery = dataBaseObj.SelectData(sql_howToDelivery);
                    // No match on the delivery method name means a new master row is needed. Its
                    // id is one above the largest numeric id among all rows returned by _GetDatas.
                    if (datas_howToDelivery.Count == 0)
                    {
                        //納入方法全件取得
                        List<納入方法マスターTableDataSetType> howToDelivery = HowToDelivery._GetDatas();
                        //納入IDを初期化
                        int maxId_HowToDelivery = 0;
                        // When the list is empty the id base stays 0, so the first delivery method
                        // gets id "1".
                        if (howToDelivery.Count != 0)
                        {
                            //取得したデータの先頭を最大IDとする
                            maxId_HowToDelivery = int.Parse(howToDelivery[0].納入方法ID);
                            // IDs are stored as strings and compared as integers after int.Parse.
                            // Example: "9", "10" and "3" give a maximum of 10 and a new id of
                            // "11", whereas a text comparison would have picked "9".
                            for (int j = 0; j < howToDelivery.Count; ++j)
                            {
                                //値を数値変換しmaxIdより大きいか
                                if (maxId_HowToDelivery < int.Parse(howToDelivery[j].納入方法ID))
                                {
                                    //取得した値から納入方法IDが最大のIDを求める
                                    maxId_HowToDelivery = int.Parse(howToDelivery[j].納入方法ID);
                                }
                            }
                        }
                        //最大の納入方法IDに＋１する
                        int inputMax = maxId_HowToDelivery + 1;
                        //納入方法型のdatasetを作成
                        納入方法マスターTableDataSetType HowToDeliveryData = new 納入方法マスターTableDataSetType();
                        //最大IDを納入方法のIDに代入
                        HowToDeliveryData.納入方法ID = inputMax.ToString();
                        //テキストボックスの値を納入方法名に代入
                        HowToDeliveryData.納入方法名 = cmbHowToDelivery.Text;
                        //ログインしているユーザのID取得
                        HowToDeliveryData.最終更新者 = LoginUserData.getID();
                        //現在の日付を取得
                        HowToDeliveryData.最終更新日時 = DateTime.Now;

                        //納入方法マスター行追加
                        Process.HowToDelivery.InsertData(HowToDeliveryData);
                    }
                }

                // 入力されているのが新規データか取得
                // 新規データな場合マスタに新規データを追加
                checkNewData(cmbGotData1.Text, dataBaseObj);
                // Each call appends at most one id to NEW_DATA_ID and one name to NEW_DATA_NAME,
                // in combo order. A combo with empty text adds nothing, so a list position can
                // differ from the combo number.
                checkNewData(cmbGotData2.Text, dataBaseObj);
                // If this name matches an earlier combo in the same save, the earlier id is reused
                // and no second master row is inserted.
                checkNewData(cmbGotData3.Text, dataBaseObj);
                // After the four calls, each list holds between zero and four entries.
                checkNewData(cmbGotData4.Text, dataBaseObj);

                // 入力されているのが新規データか取得
                // 新規データな場合マスタに新規データを追加
                checkNewWrkInfo(cmbPrcInfo.Text, dataBaseObj);
                // Works like the material calls but fills the NEW_WRK_INFO lists, here from five
                // process-outline combos.
                checkNewWrkInfo(cmbPrcInfo2.Text, dataBaseObj);
                // Each non-empty combo adds exactly one id/name pair, whether the name is new,
                // already in the master table, or repeated from an earlier combo.
                checkNewWrkInfo(cmbPrcInfo3.Text, dataBaseObj);
                // Example: texts A, empty, A give ids [x, x], where x is the id found or created
                // for A.
                checkNewWrkInfo(cmbPrcInfo4.Text, dataBaseObj);
                // After this call the process-outline lists hold between zero and five pairs.
                checkNewWrkInfo(cmbPrcInfo5.Text, dataBaseObj);

                // 業務テーブル用データセット作成
                // ここから業務マスター作成
                //最大業務id取得
                string sql_WorkMaxId = "SELECT MAX(業務id) FROM 業務マスター";
                //最大業務id取得 SQL発行
                List<List<Object>> datas_WorkDataMaxId = dataBaseObj.SelectData(sql_WorkMaxId);
                //戻りの値のリストを取得
                List<Object> maxIdWorkDate = datas_WorkDataMaxId[0];
                //最大業務idを取得
                int maxIdWork = (int)maxIdWorkDate[0];

                // 削除フラグ
                bool bDelFlag = false;

                // 業務マスター登録情報設定
                Hashtable retSetEntryDataWorkMaster = setEntryDataWorkMaster(Register.EntryMode.getMode());

                // 業務マスター登録情報取得
                業務マスターTableDataSetType copyWorkData = (業務マスターTableDataSetType)retSetEntryDataWorkMaster["DATA"];

                // 削除フラグ取得
                bDelFlag = (bool)retSetEntryDataWorkMaster["DELFLAG"];

                // The work row is updated by deleting the row with the same 業務ID and then
                // inserting the new data. When DELFLAG is false, only the insert runs. The flag
                // and data come from the Hashtable keys "DELFLAG" and "DATA".
                if(bDelFlag)
                {
                    // 業務マスター登録データ削除
                    Process.BusinessDataInfo.DeleteData(copyWorkData.業務ID);
                }

                // 業務マスター登録データ登録
                Process.BusinessDataInfo.InsertData(copyWorkData);

                //ここから業務詳細マスター作成
                //画面のデータ取得
                List<業務詳細マスターTableDataSetType> CopyWorkDetaiDatas = setEntryDataWorkDetailMaster( copyWorkData.業務ID );

                // The details follow the same rule as the work row. All detail rows for the 業務ID
                // are deleted before the rows built from the screen are inserted, so a detail row
                // absent from the screen does not survive a re-save.
                if (bDelFlag)
                {
                    // 業務詳細マスター登録データ削除
                    Process.WorkDetailMasterInfo.DeleteData(copyWorkData.業務ID);
                }
                // 業務詳細マスター登録データ登録
                for (int index = 0; index < CopyWorkDetaiDatas.Count; index++)
                {
                    //業務詳細マスター行追加
                    Process.WorkDetailMasterInfo.InsertData(CopyWorkDetaiDatas[index]);
                }

                // 見積No入力済みで見積処理から飛んできた場合
                if (string.IsNullOrEmpty(txtEstimation.Text) == false)
                {
                    //指示書に移行した見積データに登録を行ったので状態フラグを変更する
                    string strSqlPrice = string.Format("Update 見積管理テーブル set 状態フラグ='{0}' where 見積番号='{1}'", "1",escapeSql(this.txtEstimation.Text));
                    // Runs only when an estimate number is shown. The estimate is marked with
                    // 状態フラグ '1' in the same transaction, so it changes only if the directive
                    // commits.
                    dataBaseObj.UpdateData2(strSqlPrice);

                    //見積の編集中を解除
                    strSqlPrice = string.Format("Update 業務マスター set 編集フラグ='0' where 見積書no='{0}'", escapeSql(this.txtEstimation.Text));
                    // Sets 編集フラグ to '0' on every 業務マスター row with this estimate number, not just
                    // one row.
                    dataBaseObj.UpdateData2(strSqlPrice);
                }

                // コミットする
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Transaction().Commit();
            }
            catch (Exception) 
            {
                //ロールバックする
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Transaction().Rollback();
                // Rethrows after the rollback so the caller sees the failure.
                throw;
            }
            finally
            {
                // Disconnect runs after both commit and rollback.
                CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 入手資料が新規追加データか確認し、新規追加データならマスタへ登録を行う
        /// </summary>
        /// <param name="name">入手資料の名称</param>
        /// <param name="dataBaseObj">DBへのアクセス用オブジェクト</param>
        private void checkNewData(string name, DbAccesser dataBaseObj)
        {
            // 空文字なら処理を抜ける
            if (name == "")
            {
                // An empty name adds no entry to the NEW_DATA lists.
                return;
            }

            // 入手資料名称からIDを取得
            string sql = "SELECT 入手資料id FROM 入手資料マスター WHERE 入手資料名 = '" + escapeSql(name) + "'";
            // DBから入手資料名称の取得 SQL発行
            List<List<Object>> datas = dataBaseObj.SelectData(sql);

            // 新規追加した入手資料名称ならその入手資料名称IDを格納し処理を抜ける
            int maxId = 0;
            // Checks names already handled in this save before the database result is used. A name
            // repeated across combos therefore gets the id from its first occurrence and is never
            // inserted twice.
            for (int i = 0; i < NEW_DATA_NAME.Count; ++i)
            {
                // 新しい入手資料名称と等しければ
                if (NEW_DATA_NAME[i] == name)
                {
                    // 同じ入手資料の名称IDを入れる
                    NEW_DATA_ID.Add(NEW_DATA_ID[i]);
                    // 入手資料名称をもう一回満遍なく入れる
                    NEW_DATA_NAME.Add(name);
                    // Leaves with the pair appended even though the SELECT above already ran; its
                    // result is ignored on this path.
                    return;
                }
            }


            // 重複なし
            if (datas.Count == 0)
            {
                // 入手資料全件取得
                List<入手資料マスターTableDataSetType> namePtrns = ObtainingMaterial._GetDatas();

                // 入手資料が存在していた場合
                if (namePtrns.Count != 0)
                {
                    // 最大ID=DBから取得した先頭項目のIDを代入
                    maxId = int.Parse(namePtrns[0].入手資料ID);
                    // DBから取得した入手資料件数まで繰り返す
                    for (int i = 0; i < namePtrns.Count; ++i)
                    {
                        // IDを数値変換しMaxIdより大きいか
                        if (maxId < int.Parse(namePtrns[i].入手資料ID))
                        {
                            // 各入手資料のIDの最大値を取得
                            maxId = int.Parse(namePtrns[i].入手資料ID);
                        }
                    }
                }

                // 入力された最大値+1処理
                int inputMaxId = maxId + 1;

                // 新規入手資料型のdatasetを作成
                入手資料マスターTableDataSetType sourceData = new 入手資料マスターTableDataSetType();
                // The id and name are appended as a pair so the two lists stay index-aligned.
                NEW_DATA_ID.Add(inputMaxId.ToString());
                // Example: if the highest material id is "12", the name is stored as "13" in both
                // the lists and the master row.
                NEW_DATA_NAME.Add(name);

                // The master row reuses the id string just added to NEW_DATA_ID.
                sourceData.入手資料ID = inputMaxId.ToString();
                // The name is stored exactly as entered, without escaping; escaping applies only
                // to the SQL text built above.
                sourceData.入手資料名 = name;
                // Records the logged-in user as the last updater.
                sourceData.最終更新者 = LoginUserData.getID();
                // Uses the local time at the moment of insertion.
                sourceData.最終更新日時 = DateTime.Now;

                // 入手資料のマスタにSQL発行
                ObtainingMaterial.InsertData(sourceData);
            }
            // 重複あり
            else
            {
                // 取得した値のリストを作成
                List<Object> datas_admin = datas[0];
                // A name already in the master table reuses the id from the first matching row.
                // The cast expects the id column to come back as a string.
                NEW_DATA_ID.Add((string)datas_admin[0]);
                // Adds the name so later combos with the same text hit the loop above.
                NEW_DATA_NAME.Add(name);
            }
        }

        /// <summary>
        /// 工程概要が新規追加データか確認し、新規追加データならマスタへ登録を行う
        /// </summary>
        /// <param name="name">工程概要の名称</param>
        /// <param name="dataBaseObj">DBへのアクセス用オブジェクト</param>
        private void checkNewWrkInfo(string name, DbAccesser dataBaseObj)
        {
            // 空文字なら処理を抜ける
            if (name == "")
            {
                // An empty outline name adds nothing to the NEW_WRK_INFO lists.
                return;
            }

            // 工程概要名称からIDを取得
            string sql = "SELECT 工程概要id FROM 工程概要マスター WHERE 工程概要名 = '" + escapeSql(name) + "'";
            // DBから工程概要名称の取得 SQL発行
            List<List<Object>> datas = dataBaseObj.SelectData(sql);

            // 新規追加した工程概要名称ならその工程概要名称IDを格納し処理を抜ける
            for (int i = 0; i < NEW_WRK_INFO_NAME.Count; ++i)
            {
                // 新しい工程概要名称と等しければ
                if (NEW_WRK_INFO_NAME[i] == name)
                {
                    // 同じ工程概要名称の名称IDを入れる
                    NEW_WRK_INFO_ID.Add(NEW_WRK_INFO_ID[i]);
                    // 工程概要名称をもう一回満遍なく入れる
                    NEW_WRK_INFO_NAME.Add(name);
                    // A repeated name gets the id already recorded for it and skips any insert.
                    return;
                }
            }

            // 重複なし
            if (datas.Count == 0)
            {
                // 工程概要全件取得
                List<工程概要マスターTableDataSetType> procInfos = ProcessOutline._GetDatas();

                // Stays 0 when the master table is empty, so the first outline gets id "1".
                int maxId = 0;

                // 工程概要が存在していた場合
                if (procInfos.Count != 0)
                {
                    // 最大ID=DBから取得した先頭項目のIDを代入
                    maxId = int.Parse(procInfos[0].工程概要ID);
                    // DBから取得した工程概要件数まで繰り返す
                    for (int i = 0; i < procInfos.Count; ++i)
                    {
                        // IDを数値変換しMaxIdより大きいか
                        if (maxId < int.Parse(procInfos[i].工程概要ID))
                        {
                            // 各工程概要のIDの最大値を取得
                            maxId = int.Parse(procInfos[i].工程概要ID);
                        }
                    }
                }

                // 入力された最大値+1処理
                int inputMaxId = maxId + 1;

                // 新規工程概要型のdatasetを作成
                工程概要マスターTableDataSetType sourceData = new 工程概要マスターTableDataSetType();
                // The id is appended before the insert. If InsertData throws, the whole
                // transaction is rolled back and entryAllData rebuilds the lists on the next save.
                NEW_WRK_INFO_ID.Add(inputMaxId.ToString());
                // Keeps NEW_WRK_INFO_NAME index-aligned with NEW_WRK_INFO_ID.
                NEW_WRK_INFO_NAME.Add(name);

                // Example: existing ids "2", "15" and "9" give a maximum of 15 and a new id of
                // "16".
                sourceData.工程概要ID = inputMaxId.ToString();
                // Stores the name as typed.
                sourceData.工程概要名 = name;
                // Records the logged-in user as the last updater.
                sourceData.最終更新者 = LoginUserData.getID();
                // Stamps the current local time.
                sourceData.最終更新日時 = DateTime.Now;

                // 工程概要のマスタにSQL発行
                ProcessOutline.InsertData(sourceData);
            }
            // 重複あり
            else
            {
                // 取得した値のリストを作成
                List<Object> datas_admin = datas[0];
                // Reuses the id from the first master row with this name; the cast expects a
                // string id column.
                NEW_WRK_INFO_ID.Add((string)datas_admin[0]);
                // Records the name so a later combo with the same text reuses this id.
                NEW_WRK_INFO_NAME.Add(name);
            }
        }

        /// <summary>
        /// メーカー名重複をなくして返す関数作成
        /// </summary>
        /// <returns>返ってくるデータ</returns>
        private List<メーカーマスターTableDataSetType> makeUniqeMakerMaster(int clientID)
        {
            //メーカーのリスト作成
            List<メーカーマスターTableDataSetType> delMakers = new List<メーカーマスターTableDataSetType>();

            // Replaces the empty list created above with the makers returned for this client.
            delMakers = Manufacturer.GetData(clientID);
            //件数分繰り返す
            for (int j = 0; j < delMakers.Count; ++j)
            {
                //比較する物差しで件数分繰り返す
                for (int i = j + 1; i < delMakers.Count; ++i)
                {
                    //同じ名前で被っていたら削除
                    if (j != delMakers.Count - 1 && i != delMakers.Count - 1 && delMakers[j].メーカー名 == delMakers[i].メーカー名)
                    {
                        // Drops the later entry and keeps the first occurrence at index j.
                        delMakers.RemoveAt(i);
                        // Steps i back because RemoveAt moved the next element into position i, so
                        // that element is still compared.
                        --i;
                    }
                }
            }
            // Returns the same list object that was filtered in place.
            return delMakers;
        }

        /// <summary>
        /// イメージファイルパスを取得
        /// </summary>
        /// <param name="path">ファイルパス</param>
        /// <returns>イメージファイルパス</returns>
        private string getImagePath(string path)
        {
            // Always assigned by one of the two branches below before it is returned.
            string retPath = null;
            //実行ファイルが起動しているディレクトリパス取得
            string currentDirectoryPath = Directory.GetCurrentDirectory();
            //実行ファイルが起動しているディレクトリパスにImgディレクトリを結合
            string imgDirectoryPath = string.Format("{0}\\{1}", currentDirectoryPath, @"Img");

            //Imgディレクトリ存在しない場合
            if (!Directory.Exists(imgDirectoryPath))
            {
                // Creates the Img folder under the process's current working directory, which may
                // differ from the executable's folder.
                Directory.CreateDirectory(imgDirectoryPath);
            }


            //選択されたファイルの拡張子取得する
            string extension = Path.GetExtension(path);

            //拡張子が.pdfの場合
            if (extension.Equals(".pdf") || extension.Equals(".PDF"))
            {
                //pdfファイルを戻り値にセットする
                retPath = ConvertSingleImage(path);
            }
            else
            {
                //画像ファイルを戻り値にセットする
                retPath = path;
            }

            //戻り値を返す
            return retPath;
        }

        /// <summary>
        /// CellStateChangedのイベント(列に応じてIMEモードを切り替え)
        /// </summary>
        /// <param name="sender">CommonControlsLib.Controls.CustomDataGridView</param>
        /// <param name="e">CellState情報</param>
        private void dgvPartsInfo_CellStateChanged(object sender, DataGridViewCellStateChangedEventArgs e)
        {
            // Switches the grid's IME mode based on which column the changed cell is in.
            try
            {
                 // Column 4 turns the IME off, so typing goes in as direct input.
                 if (e.Cell.ColumnIndex == 4)
                {
                    // Disable blocks IME composition while this column's cell is current.
                    dgvPartsInfo.ImeMode = System.Windows.Forms.ImeMode.Disable;  
                }
                else
                {
                    // Every other column leaves the IME state to the user.
                    dgvPartsInfo.ImeMode = System.Windows.Forms.ImeMode.NoControl;  
                }
            }
            catch (Exception ex)
            {
                // Passes any exception on to the caller.
                throw ex;
            }
        }

        /// <summary>
        /// CellPaintingのイベント(行番号表示できるように)
        /// </summary>
        /// <param name="sender">CommonControlsLib.Controls.CustomDataGridView</param>
        /// <param name="e">Paintingインベント</param>
        private void dgvPartsInfo_CellPainting(object sender, DataGridViewCellPaintingEventArgs e)
        {
            // Paints the row number into each row header cell.
            try
            {
                // The row header column has index -1, and RowIndex -1 is the column header row, so
                // only row headers pass this check.
                if (e.ColumnIndex < 0 && e.RowIndex >= 0)
                {
                    // Paints the default header first, including background and border, before the
                    // number is drawn on top.
                    e.Paint(e.ClipBounds, DataGridViewPaintParts.All);

                    // Copies the cell bounds so that Inflate changes only the local rectangle.
                    System.Drawing.Rectangle rect = e.CellBounds;
                    // Shrinks the rectangle by 2 pixels on each side so the number does not touch
                    // the border.
                    rect.Inflate(-2, -2);
                    // Draws the 1-based row number, right-aligned and vertically centred. Example:
                    // RowIndex 0 shows "1".
                    TextRenderer.DrawText(e.Graphics,
                                    (e.RowIndex + 1).ToString(),
                                    e.CellStyle.Font,
                                    rect,
                                    e.CellStyle.ForeColor,
                                    TextFormatFlags.Right | TextFormatFlags.VerticalCenter);
                    // Marks the event as handled so the grid does not repaint the header over the
                    // number.
                    e.Handled = true;
                }
            }
            catch (Exception ex)
            {
                // A painting error is shown in a message box titled with the product name instead
                // of being rethrown.
                MessageBox.Show(ex.Message, Application.ProductName,
                                MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Does nothing when this combo's selection changes.
        /// </summary>
        private void cmbPrcInfo2_SelectedIndexChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Does nothing when this label is clicked.
        /// </summary>
        private void customLabel1_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Does nothing when this text box's text changes.
        /// </summary>
        private void txtParts1_TextChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Does nothing when the branch number text changes.
        /// </summary>
        private void BranchNo_TextChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Does nothing when the estimate number text changes.
        /// </summary>
        private void txtEstimation_TextChanged(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Does nothing when this label is clicked.
        /// </summary>
        private void label14_Click(object sender, EventArgs e)
        {

        }
    }
}
