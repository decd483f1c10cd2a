/*
 * Round-trips an .xls through ExcelObject. It writes a two-sheet template with NPOI, opens it,
 * renames, fills, copies and protects sheets, and saves. It then reopens the file to read the
 * values back, and finally reads the protection flags with NPOI itself. The temporary file is
 * removed whatever the outcome.
 */
using System;
using System.IO;
using CommonProcessLib.ExcelOutput;
using NPOI.HSSF.UserModel;
using Xunit;

namespace CommonProcessLib.Tests
{
    public class ExcelObjectTests
    {
        [Fact]
        public void WritesCopiesRenamesProtectsAndSavesAnXls()
        {
            // A template of a first page and a follow-on page, as the slip jobs open.
            string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".xls");
            var template = new HSSFWorkbook();
            template.CreateSheet("1枚目");
            template.CreateSheet("2枚目").CreateRow(0).CreateCell(0).SetCellValue("続き");
            using (var fs = File.Create(path)) template.Write(fs);
            try
            {
                var xls = new ExcelObject(false, false, path);
                xls.SetSheetName("1");
                xls.SetTextForRange(2, 3, 4, 3, "品名Ａ");
                // The copy of sheet 2 lands in front of the original and becomes the active sheet,
                // so the next SetSheetName and setRangeValue act on it. The reopened book shows it
                // second, holding the template's 続き, with the original 2枚目 third.
                xls.ExcelSheetCopy(2);
                xls.SetSheetName("2");
                xls.setRangeValue("A2", "B2", new object[,] { { "品名Ｂ", 1500.0 } });
                for (int i = 1; i <= 2; i++)
                {
                    xls.ActivateSheet(i);
                    // An empty password still protects the sheet. Only sheets 1 and 2 get
                    // protection, which is what the last three assertions check.
                    xls.setSheetProtection(string.Empty);
                }
                xls.ExcelSave();
                xls.Release();

                var back = new ExcelObject(false, false, path);
                Assert.Equal(3, back.getSheetCount());
                Assert.Equal("1", back.GetActivateBookName());
                Assert.Equal("品名Ａ", back.getCellData(3, 2));
                Assert.Equal("品名Ａ", back.getCellData(3, 4));
                // This cell lies outside the one-line rectangle filled above, so it reads as empty
                // text.
                Assert.Equal("", back.getCellData(4, 2));
                back.ActivateSheet(2);
                Assert.Equal("2", back.GetActivateBookName());
                Assert.Equal("続き", back.getCellData(1, 1));
                Assert.Equal(1500.0, back.getCellDataForValue(2, 2));
                back.ActivateSheet(3);
                Assert.Equal("2枚目", back.GetActivateBookName());
                back.CloseBook();
                back.Release();

                using (var fs = File.OpenRead(path))
                {
                    var book = new HSSFWorkbook(fs);
                    Assert.True(book.GetSheetAt(0).Protect);
                    Assert.True(book.GetSheetAt(1).Protect);
                    Assert.False(book.GetSheetAt(2).Protect);
                }
            }
            finally { File.Delete(path); }
        }
    }
}
