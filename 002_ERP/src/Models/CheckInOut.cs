/*
 * Holds one check-in state and derives from it the button text, status line, image, enabled flags
 * and colors that a page binds to. Every derived property reads only Status, and StatusLine also
 * reads Time. The class raises no change events, so a bound page sees new values only when the
 * whole object is replaced.
 */
using System;

namespace ERP.Models
{
   public class CheckInOut

    {
        // 0 - Checked Out
        // 1 - Checked In
        // 2 - Break Taken
        public int Status { get; set; }
        public DateTime Time { get; set; }
        public string CheckButtonText
        {
            get
            {
                // Any status other than 0 or 1, including 2, gives the Break text.
                if (Status == 1)
                    return "Check Out";
                else 
                    if(Status == 0)
                    return "Check In";
                else
                    return "Break";
            }
        }

        public string StatusLine
        {
            get
            {
                // Time.ToString() uses the current culture's format, and any status other than 0
                // or 1 reads as a break.
                if (Status == 1)
                    return $"Checked in @ {Time.ToString()}";
                else
                    if (Status == 0)
                    return $"Checked out @ {Time.ToString()}";
                else
                    return $"Took break @ {Time.ToString()}";
            }
        }

        public string CheckImage
        {
            get
            {
                // Status 2 and any other unknown value get an empty image name.
                if (Status == 1)
                    return "in.jpg";
                else
                    if (Status == 0)
                    return "out.jpg";
                else
                    return "";
            }
        }

        public bool BreakActive
        {
            get
            {
                // A break is offered only while checked in: true for 1, false for 0, 2 and any
                // other value.
                if (Status == 2)
                    return false;
                
                else 
                    if(Status == 1)
                    return true;
                else
                    return false;
            }
        }

        public bool CheckInActive
        {
            get
            {
                // Check-in stays enabled in every state except 1, including during a break.
                if (Status == 1)
                    return false;
                else
                    return true;

            }
        }

        public bool CheckOutActive
        {
            get
            {
                // Check-out is enabled in every state except 0, so it stays enabled while on a
                // break.
                if (Status == 0)
                    return false;
                else
                    return true;

            }
        }
        public string BreakColor
        {
            get
            {
                // Only status 1 gets a distinct color here, which matches BreakActive; 2 and every
                // other value share one color.
                if (Status == 2)
                    return "#F2F2F2";

                else
                    if (Status == 1)
                    return "#FFB85F";
                else
                    return "#F2F2F2";
            }
        }

        public string CheckInColor
        {
            get
            {
                // The color flips only on status 1, in step with CheckInActive.
                if (Status == 1)
                    return "#F2F2F2";
                else
                    return "#00AAA0";
            }
        }

        public string CheckOutColor
        {
            get
            {
                // The color flips only on status 0, in step with CheckOutActive.
                if (Status == 0)
                    return "#F2F2F2";
                else
                    return "#FF7A5A";
            }
        }

        public DateTime CurrentTime { get; set; }

    }
}
