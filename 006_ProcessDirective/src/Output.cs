namespace ProcessDirective
{
    /// <summary>
    /// Every member is a private const, so the values are fixed at compile time and cannot be read
    /// or set from outside this class. The string fields are all empty. The two grid fields are
    /// class-typed, so as constants they can only hold null.
    /// </summary>
    public  class OutputData
    {
        #region OutputData
      
        /// <summary>
  　　　 /// 顧客名
        /// </summary>
        private const string costomer = "";
       
        /// <summary>
        /// メーカー名
        /// </summary>
        private const string maker = "";

        /// <summary>
　　　   /// 作業名
        /// </summary>
        private const string jobName = "";

        /// <summary>
        /// 注文日
        /// </summary>
        private const string orderDay = "";

        /// <summary>
        /// 納品予定日
        /// </summary>
        private const string deliveryDay = "";

        /// <summary>
        /// 責任者
        /// </summary>
        private const string personInCharge = "";

        /// <summary>
        /// 表紙　御中の宛先
        /// </summary>
        private const string coverAddress = "";

        /// <summary>
        /// メールアドレス
        /// </summary>
        private const string eMail = "";

        /// <summary>
        /// 工程１担当者
        /// </summary>
        private const string prcSchema1 = "";

        /// <summary>
        /// 工程２担当者
        /// </summary>
        private const string prcSchema2 = "";

        /// <summary>
        /// 工程３担当者
        /// </summary>
        private const string prcSchema3 = "";

        /// <summary>
        /// 工程４担当者
        /// </summary>
        private const string prcSchema4 = "";

        /// <summary>
        /// 工程５担当者
        /// </summary>
        private const string prcSchema5 = "";

        /// <summary>
        /// 引取
        /// </summary>
        private const string deliveryExpedient = "";

        /// <summary>
        /// 調達先担当者部データ1
        /// </summary>
        private const string procurementData1 = "";

        /// <summary>
        /// 調達先担当者部データ2
        /// </summary>
        private const string procurementData2 = "";

        /// <summary>
        /// 調達先担当者部データ3
        /// </summary>
        private const string procurementData3 = "";

        /// <summary>
        /// 調達先担当者部データ4
        /// </summary>
        private const string procurementData4 = "";

        /// <summary>
        /// データの場所
        /// </summary>
        private const string dataFolder = "";

        /// <summary>
        /// グリッドのデータ
        /// </summary>
        private const prc_DrctvGridData GridData = null;

        /// <summary>
        /// グリッドの画像
        /// </summary>
       private const prc_DrctvGridImageData GridImafe = null;

        /// <summary>
        /// 指示書作成者
        /// </summary>
        private const string memo = "";

        /// <summary>
　　　   /// 見積書
        /// </summary>
        private const string estimates ="";

        /// <summary>
        /// 外注費
        /// </summary>
        private const string subconCost = "";

        /// <summary>
        /// 営業担当者
        /// </summary>
        private const string salesStaff = "";

        /// <summary>
        /// 指示書番号
        /// </summary>
        private const string directionsNo = "";

        /// <summary>
        /// 見積番号
        /// </summary>
        private const string estimateNo = "";

        #endregion
    }

    /// <summary>
    /// Holds five groups of part fields numbered 1 to 5, each with the same eight items. There is
    /// no remarks field here, although the register grid has a 備考 row. Any new field must be added
    /// to all five groups so they stay parallel.
    /// </summary>
    class prc_DrctvGridData
    {
        #region Output Excel Values

        /// <summary>
　　　   ///  部品名称1
        /// </summary>
        private const string partsName1 = "";

        /// <summary>
        /// データ名1
        /// </summary>
        private const string dataName1 = "";

        /// <summary>
        /// 個数1
        /// </summary>
        private const string partsSum1 = "";

        /// <summary>
        /// 材質硬度1
        /// </summary>
        private const string materialHardness1 = "";

        /// <summary>
        /// 色1
        /// </summary>
        private const string color1 = "";

        /// <summary>
        /// 表面処理1
        /// </summary>
        private const string facePrc1 = "";

        /// <summary>
        /// 塗装仕様書
        /// </summary>
        private const string paintSpec1 = "";

        /// <summary>
        /// 手配先
        /// </summary>
        private const string arrangement1 = "";

        /// <summary>
　　　   /// 部品名称2
        /// </summary>
        private const string partsName2 = "";

        /// <summary>
        /// データ名2
        /// </summary>
        private const string dataName2 = "";

        /// <summary>
        /// 個数2
        /// </summary>
        private const string partsSum2 = "";

        /// <summary>
        /// 材質硬度2
        /// </summary>
        private const string materialHardness2 = "";

        /// <summary>
        /// 色2
        /// </summary>
        private const string color2 = "";

        /// <summary>
        /// 表面処理2
        /// </summary>
        private const string facePrc2 = "";

        /// <summary>
        /// 塗装仕様書2
        /// </summary>
        private const string paintSpec2 = "";

        /// <summary>
        /// 手配先2
        /// </summary>
        private const string arrangement2 = "";

        /// <summary>
　　　   /// 部品名称3
        /// </summary>
        private const string partsName3 = "";

        /// <summary>
        /// データ名3
        /// </summary>
        private const string dataName3 = "";

        /// <summary>
        /// 個数3
        /// </summary>
        private const string partsSum3 = "";

        /// <summary>
        /// 材質硬度3
        /// </summary>
        private const string materialHardness3 = "";

        /// <summary>
        /// 色3
        /// </summary>
        private const string color3 = "";

        /// <summary>
        /// 表面処理3
        /// </summary>
        private const string facePrc3 = "";

        /// <summary>
        /// 塗装仕様書3
        /// </summary>
        private const string paintSpec3 = "";

        /// <summary>
        /// 手配先3
        /// </summary>
        private const string arrangement3 = "";

        /// <summary>
　　　   /// 部品名称4
        /// </summary>
        private const string partsName4 = "";

        /// <summary>
        /// データ名4
        /// </summary>
        private const string dataName4 = "";

        /// <summary>
        /// 個数4
        /// </summary>
        private const string partsSum4 = "";

        /// <summary>
        /// 材質硬度4
        /// </summary>
        private const string materialHardness4 = "";

        /// <summary>
        /// 色4
        /// </summary>
        private const string color4 = "";

        /// <summary>
        /// 表面処理4
        /// </summary>
        private const string facePrc4 = "";

        /// <summary>
        /// 塗装仕様書4
        /// </summary>
        private const string paintSpec4 = "";

        /// <summary>
        /// 手配先4
        /// </summary>
        private const string arrangement4 = "";

        /// <summary>
　　　   /// 部品名称5
        /// </summary>
        private const string partsName5 = "";

        /// <summary>
        /// データ名5
        /// </summary>
        private const string dataName5 = "";

        /// <summary>
        /// 個数5
        /// </summary>
        private const string partsSum5 = "";

        /// <summary>
        /// 材質硬度5
        /// </summary>
        private const string materialHardness5 = "";

        /// <summary>
        /// 色5
        /// </summary>
        private const string color5 = "";

        /// <summary>
        /// 表面処理5
        /// </summary>
        private const string facePrc5 = "";

        /// <summary>
        /// 塗装仕様書5
        /// </summary>
        private const string paintSpec5 = "";

        /// <summary>
        /// 手配先5
        /// </summary>
        private const string arrangement5 = "";

        #endregion
    }
    /// <summary>
    /// One image field for each of the five part groups in prc_DrctvGridData. The number suffix
    /// links each image to its group.
    /// </summary>
    class prc_DrctvGridImageData
    {
       #region Output Excel Image1-5

        /// <summary>
        /// 部品1画像判定
        /// </summary>
        private const string partsImage1 = "";

       /// <summary>
       /// 部品2画像判定
       /// </summary>
        private const string partsImage2 = "";

       /// <summary>
       /// 部品3画像判定 
       /// </summary>
        private const string partsImage3 = "";

       /// <summary>
       /// 部品4画像判定
       /// </summary>
        private const string partsImage4 = "";

       /// <summary>
       /// 部品5画像判定
       /// </summary>
        private const string partsImage5 = "";
       #endregion
    }
}
