// Stand-in for the Excel COM interop (Microsoft.Office.Interop.Excel): there is no Excel/COM under Mono,
// so these types keep the workbook in memory and hand the real work on to NPOI (HSSF, .xls).
// Only the enum members that the code calls are declared; their numbers are the ones Excel uses.
namespace Microsoft.Office.Interop.Excel
{
    /// <summary>Which border of a range (Range.Borders[...]).</summary>
    public enum XlBordersIndex
    {
        xlDiagonalDown = 5,
        xlDiagonalUp = 6,
        xlEdgeLeft = 7,
        xlEdgeTop = 8,
        xlEdgeBottom = 9,
        xlEdgeRight = 10,
        xlInsideVertical = 11,
        xlInsideHorizontal = 12,
    }

    /// <summary>Border.LineStyle values.</summary>
    public enum XlLineStyle
    {
        xlContinuous = 1,
        xlLineStyleNone = -4142,
    }

    /// <summary>Border.Weight values.</summary>
    public enum XlBorderWeight
    {
        xlThin = 2,
    }

    /// <summary>Shared Excel constants (only xlAutomatic is used: Border.ColorIndex).</summary>
    public enum Constants
    {
        xlAutomatic = -4105,
    }
}
