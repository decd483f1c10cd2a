/*
 * Static read and write helpers for the 業務マスター table. Each one builds a 業務マスターTableAccessor on the
 * shared AccessorGlobal.Db.PostgreSQL connection and takes its result from getData. GetData (both
 * overloads), GetDataForDailyReport, GetDataForWrkPln and GetLikeData call Connect before their
 * query and Disconnect in finally. GetData2 and the members of the トランザクション付き region never
 * connect, disconnect or start a transaction, so the caller must already hold an open connection.
 * A select that returns false, or an Insert or DeleteByKey result of -1, throws. A select with no
 * rows returns a new empty dataset, or an empty list in GetLikeData, rather than null.
 */
using System;
using System.Collections.Generic;
using AccessorGlobal = CommonClassLib.Globals.Accessor;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process
{
    /// <summary>
    /// 業務回答情報
    /// </summary>
    public class BusinessDataInfo
    {

        /// <summary>
        /// Returns row 0 when any row matches. With no match, callers get a fresh empty dataset,
        /// not null, so "not found" cannot be detected by a null check.
        /// </summary>
        public static 業務マスターTableDataSetType GetData(int 業務ID) {

            // Connect runs before the try, so if Connect itself throws, the Disconnect in finally
            // does not run.
            PostgreSQL.Connect();

            try {

                業務マスターTableDataSetType data = new 業務マスターTableDataSetType();

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                // A false result from the select is treated as a failure and thrown. An empty
                // result is handled separately below.
                if (!accessor.SelectByKey(業務ID)) {
                    throw new Exception(string.Format("{0}から作業ID[{1}]の工程情報取得に失敗しました。", "作業マスター", 業務ID));
                }

                if (accessor.getData().Count > 0) {
                    data = accessor.getData(0);
                }

                return data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally {

                // Runs after a return and after a rethrow alike, so every exit from the try closes
                // the connection.
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 指示書Noで業務Dataを取得(ユーザーControlのみ)
        /// </summary>
        /// <param name="指示書No"></param>
        /// <returns></returns>
        public static 業務マスターTableDataSetType GetData(string 指示書No)
        {

            // Same steps as GetData(int), but looks the row up by 指示書No through
            // SelectByDirectionsNO.
            PostgreSQL.Connect();

            try {

                業務マスターTableDataSetType data = new 業務マスターTableDataSetType();

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                if (!accessor.SelectByDirectionsNO(指示書No)) {
                    throw new Exception(string.Format("{0}から指示書No[{1}]の業務情報取得に失敗しました。", "業務マスター", 指示書No));
                }

                if (accessor.getData().Count > 0) {
                    data = accessor.getData(0);
                }

                return data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally {

                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 指示書Noで業務Dataを取得
        /// </summary>
        /// <param name="指示書No"></param>
        /// <returns></returns>
        public static 業務マスターTableDataSetType GetData2(string 指示書No)
        {
            // Has no Connect or Disconnect, unlike GetData(string), so the caller must connect
            // first and remains responsible for disconnecting.
            try
            {
               
                業務マスターTableDataSetType data = new 業務マスターTableDataSetType();

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                if (!accessor.SelectByDirectionsNO(指示書No))
                {
                    throw new Exception(string.Format("{0}から指示書No[{1}]の業務情報取得に失敗しました。", "業務マスター", 指示書No));
                }

                if (accessor.getData().Count > 0)
                {
                    data = accessor.getData(0);
                }

                return data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }


        public static 業務マスターTableDataSetType GetDataForDailyReport(string 指示書No)
        {

            PostgreSQL.Connect();

            try {

                業務マスターTableDataSetType data = new 業務マスターTableDataSetType();

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                // Only the accessor query differs from GetData(string). The empty-result and error
                // handling are the same.
                if (!accessor.SelectByDirectionsNoForDailyReport(指示書No)) {
                    throw new Exception(string.Format("{0}から指示書No[{1}]の業務情報取得に失敗しました。", "業務マスター", 指示書No));
                }

                if (accessor.getData().Count > 0) {
                    data = accessor.getData(0);
                }

                return data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally {

                PostgreSQL.Disconnect();
            }
        }

        public static 業務マスターTableDataSetType GetDataForWrkPln(string 指示書No)
        {

            PostgreSQL.Connect();

            try {

                業務マスターTableDataSetType data = new 業務マスターTableDataSetType();

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                // Same as GetDataForDailyReport, except that the rows come from
                // SelectByDirectionsNoForWrkPln.
                if (!accessor.SelectByDirectionsNoForWrkPln(指示書No)) {
                    throw new Exception(string.Format("{0}から指示書No[{1}]の業務情報取得に失敗しました。", "業務マスター", 指示書No));
                }

                if (accessor.getData().Count > 0) {
                    data = accessor.getData(0);
                }

                return data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally {

                PostgreSQL.Disconnect();
            }
        }


        /// <summary>
        /// Returns every matching row, not just the first. With no match, the result is a new empty
        /// list.
        /// </summary>
        public static List<業務マスターTableDataSetType> GetLikeData(string 指示書No)
        {

            PostgreSQL.Connect();

            try {

                List<業務マスターTableDataSetType> data = new List<業務マスターTableDataSetType>();

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                if (!accessor.SelectByLikeDirectionNoData(指示書No)) {
                    throw new Exception(string.Format("{0}から指示書No[{1}]の業務情報取得に失敗しました。", "業務マスター", 指示書No));
                }

                if (accessor.getData().Count > 0) {
                    data = accessor.getData();
                }

                return data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally {

                PostgreSQL.Disconnect();
            }
        }



        #region トランザクション付き
        /// <summary>
        /// These two lookups repeat GetData(int) and GetData(string) without touching the
        /// connection. That lets them run inside work the caller has already connected and begun.
        /// </summary>
        public static 業務マスターTableDataSetType _GetData(int 業務ID) {

            try {

                業務マスターTableDataSetType data = new 業務マスターTableDataSetType();

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                if (!accessor.SelectByKey(業務ID)) {
                    throw new Exception(string.Format("{0}から作業ID[{1}]の工程情報取得に失敗しました。", "作業マスター", 業務ID));
                }

                if (accessor.getData().Count > 0) {
                    data = accessor.getData(0);
                }

                return data;
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        public static 業務マスターTableDataSetType _GetData(string 指示書No)
        {

            try {

                業務マスターTableDataSetType data = new 業務マスターTableDataSetType();

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                if (!accessor.SelectByDirectionsNO(指示書No)) {
                    throw new Exception(string.Format("{0}から指示書No[{1}]の業務情報取得に失敗しました。", "業務マスター", 指示書No));
                }

                if (accessor.getData().Count > 0) {
                    data = accessor.getData(0);
                }

                return data;
            }
            catch (Exception ex) {
                throw ex;
            }
        }

        /// <summary>
        /// Null data returns false without touching the database. An Insert result of -1 throws,
        /// and any other result returns true.
        /// </summary>
        public static bool InsertData(業務マスターTableDataSetType data) {


            try {

                if (data == null) {
                    return false;
                }

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                int res = accessor.Insert(data);
                if (res == -1) {
                    throw new Exception(string.Format("{0}から業務情報の登録に失敗しました。", "業務マスター"));
                }


                return true;
            } catch(Exception ex) {

                throw ex;
            }
        }

        /// <summary>
        /// data is the key passed to DeleteByKey. Only -1 throws, so any other result, including 0,
        /// returns true.
        /// </summary>
        public static bool DeleteData(int data) {

            try {

                業務マスターTableAccessor accessor = new 業務マスターTableAccessor(AccessorGlobal.Db.PostgreSQL);

                int res = accessor.DeleteByKey(data);
                if (res == -1) {
                    throw new Exception(string.Format("{0}から業務情報の削除に失敗しました。", "業務マスター"));
                }

                return true;
            }
            catch (Exception ex)
            {
                throw ex;
            }

        }

        #endregion


    }
}
