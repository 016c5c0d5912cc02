/*
 * Input for a paged pending-transactions query, including account, codes, customer details and
 * client credentials. Name and customer fields start empty, PageIndex starts at 0 and PageSize at
 * 100.
 */
using System;

namespace Caliber.BankingIntegration.Models
{
    public class PendingTransactionsRequest
    {
       public string AccountNumber { get; set; }
       public string AccountType { get; set; }
       /// <summary>
       /// FromDate and ToDate both default to local DateTime.Now at construction, so an unset pair
       /// spans roughly one instant, not a day.
       /// </summary>
       public DateTime FromDate { get; set; } = DateTime.Now;
       public DateTime ToDate { get; set; } = DateTime.Now; 
       public string ShortName { get; set; } = string.Empty;
       public int PageSize { get; set; } = 100;
       public string AssociationCode { get; set; }
       public string ManagementCode { get; set; }
       public string RoutingNumber { get; set; }
       public int PageIndex { get; set; }
       public string ManagementCompanyName { get; set; } = string.Empty;
       public string CustomerId { get; set; } = string.Empty;
       public string CustomerName { get; set; } = string.Empty;
       public string ClientId { get; set; }
       public string ClientSecret { get; set; }
    }
}
