/*
 * A sales campaign with an active flag, optional start and end dates, an order total limit, a
 * customer-required flag, lists of date-time and discount conditions, and its own rate and amount.
 * Every member is virtual, so subclasses may override them.
 */
using ERP.Model.Catalog;
using LBDB.Client.Framework.Attributes;
using System;
using System.Collections.Generic;

namespace ERP.Model.Sales.Campaign
{
    [EntityModel]
    public class SalesCampaign
    {
        [PKProperty]
        public virtual int Id { get; set; }
        public virtual string Name { get; set; }
        public virtual bool IsActive { get; set; }
        public virtual DateTime? StartDate { get; set; }
        public virtual DateTime? EndDate { get; set; }
        public virtual decimal OrderTotalPriceLimit { get; set; }
        public virtual bool CustomerRequired { get; set; }

        public virtual List<DateTimeCondition> DateTimeConditions { get; set; }
        public virtual List<DiscountCondition> DiscountConditions { get; set; }
        public virtual decimal DiscountRate { get; set; }
        public virtual decimal DiscountAmount { get; set; }

        /// <summary>
        /// Returns Name as stored, which can be null.
        /// </summary>
        public override string ToString()
        {
            return Name;
        }
    }
}
