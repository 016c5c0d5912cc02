/*
 * Holds field code records, each built from a DataRow and flagged for the categories it applies
 * to. It keeps them in a collection that persists to fc.bin in the user's Personal folder. Save
 * writes the whole collection with BinaryFormatter. Load clears the collection and then reads that
 * file back through a binder that admits only the field code, collection and list types. Save and
 * Load share only the file path, so Load sees whatever the last Save wrote.
 */
using System;
using System.Collections;
using System.Data;
using System.IO;
using System.Runtime.Serialization;
using System.Runtime.Serialization.Formatters.Binary;

namespace CaliberFieldCodes
{
    /// <summary>
    /// Marked serializable so BinaryFormatter can write instances held in the collection; the
    /// private fields below, not the properties, are what gets stored.
    /// </summary>
    [Serializable()]
    public class FieldCode
    {
        private int mID;
        private bool mViolation;
        private bool mWorkOrder;
        private bool mStatement;
        private bool mDelinquency;
        private bool mArchitectural;
        private bool mMiscellaneous;
        private string mCode;
        private string mDescription;
        private bool mIsImage;
        private int mvDisplayOrder;
        private int mwoDisplayOrder;

        #region "Properties"

        public int ID
        {
            get { return mID; }
            set { mID = value; }
        }

        public bool Violation
        {
            get { return mViolation; }
            set { mViolation = value; }
        }

        public bool WorkOrder
        {
            get { return mWorkOrder; }
            set { mWorkOrder = value; }
        }

        public bool Statement
        {
            get { return mStatement; }
            set { mStatement = value; }
        }

        public bool Delinquency
        {
            get { return mDelinquency; }
            set { mDelinquency = value; }
        }

        public bool Architectural
        {
            get { return mArchitectural; }
            set { mArchitectural = value; }
        }

        public bool Miscellaneous
        {
            get { return mMiscellaneous; }
            set { mMiscellaneous = value; }
        }

        public string Code
        {
            get { return mCode; }
            set { mCode = value; }
        }

        public string Description
        {
            get { return mDescription; }
            set { mDescription = value; }
        }

        public bool IsImage
        {
            get { return mIsImage; }
            set { mIsImage = value; }
        }

        public int vDisplayOrder
        {
            get { return mvDisplayOrder; }
            set { mvDisplayOrder = value; }
        }

        public int woDisplayOrder
        {
            get { return mwoDisplayOrder; }
            set { mwoDisplayOrder = value; }
        }
        #endregion

        public FieldCode()
        {
        }

        /// <summary>
        /// Reads each column by name, so the row must carry all twelve columns from ID through
        /// woDisplayOrder or the DataRow indexer throws. Every value passes through the
        /// AlmeVo.xNullFunctions helpers, with 0 as the fallback argument, before Convert gives it
        /// the field's type.
        /// </summary>
        public FieldCode(DataRow dr)
        {
            mID = Convert.ToInt32(AlmeVo.xNullFunctions.iNull(dr["ID"], 0, true));
            mViolation = Convert.ToBoolean(AlmeVo.xNullFunctions.bNull(dr["Violation"], 0, true));
            mWorkOrder = Convert.ToBoolean(AlmeVo.xNullFunctions.bNull(dr["WorkOrder"], 0, true));
            mStatement = Convert.ToBoolean(AlmeVo.xNullFunctions.bNull(dr["Statement"], 0, true));
            mDelinquency = Convert.ToBoolean(AlmeVo.xNullFunctions.bNull(dr["Delinquency"], 0, true));
            mArchitectural = Convert.ToBoolean(AlmeVo.xNullFunctions.bNull(dr["Architectural"], 0, true));
            mMiscellaneous = Convert.ToBoolean(AlmeVo.xNullFunctions.bNull(dr["Miscellaneous"], 0, true));
            mCode = AlmeVo.xNullFunctions.sNull(dr["Code"], 0, true);
            mDescription = AlmeVo.xNullFunctions.sNull(dr["Description"], 0, true);
            mIsImage = Convert.ToBoolean(AlmeVo.xNullFunctions.bNull(dr["IsImage"], 0, true));
            mvDisplayOrder = Convert.ToInt32(AlmeVo.xNullFunctions.iNull(dr["vDisplayOrder"], 0, true));
            mwoDisplayOrder = Convert.ToInt32(AlmeVo.xNullFunctions.iNull(dr["woDisplayOrder"], 0, true));
        }

        /// <summary>
        /// Returns only Code, so wherever the object is shown as text, such as an item in a list
        /// control, the code appears rather than the description.
        /// </summary>
        public override string ToString()
        {
            return this.mCode;
        }

    }

    [Serializable()]
    public class FieldCodeCollection : CollectionBase
    {
        public FieldCodeCollection()
        {
        }

        /// <summary>
        /// Accepts any object, but Load casts every stored item to FieldCode, so a non-FieldCode
        /// item added here makes the next Load of the saved file fail.
        /// </summary>
        public void Add(object item)
        {
            List.Add(item);
        }

        public void Remove(object item)
        {
            List.Remove(item);
        }

        /// <summary>
        /// Hands out the underlying list itself, so callers can add or remove items directly
        /// without going through Add or Remove.
        /// </summary>
        public IList Items
        {
            get { return List; }
        }

        public void Save()
        {
            // FileMode.Create truncates an existing fc.bin, so each Save replaces the earlier
            // contents. For example, saving two codes after five were stored leaves a file holding
            // two.
            FileStream fs = new FileStream(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\fc.bin", FileMode.Create, FileAccess.ReadWrite);
            BinaryFormatter bf = new BinaryFormatter();
            // CollectionBase.List is the collection itself. The written graph therefore holds this
            // FieldCodeCollection, its inner ArrayList and that list's object array, which are the
            // types the binder accepts.
            bf.Serialize(fs, this.List);
            fs.Close();
        }

        public void Load()
        {
            // Clearing first means a missing file leaves the collection empty, and items already
            // held are discarded even when the file exists.
            List.Clear();  
            if (System.IO.File.Exists(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\fc.bin"))
            {
                FileStream fs = new FileStream(Environment.GetFolderPath(Environment.SpecialFolder.Personal) + "\\fc.bin", FileMode.Open, FileAccess.Read);
                BinaryFormatter bf = new BinaryFormatter();
                // The binder limits which type names the stream may resolve to; any other name
                // stops deserialization with an exception.
                bf.Binder = new FieldCodeBinder();
                IList fcol = (IList)bf.Deserialize(fs);
                // Copies each deserialized item into this collection; every item must be a
                // FieldCode or the cast in the foreach throws.
                foreach (FieldCode f in fcol)
                {
                    List.Add(f);
                }
                fs.Close();
            }
        }

        private sealed class FieldCodeBinder : SerializationBinder
        {
            /// <summary>
            /// Matches on the full type name only and ignores assemblyName, so a file whose types
            /// carry a different assembly name still loads. A name such as System.String is not
            /// listed, so it reaches the throw.
            /// </summary>
            public override Type BindToType(string assemblyName, string typeName)
            {
                if (typeName == typeof(FieldCode).FullName)
                    return typeof(FieldCode);
                if (typeName == typeof(FieldCodeCollection).FullName)
                    return typeof(FieldCodeCollection);
                if (typeName == typeof(ArrayList).FullName)
                    return typeof(ArrayList);
                if (typeName == typeof(object[]).FullName)
                    return typeof(object[]);
                throw new SerializationException("Unexpected type in field code file: " + typeName);
            }
        }
    }
}
