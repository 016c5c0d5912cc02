// Stand-in for the PayLease payment gateway client: a plain gateway that keeps the properties and residents
// it is given in memory (no host is called); it is given no payments, so a resident it keeps has an empty
// transaction history, and asking for one it doesn't keep fails. Only the members the project's files call. It
// accepts the caller's credentials (the calling program's appSettings PayLeaseUsername and PayLeasePassword)
// only where they are the ones the setting CALIBER_PAYLEASE_CREDENTIALS names ("username:password").
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Data;
using System.Linq;
using PayLeaseAPI.Classes;
using PayLeaseAPI.Classes.Response;

namespace PayLease
{
    public class PayLeaseAPI
    {
        private const string Valid = "VALID";
        private readonly Dictionary<string, Property> _properties = new Dictionary<string, Property>(StringComparer.OrdinalIgnoreCase);
        private readonly Dictionary<string, Resident> _residents = new Dictionary<string, Resident>(StringComparer.OrdinalIgnoreCase);

        public bool CheckCredentials(ref string code, ref string eMsg)
        {
            string[] named = (Environment.GetEnvironmentVariable("CALIBER_PAYLEASE_CREDENTIALS") ?? "").Split(new[] { ':' }, 2);
            string user = ConfigurationManager.AppSettings["PayLeaseUsername"], password = ConfigurationManager.AppSettings["PayLeasePassword"];
            bool ok = named.Length == 2 && named[0] != "" && named[1] != "" && user == named[0] && password == named[1];
            code = ok ? Valid : "INVALID";
            eMsg = ok ? "" : "The PayLease credentials (PayLeaseUsername, PayLeasePassword) are not the ones CALIBER_PAYLEASE_CREDENTIALS names.";
            return ok;
        }

        public bool GetProperties(string pmid, string propertyId, bool includePaymentFields, bool includeResidents, ref List<Property> properties, ref string eMsg)
        {
            properties = _properties.Values.Where(p => string.IsNullOrEmpty(propertyId) || string.Equals(p.PropertyID, propertyId, StringComparison.OrdinalIgnoreCase)).ToList();
            return true;
        }

        public bool AddProperty(Property property, ref string code, ref string eMsg)
        {
            if (property == null || string.IsNullOrEmpty(property.PropertyID))
            {
                code = "INVALID";
                eMsg = "The property has no PropertyID.";
                return false;
            }
            _properties[property.PropertyID] = property;
            code = Valid;
            return true;
        }

        public bool RemoveProperty(string propertyId, ref string code, ref string eMsg)
        {
            code = _properties.Remove(propertyId ?? "") ? Valid : "NOT FOUND";
            return true;
        }

        public bool GetResidents(string propertyId, string pmid, string residentId, string firstName, string lastName, ref List<ResidentResponse> residents, ref string eMsg)
        {
            residents = _residents.Values
                .Where(r => string.Equals(r.PropertyID, propertyId, StringComparison.OrdinalIgnoreCase))
                .Where(r => string.IsNullOrEmpty(residentId) || string.Equals(r.ResidentID, residentId, StringComparison.OrdinalIgnoreCase))
                .Select(r => new ResidentResponse { ResidentID = r.ResidentID, SecondaryResidentID = r.SecondaryResidentID, Unit = r.Unit,
                    FirstName = r.FirstName, LastName = r.LastName, Phone = r.Phone, RentAmount = r.Amount })
                .ToList();
            return true;
        }

        public bool SetResidents(List<Resident> residents, ref List<Result> results, ref string eMsg)
        {
            var table = new DataTable();
            table.Columns.Add("ResidentID", typeof(string));
            table.Columns.Add("UserImported", typeof(bool));
            table.Columns.Add("Message", typeof(string));
            results = new List<Result>();
            foreach (var r in residents ?? new List<Resident>())
            {
                bool ok = !string.IsNullOrEmpty(r.ResidentID);
                if (ok) _residents[r.ResidentID] = r;
                results.Add(new Result(table.Rows.Add(r.ResidentID, ok, ok ? "" : "The resident has no ResidentID.")));
            }
            return true;
        }

        // The caller names the resident by the ResidentID it gave SetResidents ("UnitID|ContactID|NameOption").
        public bool GetResidentTransactionHistory(string residentId, ref List<Transaction> transactions, ref string eMsg)
        {
            if (!_residents.ContainsKey(residentId ?? ""))
            {
                eMsg = "The gateway holds no resident " + residentId + ".";
                return false;
            }
            transactions = new List<Transaction>(); // it is given no payments
            return true;
        }
    }
}
