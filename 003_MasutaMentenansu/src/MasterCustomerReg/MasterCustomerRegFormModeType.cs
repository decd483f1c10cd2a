/*
 * Display modes that decide which operations the customer registration screen permits.
 */
namespace MasutaMentenansu.MasterCustomerReg
{
    /// <summary>
    /// 画面表示モードによってできる操作の制限を変える
    /// </summary>
    public enum MasterCustomerRegFormModeType
    {
        Type_Insert,
        Type_Updata,
        Type_ReadOnly,
        ReferenceSalesDialog
    }
}
