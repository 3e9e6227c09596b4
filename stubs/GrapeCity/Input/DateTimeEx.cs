// Stands in for GrapeCity InputMan (GrapeCity.Win.Input): DateTimeEx, the nullable date a Date control holds.
using System;

namespace GrapeCity.Win.Input
{
    /// <summary>
    /// A date as a reference type, so that an empty Date control holds null. It converts to and
    /// from DateTime both ways and compares with either; == stays reference equality.
    /// </summary>
    public class DateTimeEx
    {
        private readonly DateTime value;

        public DateTimeEx(DateTime value) { this.value = value; }

        public static DateTimeEx FromDateTime(DateTime value) { return new DateTimeEx(value); }

        public DateTime BaseDate { get { return this.value; } }
        public DateTime Date { get { return this.value.Date; } }
        public int Year { get { return this.value.Year; } }
        public int Month { get { return this.value.Month; } }
        public int Day { get { return this.value.Day; } }

        public DateTimeEx AddDays(int days) { return new DateTimeEx(this.value.AddDays(days)); }
        public DateTimeEx AddMonths(int months) { return new DateTimeEx(this.value.AddMonths(months)); }

        public string ToString(string format) { return this.value.ToString(format); }
        public override string ToString() { return this.value.ToString(); }

        public static implicit operator DateTimeEx(DateTime value) { return new DateTimeEx(value); }
        public static implicit operator DateTime(DateTimeEx value) { return value.value; }

        /// <summary>The forms keep dates as text; empty text is no date.</summary>
        public static explicit operator DateTimeEx(string value)
        {
            return string.IsNullOrEmpty(value) ? null : new DateTimeEx(DateTime.Parse(value));
        }

        public static bool operator <(DateTimeEx a, DateTimeEx b) { return a.value < b.value; }
        public static bool operator >(DateTimeEx a, DateTimeEx b) { return a.value > b.value; }
        public static bool operator <=(DateTimeEx a, DateTimeEx b) { return a.value <= b.value; }
        public static bool operator >=(DateTimeEx a, DateTimeEx b) { return a.value >= b.value; }
        public static bool operator <(DateTimeEx a, DateTime b) { return a.value < b; }
        public static bool operator >(DateTimeEx a, DateTime b) { return a.value > b; }
        public static bool operator <=(DateTimeEx a, DateTime b) { return a.value <= b; }
        public static bool operator >=(DateTimeEx a, DateTime b) { return a.value >= b; }
        public static bool operator <(DateTime a, DateTimeEx b) { return a < b.value; }
        public static bool operator >(DateTime a, DateTimeEx b) { return a > b.value; }
        public static bool operator <=(DateTime a, DateTimeEx b) { return a <= b.value; }
        public static bool operator >=(DateTime a, DateTimeEx b) { return a >= b.value; }
    }
}
