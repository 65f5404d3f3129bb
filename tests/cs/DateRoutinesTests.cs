/*
 * Pins down the behaviour of C_DateRoutines with xUnit: building and converting dates, padded text
 * forms, the facts of one month, open-ended ranges, part-by-part validity and ordinals. Tests
 * whose output depends on formatting switch the thread to en-US and restore it in a finally block.
 */
using System;
using System.Globalization;
using System.Threading;
using selberio;
using Xunit;

namespace cstests
{
    public class DateRoutinesTests
    {
        /// <summary>
        /// xUnit creates a new instance of the class for each test, so every test gets its own
        /// C_DateRoutines.
        /// </summary>
        private readonly C_DateRoutines _dates = new C_DateRoutines();

        [Fact]
        public void BuildsAndConvertsDates()
        {
            // Month 13 is expected to roll over into January of the next year, while a month name
            // is not taken and gives DateTime.MinValue.
            Assert.Equal(new DateTime(2025, 1, 31), _dates.BuildDate("13", "31", "2024"));
            Assert.Equal(DateTime.MinValue, _dates.BuildDate("June", "1", "2024"));
            // The internal form wraps the date in # signs.
            Assert.Equal(new DateTime(9998, 12, 31), _dates.InternalToDate("#12/31/9998#"));
            Assert.Equal("20240305", _dates.DateToSortDate(new DateTime(2024, 3, 5)));
            Assert.Equal(new DateTime(2024, 3, 5), _dates.SortDateToDate("20240305"));
        }

        [Fact]
        public void TenCharacterDatesPadMonthAndDay()
        {
            CultureInfo before = Thread.CurrentThread.CurrentCulture;
            // TenCharacterDate and DateAndTime format by the current culture, so the culture is
            // fixed here and put back in the finally block so later tests on this thread are not
            // affected.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("en-US");
            try
            {
                Assert.Equal("01/05/2024", _dates.TenCharacterDate("1/5/2024"));
                Assert.Equal("03/05/2024 14:30", _dates.DateAndTime("20240305", "14:30"));
                // Passing false leaves month and day unpadded, so 3/5 stays as it is.
                Assert.Equal("3/5/2024 14:30", _dates.DateAndTime("20240305", "14:30", false));
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = before;
            }
        }

        [Fact]
        public void KnowsTheFactsOfAMonth()
        {
            // June 2024 begins on a Saturday and ends on a Sunday.
            DateTime june = new DateTime(2024, 6, 12);
            Assert.Equal(new DateTime(2024, 6, 1), _dates.FirstDateInMonth(june));
            Assert.Equal(new DateTime(2024, 6, 30), _dates.LastDateInMonth(ref june));
            // The expected weeks match seven-day blocks counted from the 1st: (12 - 1) / 7 + 1 = 2
            // and (30 - 1) / 7 + 1 = 5.
            Assert.Equal(2, _dates.WeekInMonth(ref june));
            Assert.Equal(5, _dates.LastWeekInMonth(ref june));
            // June 2024 has ten weekend days (1, 2, 8, 9, 15, 16, 22, 23, 29, 30), leaving 20
            // workdays, the last on Friday the 28th.
            Assert.Equal(20, _dates.WorkdaysInMonth(ref june));
            Assert.Equal(28, _dates.LastWorkdayInMonth(ref june));
            int sixth = 6;
            // Workdays 3, 4, 5, 6 and 7 come first, so the sixth is Monday the 10th; the count is
            // passed by ref and so lives in a local.
            Assert.Equal(new DateTime(2024, 6, 10), _dates.DateOfNthWorkday(ref june, ref sixth));
        }

        [Fact]
        public void NthWorkdayOutsideTheMonthGivesItsEnds()
        {
            DateTime june = new DateTime(2024, 6, 12);
            int none = 0, tooMany = 25;
            // A count of 0 gives the first workday, June 3, but a count past the 20 workdays gives
            // June 30, the last date of the month even though it is a Sunday.
            Assert.Equal(new DateTime(2024, 6, 3), _dates.DateOfNthWorkday(ref june, ref none));
            Assert.Equal(new DateTime(2024, 6, 30), _dates.DateOfNthWorkday(ref june, ref tooMany));
            int sunday = 0, monday = 1, saturday = 6;
            Assert.False(_dates.IsWorkday(ref sunday));
            Assert.True(_dates.IsWorkday(ref monday));
            Assert.False(_dates.IsWorkday(ref saturday));
        }

        [Fact]
        public void ChecksDateRanges()
        {
            // Both bounds are inclusive, so the last day of the range still counts.
            Assert.True(_dates.InDateRange("01/01/2024", "12/31/2024", "12/31/2024"));
            Assert.False(_dates.InDateRange("01/01/2024", "12/31/2024", "01/01/2025"));
            Assert.True(_dates.DateRangesOverlap(new DateTime(2024, 1, 1), new DateTime(2024, 12, 31), new DateTime(2024, 3, 1), new DateTime(2024, 3, 2)));
            // Ranges that only touch, January and February, do not overlap.
            Assert.False(_dates.DateRangesOverlap(new DateTime(2024, 1, 1), new DateTime(2024, 1, 31), new DateTime(2024, 2, 1), new DateTime(2024, 2, 2)));
        }

        [Fact]
        public void OpenOrReversedBoundsOfARange()
        {
            Assert.True(_dates.InDateRange("", "12/31/2024", "01/01/1900"));
            Assert.False(_dates.InDateRange("01/01/2024", "", "12/31/2023"));
            Assert.True(_dates.InDateRange("", "", "01/01/1900"));
            // Reversed bounds are expected to match nothing, not to be swapped.
            Assert.False(_dates.InDateRange("12/31/2024", "01/01/2024", "06/01/2024"));
            // DateTime.MinValue for both ends of the first range is expected to overlap any second
            // range.
            Assert.True(_dates.DateRangesOverlap(DateTime.MinValue, DateTime.MinValue, new DateTime(2024, 2, 1), new DateTime(2024, 2, 2)));
        }

        [Fact]
        public void GoodDateElementsTellsWhichPartFailed()
        {
            bool month = false, day = false, year = false;
            Assert.True(_dates.GoodDateElements(2, 29, 2024, ref month, ref day, ref year));
            // The flags still hold the results of the previous call and are overwritten on each
            // call: here only the day fails, since 2023 is not a leap year.
            Assert.False(_dates.GoodDateElements(2, 29, 2023, ref month, ref day, ref year));
            Assert.True(month && year && !day);
            // Month 13 and year 1699 both fail, and the day flag is expected false as well.
            Assert.False(_dates.GoodDateElements(13, 1, 1699, ref month, ref day, ref year));
            Assert.False(month || day || year);
        }

        /// <summary>
        /// The cases cover the 11 to 13 exception inside the hundreds (112th, but 103rd) and a
        /// negative number keeping its sign.
        /// </summary>
        [Theory]
        [InlineData(1, "1st")]
        [InlineData(22, "22nd")]
        [InlineData(103, "103rd")]
        [InlineData(4, "4th")]
        [InlineData(112, "112th")]
        [InlineData(-1, "-1st")]
        public void GivesOrdinals(int number, string ordinal)
        {
            Assert.Equal(ordinal, _dates.IntegerToOrdinal(number));
        }

        [Fact]
        public void NewKeyIsTodayAndTheTimeToTheSecond()
        {
            string key = _dates.NewKey();
            // Fourteen digits, starting with today's yyyyMMdd, leave six digits for the time to
            // the second.
            Assert.Matches("^[0-9]{14}$", key);
            Assert.StartsWith(DateTime.Now.ToString("yyyyMMdd"), key);
        }
    }
}
