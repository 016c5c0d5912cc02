using System.Collections.Generic;

// ReSharper disable once CheckNamespace
namespace CommonClasses
{
    using CaliberData;

    using AlmeVo;

    /// <summary>
    /// Builds item lookup lists from the data source supplied by the caller.
    /// </summary>
    public class Items
    {
        private readonly IItemsData data;
        private readonly xNullFunctions nullCheck;

        public Items(IItemsData itemData)
        {
            data = itemData;
        }

        /// <summary>
        /// Gets a list of items for a given category.
        /// </summary>
        /// <param name="categoryId">Category Id of the items.</param>
        /// <returns>Dictionary key value pairs of Item Id and the Item Names for each item in the category.</returns>
        public IDictionary<int, string> GetItems(int categoryId)
        {
            Dictionary<int, string> items = new Dictionary<int, string>();

            // All option
            items.Add(0, "All");

            // Add each item
            foreach (KeyValuePair<int, string> item in this.data.GetItems(categoryId))
            {
                items.Add(item.Key, item.Value);
            }

            return items;
        }
    }
}
