/*
 * Defines a fixed set of payment validation codes as static instances, each pairing a name such as
 * PAY104 with a message, a number used for equality and an optional list of role properties
 * allowed to override it. GetCode looks a code up by name and returns a copy, so changing that
 * copy's Message or PreventOverride leaves the shared static instance alone. AllowOverride
 * combines the PreventOverride flag with the role list, and PaymentValidationException formats
 * codes through ToString and Message.
 */
using System;
using System.Collections.Generic;

namespace Caliber.Exceptions
{
    public class ValidationErrorCode
    {
        /// <summary>
        /// Returns a new array on every read, so changing it does not reach the code's own list.
        /// </summary>
        public string[] RolePropertiesToOverride
        {
            get { return _overrideRoleProperties.ToArray(); }
        }

        /// <summary>
        /// Every code starts with this true; only the copy constructor carries over a different
        /// value from its source.
        /// </summary>
        public bool PreventOverride { get; set; }

        public string Message { get; set; }

        private string _name;
        /// <summary>
        /// Equals compares only this number, never the name; PAY100 to PAY121 use 1 to 22 in order
        /// and PAY999 uses 0.
        /// </summary>
        private int _numericValue;
        private List<string> _overrideRoleProperties = new List<string>();

        #region Validation Codes

        /// <summary>
        /// Codes without role properties can never be overridden, even with PreventOverride
        /// cleared, because AllowOverride also needs roles; only PAY110 to PAY113 and PAY118 list
        /// the two roles.
        /// </summary>
        public static readonly ValidationErrorCode PAY100 = new ValidationErrorCode("PAY100",
            "ClientID is missing or invalid.",
            1);
        public static readonly ValidationErrorCode PAY101 = new ValidationErrorCode("PAY101",
            "One or more of the payment's line items are not related to an invoice.",
            2);
        public static readonly ValidationErrorCode PAY102 = new ValidationErrorCode("PAY102",
            "Line item expense accounts are missing or inactive.",
            3);
        public static readonly ValidationErrorCode PAY103 = new ValidationErrorCode("PAY103",
            "Line item payment amount of $0.00 is invalid.",
            4);
        public static readonly ValidationErrorCode PAY104 = new ValidationErrorCode("PAY104",
            "Payment amount exceeds remaining balance.",
            5);
        public static readonly ValidationErrorCode PAY105 = new ValidationErrorCode("PAY105",
            "Expenses have not been posted for one of the payment's invoices.",
            6);
        public static readonly ValidationErrorCode PAY106 = new ValidationErrorCode("PAY106",
            "Payment amount is less than $0.00.",
            7);
        public static readonly ValidationErrorCode PAY107 = new ValidationErrorCode("PAY107",
            "One or more of the payment's invoices have been voided.",
            8);
        public static readonly ValidationErrorCode PAY108 = new ValidationErrorCode("PAY108",
            "Payment GL account is missing or invalid.",
            9);
        public static readonly ValidationErrorCode PAY109 = new ValidationErrorCode("PAY109",
            "Payment date occurs before the invoice date for one or more of the payment's invoices.",
            10);
        public static readonly ValidationErrorCode PAY110 = new ValidationErrorCode("PAY110",
            "Payment cost centers are required for this client, but no cost center has been set for one or more of the payment's invoices.",
            11,
            "Administrator", "Accounting Administrator");
        public static readonly ValidationErrorCode PAY111 = new ValidationErrorCode("PAY111",
            "Each line item for this client requires a budgeted expense GL account, but one or more accounts are not budgeted.",
            12,
            "Administrator", "Accounting Administrator");
        public static readonly ValidationErrorCode PAY112 = new ValidationErrorCode("PAY112",
            "Payment held because one of the vendor's insurance policies is expired.",
            13,
            "Administrator", "Accounting Administrator");
        public static readonly ValidationErrorCode PAY113 = new ValidationErrorCode("PAY113",
            "Posting period is closed.",
            14,
            "Administrator", "Accounting Administrator");
        public static readonly ValidationErrorCode PAY114 = new ValidationErrorCode("PAY114",
            "Posting date exceeds limit.",
            15);
        public static readonly ValidationErrorCode PAY115 = new ValidationErrorCode("PAY115",
            "Net payment amount is less than $0.00.",
            16);
        public static readonly ValidationErrorCode PAY116 = new ValidationErrorCode("PAY116",
            "Invoice already paid in full.",
            17);
        public static readonly ValidationErrorCode PAY117 = new ValidationErrorCode("PAY117",
            "Workflow stages incomplete.",
            18);
        public static readonly ValidationErrorCode PAY118 = new ValidationErrorCode("PAY118",
            "Payment amount is less than remaining balance.",
            19,
            "Administrator", "Accounting Administrator");
        public static readonly ValidationErrorCode PAY119 = new ValidationErrorCode("PAY119",
            "Payment does not have any line items.",
            20);
        public static readonly ValidationErrorCode PAY120 = new ValidationErrorCode("PAY120",
            "Payment date is null.",
            21);
        public static readonly ValidationErrorCode PAY121 = new ValidationErrorCode("PAY121",
            "Payment date cannot occur before expense posting date.",
            22);
        /// <summary>
        /// Catch-all code, numbered 0.
        /// </summary>
        public static readonly ValidationErrorCode PAY999 = new ValidationErrorCode("PAY999",
            "Unspecified validation error.",
            0);
        #endregion

        /// <summary>
        /// Used by codes without roles, so their role list stays empty.
        /// </summary>
        private ValidationErrorCode(string sName, string sMessage, int iNumericValue)
        {
            _name = sName;
            _numericValue = iNumericValue;
            Message = sMessage;
            PreventOverride = true;
        }

        private ValidationErrorCode(string sName, string sMessage, int iNumericValue, params string[] sOverrideRoleProperties)
        {
            _name = sName;
            _numericValue = iNumericValue;
            _overrideRoleProperties.AddRange(sOverrideRoleProperties);
            Message = sMessage;
            PreventOverride = true;
        }

        /// <summary>
        /// Takes roles through RolePropertiesToOverride, which already yields a new array, so the
        /// copy's list is separate from the source's.
        /// </summary>
        private ValidationErrorCode(ValidationErrorCode oErrorCode)
        {
            _name = oErrorCode._name;
            _numericValue = oErrorCode._numericValue;
            _overrideRoleProperties.AddRange(oErrorCode.RolePropertiesToOverride);
            Message = oErrorCode.Message;
            PreventOverride = oErrorCode.PreventOverride;
        }

        /// <summary>
        /// Finds the name as a public field by reflection, so it must match exactly, case included,
        /// such as "PAY104"; an unknown name throws System.Exception and a null name makes GetField
        /// throw ArgumentNullException.
        /// </summary>
        public static ValidationErrorCode GetCode(string sErrorCode)
        {
            var oCodeInfo = typeof(ValidationErrorCode).GetField(sErrorCode);
            if (oCodeInfo == null)
            {
                throw new System.Exception(string.Format("Error code ({0}) does not exist.", sErrorCode));
            }
            return new ValidationErrorCode((ValidationErrorCode)oCodeInfo.GetValue(null));
        }

        /// <summary>
        /// A PAY113 copy with PreventOverride set to false returns true because it lists two roles;
        /// PAY104 returns false either way since its list is empty.
        /// </summary>
        public bool AllowOverride()
        {
            if (PreventOverride)
            {
                return false;
            }
            return _overrideRoleProperties.Count > 0;
        }

        /// <summary>
        /// A copy from GetCode equals its static source; this overload does not override
        /// object.Equals, so == and List.Contains still compare references.
        /// </summary>
        public bool Equals(ValidationErrorCode value)
        {
            return (value != null && value._numericValue == _numericValue);
        }

        /// <summary>
        /// Returns the name, such as "PAY104", which PaymentValidationException places before the
        /// code's message.
        /// </summary>
        public override string ToString()
        {
            return _name;
        }
    }
}
