using System;
using System.IO;
using APUtilities.Models;
using System.Runtime.Serialization.Formatters.Binary;
using System.Security.Cryptography;

namespace APUtilities.Models
{
    [Serializable]
    public class DisplayObj : ICloneable
    {
        #region Public Properties
        public int ID { get; set; }
        public string DisplayName { get; set; }
        /// <summary>
        /// This is not a permanent field 
        /// It is used for Checkbox lists and need to be serialised in memory.
        /// </summary>
        public bool Selected { get; set; }
        /// <summary>
        /// Tag is part of the deep copy made by Clone.
        /// </summary>
        public object Tag { get; set; }
        #endregion

        public DisplayObj() { }

        /// <summary>
        /// Class construstor.
        /// </summary>
        /// <param name="iID"></param>
        /// <param name="sName"></param>
        public DisplayObj(int iID, string sName)
        {
            this.ID = iID;
            this.DisplayName = sName;
            // Selected starts false and Tag empty unless another constructor sets them.
            this.Selected = false;
            this.Tag = null;
        }

        /// <summary>
        /// Class constructor with optional field
        /// </summary>
        /// <param name="iID"></param>
        /// <param name="sName"></param>
        /// <param name="iNumber"></param>
        public DisplayObj(int iID, string sName, int iNumber)
        {
            this.ID = iID;
            this.DisplayName = sName;
            this.Selected = false;
            // The number is boxed into Tag, so readers must unbox it as int.
            this.Tag = iNumber;
        }

        /// <summary>
        /// Class constructor that also sets the selected field.
        /// </summary>
        /// <param name="iID"></param>
        /// <param name="sName"></param>
        /// <param name="bSelected"></param>
        public DisplayObj(int iID, string sName, bool bSelected)
        {
            this.ID = iID;
            this.DisplayName = sName;
            this.Selected = bSelected;
            this.Tag = null;
        }

        /// <summary>
        /// Overrides the default to string function
        /// mostly to allow for databinding.
        /// </summary>
        /// <returns></returns>
        public override string ToString()
        {
            // Only null falls back to "N/A"; an empty name is returned as is, so bound lists show
            // a blank entry.
            if (DisplayName == null)
                return "N/A";
            else
                return DisplayName;
        }
        /// <summary>
        /// Clone objects
        /// Made for Dictionaries Containing objects only.
        /// </summary>
        /// <returns>New Object</returns>
        public object Clone()
        {
            using (var ms = new MemoryStream())
            {
                // GetType returns the runtime type, so a derived class marked serializable is
                // copied while any other type gets null rather than an exception.
                if (this.GetType().IsSerializable)
                {
                    BinaryFormatter formatter = new BinaryFormatter();
                    // Serialize walks the whole object graph, so whatever Tag holds must also be
                    // serializable or this call throws.
                    formatter.Serialize(ms, this);
                    // The stream sits at its end after writing, so it is rewound for Deserialize
                    // to read the copy from the start.
                    ms.Position = 0;
                    return (formatter.Deserialize(ms));
                }
                else
                    return null;
            }
        }
    }

}

namespace APUtilities.Interfaces
{
    public interface IPostToGL
    {
        void PostToGL(object oInvoice, object oAppConnObj);
        void PostReversal(object oInvoice, object oAppConnObj, object oOrgAction, object oNewAction, Object oHelper);

    }
    public interface ISaveable
    {
        void Save();
    }
}
