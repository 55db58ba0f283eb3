/*
 * How a campaign date condition repeats: not at all, or weekly.
 */
namespace ERP.Model.Sales.Campaign
{
    public enum DatePeriod
    {
        None,
        Weekly
    }
}
