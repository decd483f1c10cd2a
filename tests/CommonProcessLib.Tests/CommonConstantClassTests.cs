/*
 * Pins the formatting and date helpers of CommonConstantClass: full-width separators, a fiscal
 * year beginning in June, byte-wise cutting of Shift-JIS text, a check that text fits Shift-JIS,
 * and counting business days against the calendar.
 */
using System;
using Xunit;

namespace CommonProcessLib.Tests
{
    public class CommonConstantClassTests
    {
        [Fact]
        public void ReplaceCommaWritesFullWidthMarks()
        {
            Assert.Equal("$1，234．50", CommonConstantClass.ReplaceComma(1234.5.ToString("C2", CommonConstantClass.DolCultureInfo)));
            // A negative number comes back with a △ in place of the minus sign.
            Assert.Equal("△5", CommonConstantClass.ReplaceComma(-5, "0"));
        }

        [Fact]
        public void FiscalYearStartsInJune()
        {
            // The last day of May still belongs to the year before. From the first of June the
            // two-digit year is the calendar year, and January stays in the year that began the
            // June before.
            Assert.Equal(23, CommonConstantClass.getTargetDateYear(new DateTime(2024, 5, 31)));
            Assert.Equal(24, CommonConstantClass.getTargetDateYear(new DateTime(2024, 6, 1)));
            Assert.Equal(24, CommonConstantClass.getTargetDateYear(new DateTime(2025, 1, 10)));
        }

        [Fact]
        public void LeftBCutsShiftJisBytes()
        {
            // ABC takes three bytes and each kana two, so 7 bytes end right after い. A text
            // shorter than the count is padded with spaces up to the byte count.
            Assert.Equal("ABCあい", CommonConstantClass.LeftB("ABCあいう", 7));
            Assert.Equal("AB  ", CommonConstantClass.LeftB("AB", 4));
        }

        [Fact]
        public void CheckCodeRejectsTextOutsideShiftJisWithAMessage()
        {
            bool ok = false;
            // AnsweringDialogs counts the message boxes: none for text that fits, and one for
            // Korean text, which also returns false.
            Assert.Equal(0, TestSupport.AnsweringDialogs(() => ok = CommonConstantClass.CheckCode("株式会社テスト①", "メモ")));
            Assert.True(ok);
            Assert.Equal(1, TestSupport.AnsweringDialogs(() => ok = CommonConstantClass.CheckCode("한국어", "メモ")));
            Assert.False(ok);
        }

        [Fact]
        public void BusinessDaysLeftSkipTheCalendarsHolidays()
        {
            TestSupport.InitGlobals();
            DateTime today = DateTime.Now.Date;
            var calendar = CommonProcessLib.Process.Calendar.GetBeforAfterDaysHolidayExcept(today, 1);
            // Any seven days in a row hold one Saturday and one Sunday, the seed's 休日.
            Assert.Equal(5, CommonConstantClass.GetBusinessdayLeave(calendar, today.AddDays(7)));
            Assert.Equal(0, CommonConstantClass.GetBusinessdayLeave(calendar, today));
            // A date already past gives a negative count.
            Assert.Equal(-1, CommonConstantClass.GetBusinessdayLeave(calendar, today.AddDays(-1)));
        }
    }
}
