/*
 * Builds a GL line record in one of two ways: empty, with fresh account and cost-center display
 * objects ready to fill, or from a DataRow whose required columns are checked first. It can also
 * deep-copy a record through binary serialization. The DataRow constructor fills the header fields
 * first, then the nested Account and CostCenterDisplay objects, and sets optional fields only when
 * their cells are not DBNull. Validation is left entirely to GLRecordABS.
 */
using System;
using System.Data;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using APStatic.Enums;

using Abstracts.GL;
using Abstracts.General;
using Caliber.GLModels.Functions;

namespace Caliber.GLModels
{
    /// <summary>
    /// Represents a GLRecord
    /// </summary>
    [Serializable()]
    public class GLRecord : GLRecordABS
    {

        #region Properties
        #endregion

        #region "Constructors"

        public GLRecord()
        {
            // Creating the nested objects up front lets callers set Account and CostCenterDisplay
            // fields directly without null checks.
            this.Account = new GLAccountDisplayObj();

            CreateEmptyClass oCECObj = new CreateEmptyClass();
            this.CostCenterDisplay = oCECObj.GetCostCenterDisplayObj();
        }

        public GLRecord(DataRow oDataRow, GLAccountDisplayObj accountObj)
        {
            // If any listed column is missing from the table, the constructor throws
            // ArgumentException before setting any field.
            DataColumnCollection cols = oDataRow.Table.Columns;

            //Verify that the column exist and are not null
            if (cols.Contains("GLID")
                && cols.Contains("ClientID")
                && cols.Contains("TransactionID")
                && cols.Contains("AccountID")
                && cols.Contains("Debit")
                && cols.Contains("Amount")
                && cols.Contains("IsDeleted")
                && cols.Contains("DateCreated")
                && cols.Contains("PostingDate")
                && cols.Contains("Source")
                && cols.Contains("CostCenterID")
                && cols.Contains("Description")
                && cols.Contains("Reconciled")
                && cols.Contains("ReconciledID")
                && cols.Contains("CreatedBy")
                && cols.Contains("LastModified")
                && cols.Contains("ModifiedBy")
                && cols.Contains("LongDescription"))
            {
                // These unboxing casts need the cells to hold Int32 values exactly, so a DBNull or
                // a long in these required columns throws InvalidCastException.
                this.GLID = (int)oDataRow["GLID"];
                this.ClientID = (int)oDataRow["ClientID"];
                this.TransactionID = (int)oDataRow["TransactionID"];
                // The supplied accountObj is used only if Account is still null at this point, and
                // with a null accountObj all three account cells are skipped.
                if (this.Account == null)
                {
                    this.Account = accountObj;
                }

                if (this.Account != null)
                {
                    if (!oDataRow.IsNull("AccountID")) this.Account.AccountID = (int)oDataRow["AccountID"];
                    if (!oDataRow.IsNull("AccountName")) this.Account.AccountName = (string)oDataRow["AccountName"];
                    if (!oDataRow.IsNull("AccountNumber"))
                        this.Account.AccountNumber = (string)oDataRow["AccountNumber"];
                }

                // Convert.ToBoolean accepts numeric cells or the strings True and False, so a
                // Debit of 1 becomes true and 0 becomes false. Reconciled below uses a direct cast
                // instead and needs a real bool.
                this.Debit = Convert.ToBoolean(oDataRow["Debit"]);
                // Amount must arrive as a boxed decimal, so a double cell would fail this cast.
                this.Amount = (decimal)oDataRow["Amount"];
                this.Deleted = Convert.ToBoolean(oDataRow["IsDeleted"]);
                this.CreatedDate = (DateTime)oDataRow["DateCreated"];
                // A DataRow returns DBNull.Value rather than null for empty cells, so these checks
                // use IsNull.
                if (!oDataRow.IsNull("PostingDate"))
                {
                    this.PostingDate = (DateTime)oDataRow["PostingDate"];
                }
                if (!oDataRow.IsNull("Source"))
                {
                    // Unboxing to the enum works only when the cell's boxed type matches the
                    // enum's underlying integer type.
                    this.Source = (APEnums.GLSources)oDataRow["Source"];
                }
                //Add the CostCenterDisplayObj if it is Empty
                if (this.CostCenterDisplay == null)
                {
                    CreateEmptyClass oCECObj = new CreateEmptyClass();
                    this.CostCenterDisplay = oCECObj.GetCostCenterDisplayObj();
                }
                // The step above guarantees CostCenterDisplay is non-null here, so this assignment
                // cannot hit a null object.
                if (!oDataRow.IsNull("CostCenterID"))
                {
                    this.CostCenterDisplay.CostCenterID = (int)oDataRow["CostCenterID"];
                }
                if (!oDataRow.IsNull("Description"))
                {
                    this.Description = (string)oDataRow["Description"];
                }
                if (!oDataRow.IsNull("Reconciled"))
                {
                    this.Reconciled = (bool)oDataRow["Reconciled"];
                }
                if (!oDataRow.IsNull("ReconciledID"))
                {
                    this.ReconcileID = (int)oDataRow["ReconciledID"];
                }
                if (!oDataRow.IsNull("CreatedBy"))
                {
                    this.CreatedBy = (int)oDataRow["CreatedBy"];
                }
                // These checks compare against DBNull directly instead of calling IsNull, and both
                // ways skip empty cells alike.
                if (oDataRow["LastModified"] != null && oDataRow["LastModified"].GetType() != typeof(System.DBNull))
                {
                    this.CreatedDate = Convert.ToDateTime(oDataRow["LastModified"]);
                }
                if (oDataRow["ModifiedBy"] != null && oDataRow["ModifiedBy"].GetType() != typeof(System.DBNull))
                {
                    this.ModifiedBy = (int)oDataRow["ModifiedBy"];
                }
                // DBNull.Value is a singleton, so this reference comparison detects an empty cell.
                if (oDataRow["LongDescription"] != System.DBNull.Value)
                {
                    this.LongDescription = (string)oDataRow["LongDescription"];
                }
            }
            else
            {
                throw new ArgumentException("One of the columns in the DataRow is invalid.");
            }
        }

        #endregion

        #region Public Methods
        #region Other
        /// <summary>
        /// Validate the information in the GLRecord object.
        /// </summary>
        /// <returns>True indicates success</returns>
        public override bool Validate()
        {
            // No record-specific rules are added, so the result is whatever GLRecordABS.Validate
            // returns.
            return base.Validate();
        }

        /// <summary>
        /// Get a deep copy of the GLRecord
        /// </summary>
        /// <returns></returns>
        public override object Clone()
        {
            // When serialization succeeds the whole object graph is copied, so nested objects such
            // as Account come back as new instances rather than shared ones. Any exception, such
            // as one from a non-serializable member, yields null.
            try
            {
                using (MemoryStream m = new MemoryStream())
                {
                    if (this.GetType().IsSerializable)
                    {
                        BinaryFormatter formatter = new BinaryFormatter();
                        formatter.Serialize(m, this);
                        m.Position = 0;
                        return formatter.Deserialize(m);
                    }
                    else
                        return null;
                }
            }
            catch
            {
                return null;
            }
        }
        #endregion
        #endregion
    }
}
