/*
 * Holds a user's role properties and answers permission checks by name. Add rejects a duplicate,
 * judged by RolePropertyABS equality on ID and Name. Each Allowed overload expands a base name
 * into candidates such as "Manage X" and "View X" before IsPropertyAllowed looks for any match.
 * Anyone holding Administrator or Division Administrator passes every check.
 */
using System;
using System.Collections.Generic;
using System.Linq;

namespace Abstracts.General
{
    [Serializable]
    public abstract class RolePropertiesCollectionABS
    {		
        public int Count
        {
            get
            {
                return _roleProperties.Count;
            }
        }

        private List<RolePropertyABS> _roleProperties = new List<RolePropertyABS>();
        /// <summary>
        /// Contains uses RolePropertyABS.Equals, so a second property with the same ID and Name
        /// throws ArgumentException.
        /// </summary>
        public void Add(RolePropertyABS oRoleProperty)
        {
            //Validate against adding the same role property
            if (_roleProperties.Contains(oRoleProperty))
                throw new ArgumentException("The specified role property already exists in the collection.");
            _roleProperties.Add(oRoleProperty);
        }
        /// <summary>
        /// Adds items in order; on a duplicate the exception propagates unchanged, and the items
        /// added before it remain.
        /// </summary>
        public void AddRange(RolePropertyABS[] oRoleProperties)
        {
            try
            {
                foreach (var item in oRoleProperties)
                {
                    Add(item);
                }
            }
            catch
            {
                throw;
            }
        }
        /// <summary>
        /// A call with a single name binds here rather than to the params overload. Example:
        /// "Invoices" passes for "Manage Invoices", "View Invoices" or "Invoices".
        /// </summary>
        public bool Allowed(string sPropertyName)
        {
            return IsPropertyAllowed(new string[] { "Manage " + sPropertyName, "View " + sPropertyName, sPropertyName });
        }
        public bool Allowed(params string[] sPropertyNames)
        {
            var oNames = new List<string>();
            for (int i = 0; i < sPropertyNames.Length; i++)
            {
                oNames.Add("Manage " + sPropertyNames[i]);
                oNames.Add("View " + sPropertyNames[i]);
                oNames.Add(sPropertyNames[i]);
            }
            return IsPropertyAllowed(oNames.ToArray());
        }

        /// <summary>
        /// Also accepts "Manage X (limited)"; when the check is flagged as an accounting function,
        /// an "Accounting Administrator" property passes at once.
        /// </summary>
        public bool Allowed(string sPropertyName, bool bIsAccountingFunction)
        {
            if (bIsAccountingFunction && _roleProperties.Any(r => r.Name == "Accounting Administrator"))
            {
                return true;
            }
            return IsPropertyAllowed(new string[] { "Manage " + sPropertyName, "Manage " + sPropertyName + " (limited)", "View " + sPropertyName, sPropertyName });
        }

        private bool IsPropertyAllowed(string[] sPropertyNames)
        {
            // The administrator overrides are checked before any candidate name.
            if (_roleProperties.Any(r => r.Name.Equals("Administrator") || r.Name.Equals("Division Administrator")))
            {
                return true;
            }

            for (int i = 0; i < sPropertyNames.Length; i++)
            {
                // Names must match exactly and case-sensitively.
                if (_roleProperties.Any(r => r.Name.Equals(sPropertyNames[i])))
                {
                    return true;
                }
            }
            return false;
        }

    }

    /// <summary>
    /// Identity of one role property; equality and the hash code use only ID and Name.
    /// </summary>
    [Serializable]
    public abstract class RolePropertyABS
    {
        public int ID { get; set; }
        public string Name { get; set; }
        public string Description { get; set; } = "";
        public int DisplayOrder { get; set; }
        public int CategoryID { get; set; }
        public bool AccountingFunction { get; set; }

        public override bool Equals(object obj)
        {
            if (obj is RolePropertyABS)
            {
                return Equals((RolePropertyABS)obj);
            }
            else
            {
                return base.Equals(obj);
            }
        }


        public bool Equals(RolePropertyABS oRoleProperty)
        {
            return (ID == oRoleProperty.ID &&
                    Name == oRoleProperty.Name);
        }

        public override int GetHashCode()
        {
            // unchecked lets the product wrap on overflow instead of throwing; Equals and this
            // hash use the same two fields.
            return unchecked(ID.GetHashCode() * -1521134295 + EqualityComparer<string>.Default.GetHashCode(Name));
        }
    }
}
