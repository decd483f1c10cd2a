using System;
using System.Collections;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Windows.Forms;

namespace SalesList
{
    /// <summary>
    /// 納品日の比較を行います。
    /// </summary>
    public class SlipNumComparer : IComparer<SalesListDatas>
    {
        #region Compare()
        /// <summary>
        /// SalesListDatas 型の２つのオブジェクトを納品日で比較し、一方が他方より小さいか等しいか大きいかを示す値を返します。
        /// </summary>
        /// <param name="x">SalesListDatas 型のオブジェクト</param>
        /// <param name="y">SalesListDatas 型のオブジェクト</param>
        /// <returns>
        /// x が y より小さい場合は -1 を返します。
        /// x が y と等しい場合は 0 を返します。
        /// x が y より大きい場合は 1 を返します。
        /// </returns>
        /// <exception cref="ArgumentException"><paramref name="x"/>の DeliveryDate が値を持っていない場合</exception>
        /// <exception cref="ArgumentException"><paramref name="y"/>の DeliveryDate が値を持っていない場合</exception>
        public int Compare(SalesListDatas x, SalesListDatas y)
        {
            // 共に null 参照なら0を返す
            if (((x == null) && (y == null)))
                return 0;
            // x が null 参照で y がnullではない場合は y の方が大きい意味で -1を返す。
            if (x == null)
                return -1;
            // x がnullではなく y が null 場合は x の方が大きい意味で 1を返す。
            if (y == null)
                return 1;

            // Because x is statically typed SalesListDatas and nulls have already returned, this
            // test and the one for y never throw.
            if (!(x is SalesListDatas))
                throw new ArgumentException("SalesListDatas型でなければなりません。", "x");
            if (!(y is SalesListDatas))
                throw new ArgumentException("SalesListDatas型でなければなりません。", "y");

            // A missing delivery date throws instead of sorting to one end, so callers must filter
            // out dateless records before sorting or List.Sort will fail.
            if (!x.DeliveryDate.HasValue)
                throw new ArgumentException("DeliveryDate が null 値です。", "x");
            if (!y.DeliveryDate.HasValue)
                throw new ArgumentException("DeliveryDate が null 値です。", "y");

            // The result is DateTime.CompareTo, so it is any sign, not strictly -1, 0 or 1, and
            // equal dates give 0 with no tie-break; List.Sort is unstable, so records with the
            // same date may come out in any order.
            return x.DeliveryDate.Value.CompareTo(y.DeliveryDate.Value);
        }
        #endregion
    }
}
