/*
 * Bundles a DataTable, a column index and the Isindispensable flag into one object, all set by the
 * constructor and left public and writable.
 */
using System.Data;

namespace CommonProcessLib.Control.ControlData
{
    public class DataGridViewControlData
    {
        public DataTable dt;
        public int colIndex;
        public bool Isindispensable;

        public DataGridViewControlData(DataTable dt, int colIndex, bool Isindispensable)
        {
            this.dt = dt;
            this.colIndex = colIndex;
            this.Isindispensable = Isindispensable;
        }
    }
}
