/*
 * Holds one page of items together with the page number, page size, total item count and page
 * count. HasPrevious and HasNext compare the current page against 1 and TotalPages, so pages are
 * numbered from 1.
 */
using System;
using System.Collections.Generic;

namespace Caliber.TaskAgent.Models
{
    public class PagedList<T>
    {
        public int CurrentPage { get; set; }

        public int TotalPages { get; set; }

        public int PageSize { get; set; }

        public int TotalCount { get; set; }

        public List<T> Items { get; set; }

        public bool HasPrevious
        {
            get { return (this.CurrentPage > 1); }
        }

        public bool HasNext
        {
            get { return (this.CurrentPage < this.TotalPages); }
        }

        public PagedList()
        {
            Items = new List<T>();
        }

        public PagedList(List<T> items, int count, int pageNumber, int pageSize)
        {
            TotalCount = count;
            PageSize = pageSize;
            CurrentPage = pageNumber;
            // Rounds up so a partial last page counts: 45 items at size 10 gives ceiling(4.5) = 5
            // pages, while 0 items gives 0 pages and leaves HasNext false.
            TotalPages = (int)Math.Ceiling(count / (double)pageSize);

            // The items are copied, so later changes to the caller's list do not show here; a null
            // list makes AddRange throw.
            this.Items = new List<T>();
            this.Items.AddRange(items);
        }
    }
}
