/*
 * Shows one customer master record as a read-only grid of column name and value pairs. The
 * constructor builds the grid, opens a database connection, adds one grid row per column of each
 * returned row, and disconnects in a finally block even if the query throws.
 */
using System.Data;
using System.Windows.Forms;
using CommonClassLib;
using CommonClassLib.Db;

namespace MasutaMentenansu.MasterCustomerReg
{
    /// <summary>
    /// 顧客マスターの1件を読み取り専用で表示する
    /// </summary>
    public class MasterCustomerRegForm : Form
    {
        public MasterCustomerRegForm(MasterCustomerRegFormModeType mode, string 顧客id)
        {
            Text = "顧客参照";
            ClientSize = new System.Drawing.Size(480, 520);
            StartPosition = FormStartPosition.CenterParent;
            DataGridView grid = new DataGridView();
            grid.Dock = DockStyle.Fill;
            grid.ReadOnly = true;
            grid.AllowUserToAddRows = false;
            grid.RowHeadersVisible = false;
            grid.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
            grid.Columns.Add("項目", "項目");
            grid.Columns.Add("値", "値");
            Controls.Add(grid);

            DBAccess db = new DBAccess(Globals.InitParam);
            db.Connect();
            try
            {
                // If several rows match the id, their fields are appended one after another with
                // no separator between records.
                foreach (DataRow row in db.Select顧客マスターFor顧客id(顧客id))
                {
                    foreach (DataColumn column in row.Table.Columns)
                    {
                        // A database null shows as an empty value because DBNull converts to an
                        // empty string.
                        grid.Rows.Add(column.ColumnName, row[column].ToString());
                    }
                }
            }
            finally
            {
                db.Disconnect();
            }
        }
    }
}
