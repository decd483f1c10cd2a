/*
 * Reads and inserts 納入方法マスター rows through a 納入方法マスターTableAccessor on the shared PostgreSQL
 * connection. GetData (by ID) and GetDatas (all rows) connect before their select and disconnect
 * in finally. _GetDatas and InsertData use the connection as the caller left it, so they suit a
 * caller that has already connected or begun a transaction. A select that returns false, or an
 * Insert result of -1, throws. An empty result comes back as a new empty dataset or list rather
 * than null.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using AccessorGlobal = CommonClassLib.Globals.Accessor;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process {
    /// <summary>
    /// 納入方法
    /// <para name="from">2013-07-30</para>
    /// </summary>
    public class HowToDelivery {
        /// <summary>
        /// 納入方法を取得
        /// <para name="from">2013-07-30</para>
        /// </summary>
        /// <param name="納入方法ID">納入方法ID</param>
        /// <returns>納入方法情報</returns>
        public static 納入方法マスターTableDataSetType GetData(string 納入方法ID) {

            PostgreSQL.Connect();

            try {

                納入方法マスターTableDataSetType dataset = new 納入方法マスターTableDataSetType();

                納入方法マスターTableAccessor htInfoAccessor = new 納入方法マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                // The ID is a string here, unlike the int keys used for the other masters.
                bool res = htInfoAccessor.SelectByKey(納入方法ID);
                if (!res) {
                    throw new Exception(string.Format("{0}から納入方法ID[{1}]の納入方法情報取得に失敗しました。", "納入方法マスター", 納入方法ID));
                }

                // 取得データが０でない
                if (htInfoAccessor.getData().Count > 0) {

                    // 納入方法情報
                    dataset = htInfoAccessor.getData(0);
                }

                // With no matching row, this is the empty dataset created above, not null.
                return dataset;

            } catch (Exception ex) {
                throw ex;

            } finally {
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 納入方法を取得
        /// <para name="from">2013-08-04</para>
        /// </summary>
        /// <returns>納入方法情報一覧</returns>
        public static List<納入方法マスターTableDataSetType> GetDatas() {

            PostgreSQL.Connect();

            try {

                List<納入方法マスターTableDataSetType> dataset = new List<納入方法マスターTableDataSetType>();

                納入方法マスターTableAccessor htInfoAccessor = new 納入方法マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                // Reads every row. A table with no rows still succeeds and yields an empty list.
                bool res = htInfoAccessor.SelectAll();
                if (!res) {
                    throw new Exception(string.Format("{0}からの納入方法情報取得に失敗しました。", "納入方法マスター"));
                }

                // 取得データが０でない
                if (htInfoAccessor.getData().Count > 0) {

                    // 納入方法情報
                    dataset = htInfoAccessor.getData();
                }

                return dataset;

            } catch (Exception ex) {
                throw ex;

            } finally {
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 納入方法を取得
        /// <para name="from">2013-08-04</para>
        /// </summary>
        /// <returns>納入方法情報一覧</returns>
        public static List<納入方法マスターTableDataSetType> _GetDatas() {

            // Same query as GetDatas, but without Connect or Disconnect, so the caller's
            // connection must already be open.
            try {

                List<納入方法マスターTableDataSetType> dataset = new List<納入方法マスターTableDataSetType>();

                納入方法マスターTableAccessor htInfoAccessor = new 納入方法マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                bool res = htInfoAccessor.SelectAll();
                if (!res) {
                    throw new Exception(string.Format("{0}からの納入方法情報取得に失敗しました。", "納入方法マスター"));
                }

                // 取得データが０でない
                if (htInfoAccessor.getData().Count > 0) {

                    // 納入方法情報
                    dataset = htInfoAccessor.getData();
                }

                return dataset;

            } catch (Exception ex) {
                throw ex;

            } 
        }

        /// <summary>
        /// 納入方法マスターテーブルにデータを登録する
        /// <para name="from">2013-08-04</para>
        /// </summary>
        /// <param name="data">納入方法データセット</param>
        /// <returns>成否</returns>
        public static bool InsertData(納入方法マスターTableDataSetType data) {
            try {
                if (data == null) {
                    return false;
                }

                納入方法マスターTableAccessor accessor = new 納入方法マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                // Only -1 counts as failure. Any other Insert result makes the method return true.
                int res = accessor.Insert(data);
                if (res == -1) {
                    throw new Exception(string.Format("{0}から納入方法の登録に失敗しました。", "納入方法マスター"));
                }

                return true;
            } catch (Exception ex) {
                throw ex;
            }
        }

        
    }
}
