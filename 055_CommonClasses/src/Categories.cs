/*
 * Wraps a category data source and returns its categories as an id-to-name dictionary, with an
 * added "All" entry under key 0.
 */
using System.Collections.Generic;
using CaliberData;
using SharedObjects;
using AlmeVo;

using StaticObjects;

namespace CommonClasses
{
    public class Categories
    {
        private ICategoryData data;
        AlmeVo.xNullFunctions nullCheck;

        public Categories(ICategoryData categoryData)
        {
            data = categoryData;
        }

        public IDictionary<int, string> GetCategories()
        {
            IDictionary<int, string> categories = new Dictionary<int, string>();
            // If the source also returns key 0, Dictionary.Add throws ArgumentException for the
            // duplicate key.
            categories.Add(0, "All");
            foreach (KeyValuePair<int, string> pair in this.data.GetCategories())
            {
                categories.Add(pair.Key, pair.Value);
            }
            return categories;
        }
    }
}
