/*
 * Holds the page number and page size requested by a caller; PageSize starts at 10 and is capped
 * at 50.
 */
namespace Caliber.TaskAgent.Models
{
    public class PagingParameters
    {
        const int _maxPageSize = 50;

        public int PageNumber { get; set; }

        public int PageSize
        {
            get { return _pageSize; }
            // Values above 50 are clamped, so 80 stores 50; zero and negative values are stored
            // unchanged.
            set { _pageSize = (value > _maxPageSize) ? _maxPageSize : value; }
        }

        private int _pageSize = 10;
    }
}
