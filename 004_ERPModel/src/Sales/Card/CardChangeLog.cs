/*
 * One entry in SalesCard.ChangeLogs: ExCardNo, an optional ChangeDate, Balance, CreditAmount and
 * ChangeReason.
 */
using System;

namespace ERP.Model.Sales.Card
{
    public class CardChangeLog
    {
        public string ExCardNo { get; set; }
        public DateTime? ChangeDate { get; set; }
        public decimal Balance { get; set; }
        public decimal CreditAmount { get; set; }
        public string ChangeReason { get; set; }
    }
}
