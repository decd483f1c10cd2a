/*
 * Query helpers for 業務マスター rows, each wrapping one select method of 業務マスターTableAccessor. Every
 * method follows the same sequence: connect the shared PostgreSQL connection, run the select,
 * throw if it reports false, return the accessor's rows or an empty list, and disconnect in
 * finally. Filtering and ordering are done entirely inside the accessor; these methods pass their
 * arguments through unchanged.
 */
using System;
using System.Collections.Generic;
using CommonClassLib.Types;
using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;
using static CommonClassLib.Globals.Accessor.Db;

namespace CommonProcessLib.Process
{
    public  class OperationMaster
    {
        /// <summary>
        /// 業務マスター情報取得
        /// </summary>
        /// <param name="指示書NO">指示書NO</param>
        /// <returns>業務データリスト</returns>
        public static List<業務マスターTableDataSetType> GetDatasBy(string 指示書NO)
        {
            // Connect is outside the try, so a failure here skips the Disconnect in finally.
            PostgreSQL.Connect();
            try
            {
               List<業務マスターTableDataSetType> DataSet = new List<業務マスターTableDataSetType>();

                業務マスターTableAccessor Accessor = new 業務マスターTableAccessor(PostgreSQL);
                // False means the query failed; a 指示書NO that matches nothing returns an empty list
                // instead of throwing.
                if (Accessor.SelectByDirectionsNO(指示書NO) == false)
                {
                    throw new Exception(string.Format("{0}から指示書NO[{1}]の工程情報取得に失敗しました。", "業務マスター", 指示書NO));
                }
                if (Accessor.getData().Count > 0)
                {
                    // When rows exist the accessor's list from getData is returned; otherwise the
                    // empty list created above, so callers never receive null.
                    DataSet = Accessor.getData();
                }
                return DataSet;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                // Disconnect runs after the return value is taken and also after a rethrow, so the
                // connection is closed on both paths.
                PostgreSQL.Disconnect();
            }
        }
       
        /// <summary>
        /// 業務マスター進行中情報取得
        /// </summary>
        /// <returns>業務データリスト</returns>
        public static List<業務マスターTableDataSetType> GetProgresDatas()
        {
            PostgreSQL.Connect();
            try
            {
                List<業務マスターTableDataSetType> DataSet = new List<業務マスターTableDataSetType>();

                業務マスターTableAccessor Accessor = new 業務マスターTableAccessor(PostgreSQL);
                // No filter is passed; which rows count as in progress is decided inside
                // SelectByProgressData.
                if (Accessor.SelectByProgressData() == false)
                {
                    throw new Exception(string.Format("進行中の工程情報取得に失敗しました。", "業務マスター", ""));
                }
                if (Accessor.getData().Count > 0)
                {
                    DataSet = Accessor.getData();
                }
                return DataSet;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                PostgreSQL.Disconnect();
            }
        }
        /// <summary>
        /// 業務マスター集計情報取得
        /// </summary>
        /// <returns>業務データリスト</returns>
        public static List<業務マスターTableDataSetType> GetSummaryDatas(DateTime Start, DateTime End,bool flag)
        {
            PostgreSQL.Connect();
            try
            {
                List<業務マスターTableDataSetType> DataSet = new List<業務マスターTableDataSetType>();

                業務マスターTableAccessor Accessor = new 業務マスターTableAccessor(PostgreSQL);
                // Start, End and flag go to SelectBySuumaryData as given; no range check is done
                // here, so an End before Start is handled however the accessor handles it.
                if (Accessor.SelectBySuumaryData(Start,End,flag) == false)
                {
                    throw new Exception(string.Format("集計対象の工程情報取得に失敗しました。", "業務マスター", ""));
                }
                if (Accessor.getData().Count > 0)
                {
                    DataSet = Accessor.getData();
                }
                return DataSet;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                PostgreSQL.Disconnect();
            }
        }
        /// <summary>
        /// 入力日取得情報取得
        /// </summary>
        /// <returns>業務データリスト</returns>
        public static List<業務マスターTableDataSetType> GetInputDayDatas(string statDay, string endDay)
        {
            PostgreSQL.Connect();
            try
            {
                List<業務マスターTableDataSetType> DataSet = new List<業務マスターTableDataSetType>();

                業務マスターTableAccessor Accessor = new 業務マスターTableAccessor(PostgreSQL);
                // Unlike GetSummaryDatas, the dates here are strings passed without parsing or
                // validation, so their format must match what SelectByInputData expects.
                if (Accessor.SelectByInputData(statDay, endDay) == false)
                {
                    throw new Exception(string.Format("入力日からの工程情報取得に失敗しました。", "業務マスター", ""));
                }
                if (Accessor.getData().Count > 0)
                {
                    DataSet = Accessor.getData();
                }
                return DataSet;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                PostgreSQL.Disconnect();
            }
        }
        /// <summary>
        /// 指示書No取得情報取得
        /// </summary>
        /// <returns>業務データリスト</returns>
        public static List<業務マスターTableDataSetType> GetDirectionNoDatas(string directionno)
        {
            PostgreSQL.Connect();
            try
            {
                List<業務マスターTableDataSetType> DataSet = new List<業務マスターTableDataSetType>();

                業務マスターTableAccessor Accessor = new 業務マスターTableAccessor(PostgreSQL);
                // This uses SelectByDirectionNoData rather than the SelectByDirectionsNO call in
                // GetDatasBy; any difference in the rows returned for the same number comes from
                // those two accessor methods.
                if (Accessor.SelectByDirectionNoData(directionno) == false)
                {
                    throw new Exception(string.Format("指示書noからの工程情報取得に失敗しました。", "業務マスター", ""));
                }
                if (Accessor.getData().Count > 0)
                {
                    DataSet = Accessor.getData();
                }
                return DataSet;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                PostgreSQL.Disconnect();
            }
        }

        /// <summary>
        /// 指示書NO情報取得
        /// </summary>
        /// <returns>指示書NOリスト</returns>
        public static List<業務マスターTableDataSetType> GetNewDirectionNoDatas()
        {
            PostgreSQL.Connect();
            try
            {
                List<業務マスターTableDataSetType> DataSet = new List<業務マスターTableDataSetType>();

                業務マスターTableAccessor Accessor = new 業務マスターTableAccessor(PostgreSQL);
                // Takes no arguments and still returns full 業務マスター rows; which rows count as
                // newest is decided by SelectByNewDirectionData.
                if (Accessor.SelectByNewDirectionData() == false)
                {
                    throw new Exception(string.Format("最新指示書no取得に失敗しました。", "業務マスター", ""));
                }
                if (Accessor.getData().Count > 0)
                {
                    DataSet = Accessor.getData();
                }
                return DataSet;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                PostgreSQL.Disconnect();
            }
        }
    }
}
