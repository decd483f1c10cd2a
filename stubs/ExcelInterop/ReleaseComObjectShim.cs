// Stand-in for the Excel COM interop (Microsoft.Office.Interop.Excel): there is no Excel/COM under Mono,
// so these types keep the workbook in memory and hand the real work on to NPOI (HSSF, .xls).
//
// Why this file exists: 002's ExcelOutput/ExcelObject.cs calls Marshal.ReleaseComObject (16 times) on the
// objects it got from Excel. The stand-in's objects are plain .NET objects, and on those the real
// System.Runtime.InteropServices.Marshal.ReleaseComObject throws ArgumentException ("Value must be a Com
// object"), which ExcelObject does not catch (its catch blocks rethrow, Release() has none).
// C# looks a simple name up in the enclosing namespaces (CommonProcessLib.ExcelOutput, then CommonProcessLib)
// before it looks at the namespaces a file imports with `using`. So a Marshal class in namespace
// CommonProcessLib.ExcelOutput, visible only to the assembly CommonProcessLib (InternalsVisibleTo below), is
// what ExcelObject.cs's `Marshal.ReleaseComObject(...)` binds to when 002 is compiled against this stand-in,
// with no change to ExcelObject.cs. Nothing else sees it: it is internal, and no other 002 file uses Marshal.
// Against the real interop assembly this file does not exist, and the real Marshal is used again.
// Delete this file (and the attribute) if ExcelObject.cs is changed to guard the calls itself.
using System.Runtime.CompilerServices;

[assembly: InternalsVisibleTo("CommonProcessLib")]

namespace CommonProcessLib.ExcelOutput
{
    internal static class Marshal
    {
        /// <summary>
        /// Objects of the Excel stand-in hold no COM reference: nothing to release, returns 0 (the reference
        /// count a last release reports). Anything else goes to the real Marshal.ReleaseComObject.
        /// </summary>
        internal static int ReleaseComObject(object o)
        {
            if (o != null && o.GetType().Assembly == typeof(Microsoft.Office.Interop.Excel.Application).Assembly)
            {
                return 0;
            }
            return System.Runtime.InteropServices.Marshal.ReleaseComObject(o);
        }
    }
}
