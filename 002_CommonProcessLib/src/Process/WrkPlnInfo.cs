/*
 * Reads rows of the 作業予定設定テーブル table through the shared Globals PostgreSQL accessor and returns
 * them as lists. Four methods connect the shared accessor before their try and disconnect it in
 * finally, while GetDataForNoConnect does neither and runs on whatever connection the caller set
 * up. GetDatasBy and WrkPlnGetDatas have the same body, both calling SelectByIdAndDay with the
 * 社員ID; GetDatasByForRepetition calls SelectByIdAndDay3 with an extra SQL string, and GetData
 * calls SelectAll. A false select raises an Exception, and an empty result gives an empty list,
 * never null.
 */
using System;
using System.Collections.Generic;

using CommonClassLib.Types.Db.Tables.PostgreSQL;
using CommonClassLib.Accessor.Db.Tables.PostgreSQL;

namespace CommonProcessLib.Process
{
  public class WrkPlnInfo
  {
    /// <summary>
    /// 作業予定設定テーブルデータ取得
    /// </summary>
    /// <returns>List<作業予定設定テーブルDataSetType></returns>
    public static System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>
      GetDatasBy(Int32 社員ID)
    {
      // Connect is before the try, so a throw here bypasses the finally. Once inside the try,
      // Disconnect always runs, even when the caller had already connected the shared accessor
      // itself.
      CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
      try
      {
        System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType> datas = new System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>();


        CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
        // False from the accessor means the query failed, not that it found nothing; an empty
        // result passes on to the Count check below.
        bool Process = Accessor.SelectByIdAndDay(社員ID);
        if ( !Process )
        {
          String Message = String.Format("{0}から社員ID[{1}]の社員情報取得に失敗しました。" , "作業予定設定テーブル" , 社員ID );

          throw new Exception( Message );
        }

        // With no rows the new empty list created above is kept and returned.
        if (Accessor.getData().Count > 0)
        {
          datas = Accessor.getData();
        }

        return datas;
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
    /// 作業予定設定テーブルデータ取得
    /// </summary>
    /// <returns>List<作業予定設定テーブルDataSetType></returns>
    public static System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>
      GetDatasByForRepetition(Int32 社員ID, String appendSQL)
    {
      CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
      try
      {
        System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType> datas = new System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>();


        CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
        // appendSQL goes to SelectByIdAndDay3 exactly as given. This method neither checks nor
        // alters it, so its content is left to the caller.
        bool Process = Accessor.SelectByIdAndDay3(社員ID, appendSQL);
        if (!Process)
        {
          String Message = String.Format("{0}から社員ID[{1}]の社員情報取得に失敗しました。", "作業予定設定テーブル", 社員ID);

          throw new Exception(Message);
        }

        if (Accessor.getData().Count > 0)
        {
          datas = Accessor.getData();
        }

        return datas;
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
    /// 作業予定設定テーブルデータ取得
    /// </summary>
    /// <returns>List<作業予定設定テーブルDataSetType></returns>
    public static System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>
          WrkPlnGetDatas(Int32 社員ID)
    {
      CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
      try
      {
        System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType> datas = new System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>();


        CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
        // Makes the same SelectByIdAndDay call as GetDatasBy, so both methods return the same rows
        // for the same 社員ID.
        bool Process = Accessor.SelectByIdAndDay(社員ID);
        if (!Process)
        {
          String Message = String.Format("{0}から社員ID[{1}]の社員情報取得に失敗しました。", "作業予定設定テーブル", 社員ID);

          throw new Exception(Message);
        }

        if (Accessor.getData().Count > 0)
        {
          datas = Accessor.getData();
        }

        return datas;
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
    /// 作業予定設定テーブルデータ取得
    /// </summary>
    /// <returns>List<作業予定設定テーブルDataSetType></returns>
    public static System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>
      GetData()
    {
      CommonClassLib.Globals.Accessor.Db.PostgreSQL.Connect();
      try
      {
        System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType> datas = new System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>();


        CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
        // Reads every row with no filter, which is why this error message carries no ID.
        bool Process = Accessor.SelectAll();
        if ( !Process )
        {
          String Message = String.Format("{0}からの作業予定設定テーブル情報取得に失敗しました。" , "作業予定設定テーブル" );

          throw new Exception( Message );
        }

        if (Accessor.getData().Count > 0)
        {
          datas = Accessor.getData();
        }

        return datas;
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
    /// 作業予定設定テーブルデータ取得
    /// (未コネ用)
    /// </summary>
    /// <returns>List<作業予定設定テーブルDataSetType></returns>
    public static System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>
      GetDataForNoConnect(Int32 社員ID)
    {
      // Unlike the other methods here, this one has no Connect or Disconnect. It can therefore run
      // inside a caller's open connection on the shared accessor and leaves that connection as it
      // found it.
      try
      {
        System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType> datas = new System.Collections.Generic.List<CommonClassLib.Types.Db.Tables.PostgreSQL.作業予定設定テーブルTableDataSetType>();

        CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor Accessor = new CommonClassLib.Accessor.Db.Tables.PostgreSQL.作業予定設定テーブルTableAccessor(CommonClassLib.Globals.Accessor.Db.PostgreSQL);
        bool Process = Accessor.SelectByIdAndDay(社員ID);
        if ( !Process )
        {
          // Unlike GetDatasBy's message for the same query, this message leaves out the 社員ID.
          String Message = String.Format("{0}からの作業予定設定テーブル情報取得に失敗しました。" , "作業予定設定テーブル" );

          throw new Exception( Message );
        }

        if (Accessor.getData().Count > 0)
        {
          datas = Accessor.getData();
        }

        return datas;
      }
      catch (Exception ex)
      {
        throw ex;
      }
    }
  }
}
