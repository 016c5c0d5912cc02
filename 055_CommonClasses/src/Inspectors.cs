using System.Collections.Generic;

// ReSharper disable once CheckNamespace
namespace CommonClasses
{
    using CaliberData;

    using AlmeVo;

    /// <summary>
    /// Builds inspector lookup lists from the data source supplied by the caller.
    /// </summary>
    public class Inspectors
    {
        private readonly IInspectorData data;
        private readonly xNullFunctions nullCheck;

        public Inspectors(IInspectorData inspectorData)
        {
            this.data = inspectorData;
        }

        /// <summary>
        /// Gets a list of inspectors based on supplied ref id.
        /// </summary>
        /// <param name="refId">Ref Id to get all inspectors for.</param>
        /// <param name="firstName">Logged in agents firstname</param>
        /// <param name="lastName">Logged in agents lastname</param>
        /// <returns>Dictionary of key value pairs of inspector ref ids and inspector names.</returns>
        public IDictionary<int, string> GetInspectors(int refId, string firstName, string lastName)
        {
            Dictionary<int, string> inspectors = new Dictionary<int, string>();

            // Agency wide option
            inspectors.Add(-1, "All");

            // Currently logged in user option
            inspectors.Add(0, "Me (" + firstName + " " + lastName + ")");

            // Add each user.
            foreach (KeyValuePair<int, string> inspector in this.data.GetInspectors(refId))
            {
                inspectors.Add(inspector.Key, inspector.Value);
            }

            return inspectors;
        }
    }
}
