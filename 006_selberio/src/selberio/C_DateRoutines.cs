/*
 * Date helpers for building dates from month, day and year parts, testing dates and ranges, and
 * counting or finding workdays. Dates move between three text forms: "yyyyMMdd" sort strings,
 * culture-formatted short dates, and "#M/D/YYYY#" strings. BuildDate is the shared constructor,
 * and it returns DateTime.MinValue when it fails. Range checks turn that MinValue into the fixed
 * 1700 and 9998 bounds. Workdays are Monday to Friday, taken from the DayOfWeek number, and the
 * month scans build each day through BuildDate. The class holds no state, so calls can come in any
 * order.
 */
using System;
using System.Runtime.InteropServices;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using selberio.My.Resources;
using belneza_stringbuilder;
using belneza_strings;

namespace selberio
{
    
    public class C_DateRoutines
    {
    
    public C_DateRoutines()
    {
    }
    
    /// <summary>
    /// Takes month, day and year as text, in that order, which differs from DateSerial's year,
    /// month, day order.
    /// </summary>
    public DateTime BuildDate(string DateMonth, string DateDay, string DateYear)
    {
        try
        {
            // DateSerial rolls an out-of-range month or day into the next period instead of
            // failing, so text such as month "13" still yields a date.
            var ThisDate = Microsoft.VisualBasic.DateAndTime.DateSerial(Conversions.ToInteger(DateYear), Conversions.ToInteger(DateMonth), Conversions.ToInteger(DateDay));
            var dDate = ThisDate.ToOADate();
            return DateTime.FromOADate(dDate);
        }
        catch (Exception)
        {
            // Non-numeric text or a year outside DateTime's range lands here, and the caller gets
            // MinValue rather than an exception.
            return DateTime.MinValue;
        }
    }
    
    /// <summary>
    /// Counts Monday–Friday days from the 1st of PassedDate's month and returns the date on which
    /// the count reaches WorkdayNumber. For example, with WorkdayNumber 3 in a month that starts on
    /// a Saturday, the 1st and 2nd are skipped and the 5th is returned.
    /// </summary>
    public DateTime DateOfNthWorkday(ref DateTime PassedDate, ref int WorkdayNumber)
    {
        string DateMonth;
        string DateYear;
        DateMonth = PassedDate.Month.ToString();
        DateYear = PassedDate.Year.ToString();
        var WorkdaysRemaining = WorkdayNumber;
        int J;
        DateTime PartialDate = default;
        var DaysInMonth = DateTime.DaysInMonth(PassedDate.Year, PassedDate.Month);
        // If the month has fewer workdays than requested, the loop runs out and the last day of
        // the month is returned. A WorkdayNumber of 0 or less stops at the first workday.
        for (J = 1; J <= DaysInMonth; J++)
        {
            PartialDate = BuildDate(DateMonth, J.ToString(), DateYear);
            var DayNumber = (int)PartialDate.DayOfWeek;
            if (IsWorkday(ref DayNumber))
            {
                WorkdaysRemaining -= 1;
                if (WorkdaysRemaining < 1)
                    break;
            }
        }

        // PassedDate's own day is ignored; only its month and year are used.
        return PartialDate;
    }
    
    /// <summary>
    /// SortDate must be "yyyyMMdd". With TenCharDate set, the culture short date has its month and
    /// day padded to two digits, so "3/5/2021" becomes "03/05/2021" before Time is appended after a
    /// space.
    /// </summary>
    public string DateAndTime(string SortDate, string Time, bool TenCharDate = true)
    {
        string RetVal;
        var SB = new C_StringBuilder();
        var ThisDate = SortDateToDate(SortDate);
        RetVal = ThisDate.ToShortDateString();
        if (TenCharDate)
            RetVal = ExpandedDate(RetVal);
        
        SB.AppendString(RetVal);
        SB.AppendString(" ");
        SB.AppendString(Time);
        return SB.FullText;
    }
    
    /// <summary>
    /// Overlap is inclusive and compared by day. Two ranges overlap when an endpoint of either
    /// range falls inside the other, which also catches one range that fully contains the other.
    /// For example, 5–6 Jan against 1–10 Jan fails the first test and passes the second.
    /// </summary>
    public bool DateRangesOverlap(DateTime RangeOneStart, DateTime RangeOneEnd, DateTime RangeTwoStart, DateTime RangeTwoEnd)
    {
        // MinValue endpoints stand for open ends: starts become 1 Jan 1700 and ends become 31 Dec
        // 9998, matching the year limits in GoodDateElements.
        string BottomDate = "#1/1/1700#";
        string TopDate = "#12/31/9998#";
        CheckForNothingDate(ref RangeOneStart, BottomDate);
        CheckForNothingDate(ref RangeTwoStart, BottomDate);
        CheckForNothingDate(ref RangeOneEnd, TopDate);
        CheckForNothingDate(ref RangeTwoEnd, TopDate);
        var RetVal = false;
        if (InDateRange(RangeOneStart.ToShortDateString(), RangeOneEnd.ToShortDateString(), RangeTwoStart.ToShortDateString()) | InDateRange(RangeOneStart.ToShortDateString(), RangeOneEnd.ToShortDateString(), RangeTwoEnd.ToShortDateString()))
        {
            RetVal = true;
        }
        else if (InDateRange(RangeTwoStart.ToShortDateString(), RangeTwoEnd.ToShortDateString(), RangeOneStart.ToShortDateString()) | InDateRange(RangeTwoStart.ToShortDateString(), RangeTwoEnd.ToShortDateString(), RangeOneEnd.ToShortDateString()))
        {
            RetVal = true;
        }

        return RetVal;
    }
    
    /// <summary>
    /// Builds "yyyyMMdd" with the month and day zero-padded, for example 5 Mar 2021 gives
    /// "20210305", the form SortDateToDate reads back.
    /// </summary>
    public string DateToSortDate(DateTime ThisDate)
    {
        var SB = new C_StringBuilder();
        
        SB.AppendString(ThisDate.Year.ToString());
        SB.AppendString(ThisDate.Month.ToString().PadLeft(2, '0'));
        SB.AppendString(ThisDate.Day.ToString().PadLeft(2, '0'));
        return SB.FullText;
    }
    
    public DateTime FirstDateInMonth(DateTime PassedDate)
    {
        return BuildDate(PassedDate.Month.ToString(), "1", PassedDate.Year.ToString());
    }
    
    /// <summary>
    /// The day is checked only once the month and year are valid, because DaysInMonth throws on a
    /// bad month or year. For example, (2, 29, 2023) sets goodMonth and goodYear but not goodDay,
    /// since February 2023 has 28 days, so the result is false.
    /// </summary>
    public bool GoodDateElements(int monthElement, int dayElement, int yearElement, [Optional(), DefaultParameterValue(true)] ref bool goodMonth, [Optional(), DefaultParameterValue(true)] ref bool goodDay, [Optional(), DefaultParameterValue(true)] ref bool goodYear)
    {
        goodMonth = false;
        goodDay = false;
        goodYear = false;
        var RetVal = false;
        if (1 <= monthElement && monthElement <= 12)
        {
            goodMonth = true;
        }

        if (1700 <= yearElement && yearElement <= 9998)
        {
            goodYear = true;
        }

        if (goodMonth)
        {
            if (goodYear)
            {
                if (1 <= dayElement && dayElement <= DateTime.DaysInMonth(yearElement, monthElement))
                {
                    goodDay = true;
                }
            }
        }

        if (goodDay)
        {
            if (goodMonth)
            {
                if (goodYear)
                {
                    RetVal = true;
                }
            }
        }

        return RetVal;
    }
    
    /// <summary>
    /// Text that isn't a date counts as an open bound, and a test date that isn't a date means now.
    /// Both bounds are inclusive. DateDiff with DateInterval.Day counts calendar-day boundaries, so
    /// the time of day is ignored.
    /// </summary>
    public bool InDateRange(string FromDate, string ToDate, string TestDate)
    {
        DateTime StartDate = default;
        DateTime EndDate = default;
        bool StartDateExists;
        bool EndDateExists;
        if (Information.IsDate(FromDate))
        {
            StartDate = Conversions.ToDate(FromDate);
            StartDateExists = true;
        }
        else
        {
            StartDateExists = false;
        }

        if (Information.IsDate(ToDate))
        {
            EndDate = Conversions.ToDate(ToDate);
            EndDateExists = true;
        }
        else
        {
            EndDateExists = false;
        }

        // With no bounds at all, every test date is in range.
        if (!StartDateExists & !EndDateExists)
        {
            return true;
        }

        if (StartDateExists & EndDateExists)
        {
            // A start later than the end makes the range empty, whatever the test date.
            if (Microsoft.VisualBasic.DateAndTime.DateDiff(DateInterval.Day, StartDate, EndDate) < 0L)
            {
                return false;
            }
        }

        DateTime TestDateObj;
        if (Information.IsDate(TestDate))
        {
            TestDateObj = Conversions.ToDate(TestDate);
        }
        else
        {
            TestDateObj = DateTime.Now;
        }

        if (StartDateExists & !EndDateExists)
        {
            if (Microsoft.VisualBasic.DateAndTime.DateDiff(DateInterval.Day, StartDate, TestDateObj) >= 0L)
            {
                return true;
            }

            return false;
        }
        else if (StartDateExists & EndDateExists)
        {
            if (Microsoft.VisualBasic.DateAndTime.DateDiff(DateInterval.Day, StartDate, TestDateObj) >= 0L & Microsoft.VisualBasic.DateAndTime.DateDiff(DateInterval.Day, TestDateObj, EndDate) >= 0L)
            {
                return true;
            }

            return false;
        }
        else if (Microsoft.VisualBasic.DateAndTime.DateDiff(DateInterval.Day, TestDateObj, EndDate) >= 0L)
        {
            return true;
        }

        return false;
    }
    
    /// <summary>
    /// The endings 11, 12 and 13 take "th" after taking the value mod 100; other numbers go by
    /// their last digit. For example, 112 gives "112th", 21 gives "21st" and 102 gives "102nd".
    /// </summary>
    public string IntegerToOrdinal(int BaseNbr)
    {
        var BaseStr = BaseNbr.ToString();
        var Extension = "th";
        switch (BaseNbr % 100)
        {
            case 11:
            case 12:
            case 13:
                {
                    break;
                }

            default:
                {
                    var LastDigit = BaseStr.Substring(BaseStr.Length - 1, 1);
                    switch (LastDigit)
                    {
                        case "1":
                            {
                                Extension = "st";
                                break;
                            }

                        case "2":
                            {
                                Extension = "nd";
                                break;
                            }

                        case "3":
                            {
                                Extension = "rd";
                                break;
                            }
                    }

                    break;
                }
        }

        var SB = new C_StringBuilder();
        
        SB.AppendString(BaseStr);
        SB.AppendString(Extension);
        return SB.FullText;
    }
    
    /// <summary>
    /// Expects "M/D/YYYY", with or without the surrounding '#'. Text without two slashes throws at
    /// the indexing below, before BuildDate's try is reached.
    /// </summary>
    public DateTime InternalToDate(string StringToConvert)
    {
        var MS = new C_Strings();
        StringToConvert = MS.RemoveLeadingChar(StringToConvert, "#");
        StringToConvert = MS.RemoveTrailingChar(StringToConvert, "#");
        var Elements = StringToConvert.Split('/');
        return BuildDate(Elements[0], Elements[1], Elements[2]);
    }
    
    /// <summary>
    /// Takes a DayOfWeek value, where 0 is Sunday and 6 is Saturday, so 1–5 covers Monday through
    /// Friday. The ref argument is not changed.
    /// </summary>
    public bool IsWorkday(ref int WeekdayNumber)
    {
        switch (WeekdayNumber)
        {
            case 1:
            case 2:
            case 3:
            case 4:
            case 5:
                {
                    return true;
                }

            default:
                {
                    return false;
                }
        }
    }
    
    public DateTime LastDateInMonth(ref DateTime PassedDate)
    {
        return BuildDate(PassedDate.Month.ToString(), DateTime.DaysInMonth(PassedDate.Year, PassedDate.Month).ToString(), PassedDate.Year.ToString());
    }
    
    public int LastWeekInMonth(ref DateTime PassedDate)
    {
        var LastDate = LastDateInMonth(ref PassedDate);
        return WeekInMonth(ref LastDate);
    }
    
    /// <summary>
    /// Walks back from the month's last day past Saturday and Sunday and returns the day number.
    /// For example, if the 31st is a Sunday, it steps to the 30th, then the 29th, and returns 29.
    /// </summary>
    public int LastWorkdayInMonth(ref DateTime PassedDate)
    {
        var WorkingDate = LastDateInMonth(ref PassedDate);
        var DayNumber = (int)WorkingDate.DayOfWeek;
        while (!IsWorkday(ref DayNumber))
        {
            WorkingDate = WorkingDate.AddDays(-1d);
            DayNumber = (int)WorkingDate.DayOfWeek;
        }
        return WorkingDate.Day;
    }
    
    /// <summary>
    /// The first eight characters are read as year, month and day. Shorter text or values outside
    /// DateTime's range throw; nothing is caught here.
    /// </summary>
    public DateTime SortDateToDate(string SortDate)
    {
        return new DateTime(Conversions.ToInteger(SortDate.Substring(0, 4)), Conversions.ToInteger(SortDate.Substring(4, 2)), Conversions.ToInteger(SortDate.Substring(6, 2)));
    }
    
    public string TenCharacterDate(string ShortDate)
    {
        return ExpandedDate(ShortDate);
    }
    
    /// <summary>
    /// Returns the day divided by 7, rounded up, so days 1–7 give 1, day 8 gives 2 and day 31 gives
    /// 5. This ignores which weekday the month starts on.
    /// </summary>
    public int WeekInMonth(ref DateTime PassedDate)
    {
        int OnDate;
        var WeekNumber = 0;
        OnDate = PassedDate.Day;
        do
        {
            WeekNumber += 1;
            OnDate -= 7;
        }
        while (OnDate > 0);
        return WeekNumber;
    }
    
    public int WorkdaysInMonth(ref DateTime PassedDate)
    {
        int RetVal;
        string DateMonth;
        string DateYear;
        DateMonth = PassedDate.Month.ToString();
        DateYear = PassedDate.Year.ToString();
        RetVal = 0;
        int J;
        DateTime PartialDate;
        var DaysInMonth = DateTime.DaysInMonth(PassedDate.Year, PassedDate.Month);
        for (J = 1; J <= DaysInMonth; J++)
        {
            PartialDate = BuildDate(DateMonth, J.ToString(), DateYear);
            var DayNumber = (int)PartialDate.DayOfWeek;
            if (IsWorkday(ref DayNumber))
                RetVal += 1;
        }

        return RetVal;
    }

    /// <summary>
    /// Returns "yyyyMMddHHmmss", 14 characters in 24-hour time, so keys are only distinct to the
    /// second.
    /// </summary>
    public string NewKey()
    {
        // One reading of the clock, so the date and the time come from the same moment.
        var KeyTime = DateTime.Now;
        var RetVal = DateToSortDate(KeyTime.Date);
        RetVal += KeyTime.ToString("HHmmss");
        return RetVal;
    }
    
    /// <summary>
    /// MinValue, which BuildDate also returns on failure, is treated as unset and swapped for the
    /// SubDate bound.
    /// </summary>
    private void CheckForNothingDate(ref DateTime TestDate, string SubDate)
    {
        if (DateTime.Compare(TestDate, DateTime.MinValue) == 0)
            TestDate = InternalToDate(SubDate);
    }
    
    /// <summary>
    /// Pads each part of a separated short date: 1-character parts become 2 and parts of 3 become
    /// 4. Two-character and longer parts stay as they are.
    /// </summary>
    private string ExpandedDate(string ShortDate)
    {
        string[] DateElements;
        var Separator = "";
        var StringPiece = "";
        int I;
        var LastCharIndex = ShortDate.Length - 1;
        // The first non-digit character is taken as the separator, so the same code handles "/",
        // "-" or "." date formats.
        for (I = 0; I <= LastCharIndex; I++)
        {
            StringPiece = ShortDate.Substring(I, 1);
            if (!Versioned.IsNumeric(StringPiece))
            {
                Separator = StringPiece;
                break;
            }
        }

        DateElements = ShortDate.Split(Conversions.ToChar(Separator));
        int J;
        var LastElement = DateElements.GetUpperBound(0);
        for (J = 0; J <= LastElement; J++)
        {
            switch (DateElements[J].Length)
            {
                case 1:
                    {
                        DateElements[J] = DateElements[J].PadLeft(2, '0');
                        break;
                    }

                case 2:
                    {
                        break;
                    }

                default:
                    {
                        if (DateElements[J].Length < 4)
                        {
                            DateElements[J] = DateElements[J].PadLeft(4, '0');
                        }

                        break;
                    }
            }
        }

        // Only the first three parts are rejoined, using the separator that was found.
        return DateElements[0] + Separator + DateElements[1] + Separator + DateElements[2];
    }

    }
}
