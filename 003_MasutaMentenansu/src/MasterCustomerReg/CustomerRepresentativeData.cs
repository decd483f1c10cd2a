using System;

namespace MasutaMentenansu.MasterCustomerReg
{
    /// <summary>
    /// 顧客担当者情報クラス
    /// </summary>
    public class CustomerRepresentativeData
    {
        /// <summary>
        /// 人ID
        /// </summary>
        public Nullable<int> PersonID;
        /// <summary>
        /// 顧客ID
        /// </summary>
        public Nullable<int> CustomerID;
        /// <summary>
        /// 部署名
        /// </summary>
        public string DepartmentName;
        /// <summary>
        /// 氏名
        /// </summary>
        public string Name;
        /// <summary>
        /// TEL
        /// </summary>
        public string Tel;
        /// <summary>
        /// FAX
        /// </summary>
        public string FAX;
        /// <summary>
        /// メールアドレス
        /// </summary>
        public string MailAddress;
        /// <summary>
        /// ユーザID
        /// </summary>
        public Nullable<int> UserId;
        /// <summary>
        /// パスワード
        /// </summary>
        public string Password;

        /// <summary>
        /// コンストラクタ
        /// </summary>
        public CustomerRepresentativeData()
        {
            Clean();
        }

        /// <summary>
        /// データをクリアする
        /// </summary>
        public void Clean()
        {
            PersonID = null;
            CustomerID = null;
            DepartmentName = string.Empty;
            Name = string.Empty;
            Tel = string.Empty;
            FAX = string.Empty;
            MailAddress = string.Empty;
            UserId = null;
            Password = string.Empty;

        }
    }
}
