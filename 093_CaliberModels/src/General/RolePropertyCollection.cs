using System;
using Abstracts.General;

namespace Caliber.Models.General
{
    /// <summary>
    /// Object that represents a collection role property objects and its associated actions
    /// </summary>
    [Serializable]
    public class RolePropertyCollection : RolePropertiesCollectionABS
    {
    }
}
