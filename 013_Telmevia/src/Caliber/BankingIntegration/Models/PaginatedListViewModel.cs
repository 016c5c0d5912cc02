/*
 * One page of results. The constructor sets every value once, and the private setters block
 * changes from outside. PageSize may be null, and Data keeps the sequence reference it was given.
 */
using System.Collections.Generic;

namespace Caliber.BankingIntegration.Models
{
    public class PaginatedListViewModel<TEntity> where TEntity : class
    {

        public int PageIndex { get; private set; }

        public int? PageSize { get; private set; }

        public long TotalCount { get; private set; }

        public IEnumerable<TEntity> Data { get; private set; }

        public PaginatedListViewModel(int pageIndex, int? pageSize, long totalCount, IEnumerable<TEntity> data)
        {
            PageIndex = pageIndex;
            PageSize = pageSize;
            TotalCount = totalCount;
            Data = data;
        }
    }
}
