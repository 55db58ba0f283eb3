/*
 * A campaign's date and time rule. DatePeriodAvailable tests a moment's weekday and TimeAvailable
 * tests its time of day; the two are independent, so a caller needing both must call both.
 */
using System;
using System.Collections.Generic;

namespace ERP.Model.Sales.Campaign
{
    public class DateTimeCondition
    {
        public TimeSpan? StartTime { get; set; }
        public TimeSpan? EndTime { get; set; }
        public bool FullDay { get; set; }
        public DatePeriod DatePeriod { get; set; }
        public List<DayOfWeek> Days { get; set; }

        public bool DatePeriodAvailable(DateTime dateTime)
        {
            if (DatePeriod == DatePeriod.None)
                return true;
            // Weekly with Days Monday and Friday returns true for a Friday and false for a Sunday.
            // A null Days list or any period other than None or Weekly also gives false.
            if (DatePeriod == DatePeriod.Weekly && Days != null)
            {
                foreach (DayOfWeek item in Days)
                {
                    if (item == dateTime.DayOfWeek)
                        return true;
                }
            }
            return false;
        }
        public bool TimeAvailable(DateTime dateTime)
        {
            if (FullDay)
                return true;
            // Both bounds must be set and are inclusive. Start 22:00 with End 02:00 matches no
            // time, because no time of day is both at least 22:00 and at most 02:00.
            if (StartTime.HasValue && EndTime.HasValue)
            {
                if (dateTime.TimeOfDay >= StartTime.Value && dateTime.TimeOfDay <= EndTime.Value)
                    return true;
            }
            return false;
        }
    }
}
