/*
 * Reads, inserts and deletes rows of the 顧客担当者マスター table, building a new accessor or DBAccess
 * object on every call. The list reads create their own DBAccess from Globals.InitParam and
 * disconnect it in finally. The single-row reads connect the shared Globals PostgreSQL accessor
 * and disconnect it in finally. _GetData, InsertData and DeleteData use the shared accessor
 * without connecting or disconnecting it, so the caller controls that connection and can group
 * several calls inside one. A false select, or a -1 insert or delete count, becomes an Exception
 * that is rethrown to the caller.
 */
using System;
using System.Collections.Generic;

namespace CommonProcessLib.Process
{
  public class ClientPersonInCharge
  {
    /// <summary>
    /// 顧客担当者マスターデータ取得(氏名昇順
    /// </summary>
    /// <returns>List<顧客担当者マスターDataSetType></returns>
    public static System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType> GetData(Int32 顧客ID)
    {
        // Starts as null so the finally can tell whether construction succeeded; if the DBAccess
        // constructor throws, Disconnect is skipped.
        CommonClassLib.Db.DBAccess dbAccess = null;
        System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType> entitys = new System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType>();

        try
        {
          dbAccess = new CommonClassLib.Db.DBAccess(CommonClassLib.Globals.InitParam);
          dbAccess.Connect();

          // No success flag is checked on this path, so whatever list the query for 氏名 ascending
          // order returns for this customer is handed back as is.
          entitys = dbAccess.Select顧客担当者マスターFor氏名昇順(顧客ID);
        }
        catch(Exception ex)
        {
            throw ex;
        }
        finally
        {
          // Runs on both success and failure, so this per-call connection is closed before the
          // list is returned or the exception leaves.
          if(dbAccess != null) dbAccess.Disconnect();
        }

        return entitys;
    }

    /// <summary>
    /// 顧客担当者マスターデータ取得(PK
    /// </summary>
    /// <returns>顧客担当者マスターDataSetType</returns>
    public static CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType GetData(Int32 顧客ID , Int32 担当者id)
    {
        // Connect is outside the try, so if it throws, the finally and its Disconnect do not run.
        CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
        try
        {
            CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType entity = new CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType();
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
            // False means the select itself failed. A successful select that matches no row
            // carries on and returns the empty entity below.
            if (!Accessor.SelectByKey(顧客ID , 担当者id))
            {
                string msg = String.Format("{0}から顧客ID[{1}]の顧客担当者情報取得に失敗しました。", "顧客担当者マスター", 顧客ID);
                throw new Exception(msg);
            }
            if (Accessor.getData().Count > 0)
            {
                // Only row 0 is taken; any further rows are ignored.
                entity = Accessor.getData(0);
            }
            // With no matching row this is the default-constructed entity from above, not null, so
            // callers cannot test for null to detect a missing contact.
            return entity;
        }
        catch (Exception ex)
        {
            throw ex;
        }
        finally
        {
            // Calls Disconnect on the shared accessor even if a caller had connected it earlier,
            // so code already inside its own connected sequence should use _GetData.
            CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
        }
    }

    /// <summary>
    ///  顧客担当者情報を取得(未コネ用
    /// </summary>
    /// <param name="顧客ID">顧客ID</param>
    /// <returns>顧客情報</returns>
    public static CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType _GetData(Int32 顧客ID, Int32 担当者id)
    {
        // Same lookup as the two-key GetData, but with no Connect or Disconnect. The shared
        // accessor is used in whatever connection state the caller left it, and it is left that
        // way afterward.
        try
        {
            CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType entity = new CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType();
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
            if (!Accessor.SelectByKey(顧客ID , 担当者id))
            {
                string msg = String.Format("{0}から顧客ID[{1}]の顧客担当者情報取得に失敗しました。", "顧客担当者マスター", 顧客ID);
                throw new Exception(msg);
            }
            if (Accessor.getData().Count > 0)
            {
                entity = Accessor.getData(0);
            }
            return entity;
        }
        catch (Exception ex)
        {
            throw ex;
        }
    }

    /// <summary>
    /// 顧客担当者マスターデータ取得
    /// </summary>
    /// <returns>List<顧客担当者マスターDataSetType></returns>
    public static System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType> GetDatas()
    {
        CommonClassLib.Db.DBAccess dbAccess = null;
        System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType> entitys = new System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType>();

        try
        {
          dbAccess = new CommonClassLib.Db.DBAccess(CommonClassLib.Globals.InitParam);
          dbAccess.Connect();

          entitys = dbAccess.Select顧客担当者マスターFor氏名昇順();
        }
        catch(Exception ex)
        {
            throw ex;
        }
        finally
        {
          if(dbAccess != null) dbAccess.Disconnect();
        }

        return entitys;
    }

    /// <summary>
    /// 顧客担当者情報取得
    /// </summary>
    /// <returns>CIPDatas</returns>
    public static CommonProcessLib.Types.ClientPersonInChargeData GetCIPDatas(Int32 顧客ID, Int32 担当者ID)
    {
        CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
        try
        {
            // Set顧客担当者 runs only when a row was found. A missing contact therefore yields a
            // wrapper on which it was never called.
            CommonProcessLib.Types.ClientPersonInChargeData registedData = new CommonProcessLib.Types.ClientPersonInChargeData();
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
            // 担当者ID is numbered per customer, so the customer is part of the key.
            if (!Accessor.SelectByKey(顧客ID, 担当者ID))
            {
                string msg = String.Format("{0}から担当者ID[{1}]の顧客情報取得に失敗しました。", "顧客担当者マスター", 担当者ID);
                throw new Exception(msg);
            }
            if (Accessor.getData().Count > 0)
            {
                registedData.Set顧客担当者(Accessor.getData(0));
            }
            return registedData;
        }
        catch (Exception ex)
        {
            throw ex;
        }
        finally
        {
            CommonClassLib.Globals.Accessor.Db.PostgreSQL.Disconnect();
        }
    }

    /// <summary>
    ///  顧客担当者情報登録
    /// </summary>
    /// <param name="data">顧客担当者情報</param>
    /// <returns>登録結果</returns>
    public static Boolean InsertData(CommonClassLib.Types.Db.Tables.PostgreSQL.顧客担当者マスターTableDataSetType data)
    {
        try
        {
            // A null record returns false without touching the database. This is the only path
            // that returns false, since every failure below throws.
            if (data == null) return false;

            CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor Accessor = new 
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
            Int32 resRecords = Accessor.Insert(data);
            // Only -1 counts as failure; a count of 0 still returns true.
            if (resRecords == -1)
            {
                string msg = String.Format("{0}から顧客担当者情報の登録に失敗しました。", "顧客担当者マスター");
                throw new Exception(msg);
            }
            return true;
        }
        catch (Exception ex)
        {
            throw ex;
        }
    }

    /// <summary>
    ///  顧客担当者情報削除
    /// </summary>
    /// <param name="tantouId">担当者ID</param>
    /// <param name="kokyakuID">顧客ID</param>
    /// <returns>削除結果</returns>
    public static Boolean DeleteData(Int32 tantouId, Int32 kokyakuID)
    {
        try
        {
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor Accessor = new 
            CommonClassLib.Accessor.Db.Tables.PostgreSQL.顧客担当者マスターTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
            // Arguments go in as (tantouId, kokyakuID), with 担当者ID first. This is the reverse of
            // the (顧客ID, 担当者ID) order that this class passes to SelectByKey, so callers must
            // follow this method's own signature.
            Int32 resRecords = Accessor.DeleteByKey(tantouId, kokyakuID);
            if (resRecords == -1)
            {
                string msg = String.Format("{0}から顧客担当者情報の削除に失敗しました。", "顧客担当者マスター");
                throw new Exception(msg);
            }
            // As in InsertData, any count other than -1, including 0, returns true.
            return true;
        }
        catch (Exception ex)
        {
            throw ex;
        }
    }

  }
}
