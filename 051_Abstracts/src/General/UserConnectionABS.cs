/*
 * Carries one user's connection settings, identity, login name, password and role properties, and
 * leaves cloning to subclasses.
 */
using System;

namespace Abstracts.General
{
    [Serializable]
    public abstract class UserConnectionABS : ICloneable
    {
        public abstract Object Clone();

        public string ConnectionString { get; set; }
        public string WebServiceUrl { get; set; }
        public int ConnectionType { get; set; }
        public int UserID { get; set; }
        public string Username { get; set; }
        public string Password { get; set; }
        public string DisplayName { get; set; }
        /// <summary>
        /// Null until assigned, as no initializer is given.
        /// </summary>
        public RolePropertiesCollectionABS RoleProperties { get; set; }
    }
}
