/*
 * Checks the two availability tests of DateTimeCondition at fixed moments on a Friday. For
 * DatePeriodAvailable, the cases expect None to accept any day and Weekly to accept only days
 * listed in Days. For TimeAvailable, they expect a time within StartTime to EndTime, both ends
 * inclusive, to be accepted, or any time when FullDay is set.
 */
using System;
using System.Collections.Generic;
using ERP.Model.Sales.Campaign;
using Xunit;

namespace ERPModel.Tests
{
    public class CampaignTests
    {
        // 2026-12-18 is a Friday.
        [Theory]
        [InlineData(DatePeriod.None, null, true)]
        [InlineData(DatePeriod.Weekly, DayOfWeek.Friday, true)]
        [InlineData(DatePeriod.Weekly, DayOfWeek.Thursday, false)]
        public void DatePeriodAvailable_NoneAlways_WeeklyOnListedDays(DatePeriod period, DayOfWeek? day, bool expected)
        {
            var condition = new DateTimeCondition { DatePeriod = period };
            // Monday is listed in every Weekly case, so those cases differ only in whether the
            // second day is Friday; the None case passes a null day and leaves Days unset.
            if (day.HasValue)
                condition.Days = new List<DayOfWeek> { DayOfWeek.Monday, day.Value };
            Assert.Equal(expected, condition.DatePeriodAvailable(new DateTime(2026, 12, 18, 12, 0, 0)));
        }

        [Fact]
        public void DatePeriodAvailable_WeeklyWithoutDays_IsFalse()
        {
            Assert.False(new DateTimeCondition { DatePeriod = DatePeriod.Weekly }.DatePeriodAvailable(new DateTime(2026, 12, 18)));
        }

        [Theory]
        [InlineData(17, 0, true)]
        [InlineData(18, 30, true)]
        [InlineData(19, 0, true)]
        [InlineData(16, 59, false)]
        [InlineData(19, 1, false)]
        public void TimeAvailable_WithinInclusiveWindow(int hour, int minute, bool expected)
        {
            var condition = new DateTimeCondition { StartTime = new TimeSpan(17, 0, 0), EndTime = new TimeSpan(19, 0, 0) };
            Assert.Equal(expected, condition.TimeAvailable(new DateTime(2026, 12, 18, hour, minute, 0)));
        }

        [Fact]
        public void TimeAvailable_FullDayAlways_OpenWindowNever()
        {
            var at = new DateTime(2026, 12, 18, 3, 0, 0);
            Assert.True(new DateTimeCondition { FullDay = true }.TimeAvailable(at));
            // A StartTime with no EndTime, checked at 03:00, is expected to be unavailable.
            Assert.False(new DateTimeCondition { StartTime = TimeSpan.Zero }.TimeAvailable(at));
        }
    }
}
