using System;
using System.Collections.Generic;
using CommonClasses;
using CaliberData;

namespace Reports.ReportingGroup
{
    /// <summary>
    /// Used to provide a list of items based on the selected inspector and category
    /// </summary>
    public class ViolationReport
    {

        #region Constructor(s)        

        /// <summary>
        /// Constructor used to initialize the lists of inspectors and categories
        /// </summary>
        public ViolationReport(IInspectorData inspectorData, ICategoryData categoryData, IItemsData itemsData, int refId, string firstName, string lastName)
        {
            commonInspectors = new Inspectors(inspectorData);
            commonCategories = new Categories(categoryData);
            commonItems = new Items(itemsData);
            this.refId = refId;
            this.firstName = firstName;
            this.lastName = lastName;

            // The wrapper fields and refId/firstName/lastName must be assigned before these calls,
            // because InitInspectors reads them; both lists are filled here so the properties are
            // set once construction finishes.
            InitInspectors();
            InitCategories();
        }
        #endregion

        #region Properties List

        /// <summary>
        /// List that contains all the inspectors
        /// </summary>
        public IDictionary<int, string> Inspectors { get; private set; }

        /// <summary>
        /// List that contains all the categories
        /// </summary>
        public IDictionary<int, string> Categories { get; private set; }
        #endregion
        /// <summary>
        /// Fixed at construction; nothing in this class changes them afterwards.
        /// </summary>
        private int refId;
        private string firstName = String.Empty;
        private string lastName = String.Empty;
        private Inspectors commonInspectors;
        private Categories commonCategories;

        private Items commonItems;

        #region User Defined Procs
        /// <summary>
        /// Calls the common inspectors GetInspectors and loads the returned list.
        /// </summary>
        private void InitInspectors()
        {
            // The inspector list depends on the user identity passed to the constructor, so it
            // reflects that user and is not reloaded if the user changes.
            this.Inspectors = commonInspectors.GetInspectors(refId, firstName, lastName);
        }
        
        /// <summary>
        /// Calls the common categores to GetCategories and load the returned list
        /// </summary>
        private void InitCategories()
        {
            // Categories do not depend on the user, so no identity values are passed.
            this.Categories = commonCategories.GetCategories();
        }

        /// <summary>
        /// Helper function that gets called when a category is selected
        /// then GetItems is called the categoryId
        /// Returns a a list of items and their IDs
        /// </summary>        
        public IDictionary<int,string> Items(int categoryID)
        {            
            // Not cached: each call goes to commonItems, so repeated selections of the same
            // category fetch the items again.
            return commonItems.GetItems(categoryID);
        }
        #endregion
    }
}
