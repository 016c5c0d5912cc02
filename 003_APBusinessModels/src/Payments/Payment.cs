/*
 * Payment record that can hold child payments, loaded from a database row and deep-copied through
 * binary serialization.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Runtime.Serialization.Formatters.Binary;
using Abstracts.AP.Payments;


namespace APBusiness.Models.Payments
{
    [Serializable]
    public class Payment : PaymentABS
    {
        public Payment()
        {
            // Both constructors start Payments as an empty list, so callers can add to it without
            // a null check.
            Payments = new List<PaymentABS>();
        }

        /// <summary>
        /// Every column read here must be present and non-null, including StopPaymentDate. The enum
        /// casts unbox the stored value directly, so each column must have the enum's underlying
        /// type. The column CentralDisbursmentApplied feeds the property CentralDisburmentApplied.
        /// </summary>
        public Payment(DataRow dr)
        {
            Payments = new List<PaymentABS>();
            PaymentID = (int)dr["PaymentID"];
            ClientID = (int)dr["ClientID"];
            CheckNumberSeries = (int)dr["CheckNumberSeries"];
            CheckNumber = (int)dr["CheckNumber"];
            Amount = (decimal)dr["Amount"];
            PaymentDate = (DateTime)dr["PaymentDate"];
            Memo = (string)dr["Memo"];
            PayeeAddress = (string)dr["PayeeAddress"];
            Printed = (bool)dr["Printed"];
            GLTransactionID = (int)dr["GLTransactionID"];
            APBasis = (AlmeVo.Enums.AccountingBasis)dr["APBasis"];
            Voided = (bool)dr["Voided"];
            VoidGLTransactionID = (int)dr["VoidGLTransactionID"];
            BatchID = (int)dr["BatchID"];
            CentralDisburmentApplied = (bool)dr["CentralDisbursmentApplied"];
            FromAPI = (bool)dr["FromAPI"];
            PaymentType = (AlmeVo.Enums.PaymentTypes)dr["PaymentType"];
            AcceptedAPI = (bool)dr["AcceptedAPI"];
            ACHBatchID = (int)dr["ACHBatchID"];
            ACHCommitted = (bool)dr["ACHCommitted"];
            QUAVENOPosPay = (bool)dr["QUAVENOPosPay"];
            QUAVENOPosPayVoid = (bool)dr["QUAVENOPosPayVoid"];
            StopPayment = (bool)dr["StopPayment"];
            StopPaymentDate = (DateTime)dr["StopPaymentDate"];
            StopPaymentBy = (int)dr["StopPaymentBy"];
            SubmittedMutualpay = (bool) dr["SubmittedMutualPay"];
        }

        #region Implementation of ICloneable

        /// <summary>
        /// Serializes the whole object graph, so the child payments are copied too. Returns null if
        /// the runtime type is not serializable.
        /// </summary>
        public override object Clone()
        {
            using (var memory = new MemoryStream())
            {
                if (GetType().IsSerializable)
                {
                    var bf = new BinaryFormatter();
                    bf.Serialize(memory, this);
                    memory.Position = 0;
                    return bf.Deserialize(memory);
                }
                return null;
            }
        }

        #endregion
    }
}
