/*
 * Parses the first argument as a yyyyMMdd date and prints what C_DateRoutines derives from it,
 * then a range check when two more yyyyMMdd dates follow. Several routines take arguments by ref,
 * so their inputs are held in locals first.
 */
using System;
using selberio;

namespace selberio_example
{
    /// <summary>
    /// Prints what C_DateRoutines tells of the date given as yyyyMMdd, and whether it lies in the
    /// range of the two more dates given, if any.
    /// </summary>
    internal static class Program
    {
        private static void Main(string[] args)
        {
            var dates = new C_DateRoutines();
            DateTime date = dates.SortDateToDate(args[0]);
            // DateOfNthWorkday takes its count by ref, and a literal cannot be passed by ref, so
            // the 5 lives in a local.
            int fifth = 5;
            Console.WriteLine("Date:                 " + dates.TenCharacterDate(date.ToShortDateString()));
            Console.WriteLine("Sort date:            " + dates.DateToSortDate(date));
            Console.WriteLine("First / last date:    " + dates.FirstDateInMonth(date).ToShortDateString() + " / " + dates.LastDateInMonth(ref date).ToShortDateString());
            Console.WriteLine("Week in month:        " + dates.IntegerToOrdinal(dates.WeekInMonth(ref date)) + " of " + dates.LastWeekInMonth(ref date));
            Console.WriteLine("Workdays in month:    " + dates.WorkdaysInMonth(ref date));
            Console.WriteLine("5th workday:          " + dates.DateOfNthWorkday(ref date, ref fifth).ToShortDateString());
            Console.WriteLine("Last workday:         " + dates.IntegerToOrdinal(dates.LastWorkdayInMonth(ref date)));
            // IsWorkday takes an int by ref; the cast gives DayOfWeek numbering, Sunday 0 to
            // Saturday 6.
            int weekday = (int)date.DayOfWeek;
            Console.WriteLine("Workday:              " + dates.IsWorkday(ref weekday));
            bool goodMonth = false, goodDay = false, goodYear = false;
            // The three flags are outputs that GoodDateElements sets by ref to tell which part
            // passed.
            Console.WriteLine("Good date elements:   " + dates.GoodDateElements(date.Month, date.Day, date.Year, ref goodMonth, ref goodDay, ref goodYear));
            // With only one extra argument the range line is skipped; both bounds are needed.
            if (args.Length > 2)
            {
                // InDateRange takes strings, so the bounds and the date are all given as
                // short-date strings of the current culture.
                string from = dates.SortDateToDate(args[1]).ToShortDateString();
                string to = dates.SortDateToDate(args[2]).ToShortDateString();
                Console.WriteLine("In " + from + " to " + to + ": " + dates.InDateRange(from, to, date.ToShortDateString()));
            }
            Console.WriteLine("Key now:              " + dates.NewKey());
        }
    }
}
