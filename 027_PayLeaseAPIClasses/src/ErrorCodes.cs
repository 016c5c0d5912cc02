/*
 * Holds a fixed catalogue of numbered API result codes, each with a Success or Error status and a
 * message, and looks entries up by number. GetErrorCode fills the shared list under a lock on its
 * first call, then scans it in order and returns the entry whose Code matches, or null when none
 * does. ErrorCode.ToString formats an entry as its number in parentheses followed by its
 * description.
 */
using System;
using System.Collections.Generic;

namespace PayLeaseAPI.Classes
{
    static public class ErrorCodes
    {
        /// <summary>
        /// Shared by every caller for the life of the process; it stays empty until the first
        /// lookup and is only filled, under LoadLock, so its count serves as the loaded flag.
        /// </summary>
        static private List<ErrorCode> AllErrorCodes = new List<ErrorCode>();
        /// <summary>
        /// Private, so no outside code can take the same lock and hold up loading.
        /// </summary>
        static private readonly object LoadLock = new object();

        /// <summary>
        /// Finds an entry by exact number with a linear scan over the 74 loaded entries.
        /// </summary>
        static public ErrorCode GetErrorCode(int code)
        {
            // An empty list is the only sign that loading has not happened yet; the lock lets only
            // one thread run LoadCodes while others arriving together wait for it to finish.
            lock (LoadLock)
            {
                if (AllErrorCodes.Count == 0)
                {
                    LoadCodes();
                }
            }

            // The scan runs outside the lock because, once loaded, nothing in this class modifies
            // the list, so readers only see the finished catalogue.
            foreach (ErrorCode ec in AllErrorCodes)
            {
                // Every Code in the catalogue is distinct, so the first match is the only one; for
                // example GetErrorCode(9) returns the Error entry about the shared key not
                // matching.
                if (ec.Code == code)
                    return ec;
            }

            // Reached for any number not loaded, such as zero, negatives and the gaps 10, 26, 39,
            // 51, 52 and 79 to 98, so callers must check for null.
            return null;
        }
        /// <summary>
        /// Rebuilds the catalogue in one fixed order, clearing first so a repeated call cannot
        /// leave duplicates; its only caller runs it while holding LoadLock and only when the list
        /// is empty.
        /// </summary>
        static private void LoadCodes()
        {
            AllErrorCodes.Clear();
            // Codes 1 to 7 carry Status Success even when they report that nothing was found, so a
            // caller branching on Status treats an empty result as a successful request.
            AllErrorCodes.Add(new ErrorCode() { Code = 1, Status = "Success", Description = "The request completed successfully." });
            AllErrorCodes.Add(new ErrorCode() { Code = 2, Status = "Success", Description = "No properties found for this location." });
            AllErrorCodes.Add(new ErrorCode() { Code = 3, Status = "Success", Description = "No transaction found for the specified date." });
            AllErrorCodes.Add(new ErrorCode() { Code = 4, Status = "Success", Description = "The property was successfully removed from the Paylease system." });
            AllErrorCodes.Add(new ErrorCode() { Code = 5, Status = "Success", Description = "No AutoPays found for the specified location." });
            AllErrorCodes.Add(new ErrorCode() { Code = 6, Status = "Success", Description = "No residents found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 7, Status = "Success", Description = "No transactions found." });

            // From here on every entry has Status Error; codes 8 to 31 cover the shared key, the
            // request body, credentials, Mode and Action, with 10 and 26 unassigned.
            AllErrorCodes.Add(new ErrorCode() { Code = 8, Status = "Error", Description = "No API Shared Key parameter found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 9, Status = "Error", Description = "The API Shared Key does not match." });
            AllErrorCodes.Add(new ErrorCode() { Code = 11, Status = "Error", Description = "No xml data found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 12, Status = "Error", Description = "XML Data is not well-formed." });
            AllErrorCodes.Add(new ErrorCode() { Code = 13, Status = "Error", Description = "Required Credentials not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 14, Status = "Error", Description = "Required element Mode not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 15, Status = "Error", Description = "Required UserID not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 16, Status = "Error", Description = "Required Username not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 17, Status = "Error", Description = "UserID value is in invalid format; can only contain digits." });
            AllErrorCodes.Add(new ErrorCode() { Code = 18, Status = "Error", Description = "UserID has no data." });
            AllErrorCodes.Add(new ErrorCode() { Code = 19, Status = "Error", Description = "Username has no data." });
            AllErrorCodes.Add(new ErrorCode() { Code = 20, Status = "Error", Description = "Mode has no data." });
            AllErrorCodes.Add(new ErrorCode() { Code = 21, Status = "Error", Description = "Mode contains invalid value. Possible values are 'Test' and 'Production'." });
            AllErrorCodes.Add(new ErrorCode() { Code = 22, Status = "Error", Description = "Username not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 23, Status = "Error", Description = "Provided mode is not allowed. Please contact PayLease for support." });
            AllErrorCodes.Add(new ErrorCode() { Code = 24, Status = "Error", Description = "Sorry, you have no access to this property." });
            AllErrorCodes.Add(new ErrorCode() { Code = 25, Status = "Error", Description = "Sorry, our system cannot locate your information. Please contact support." });
            AllErrorCodes.Add(new ErrorCode() { Code = 27, Status = "Error", Description = "Required element Action not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 28, Status = "Error", Description = "UserID not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 29, Status = "Error", Description = "User failed to be authenticated.  UserID and username don't match." });
            AllErrorCodes.Add(new ErrorCode() { Code = 30, Status = "Error", Description = "Empty Action tag." });
            AllErrorCodes.Add(new ErrorCode() { Code = 31, Status = "Error", Description = "Invalid Action attribute." });

            // Codes 32 to 38 concern the location, its bank account, and the gateway user's access
            // and password.
            AllErrorCodes.Add(new ErrorCode() { Code = 32, Status = "Error", Description = "No LocationID element found in request." });
            AllErrorCodes.Add(new ErrorCode() { Code = 33, Status = "Error", Description = "LocationID must be all digits." });
            AllErrorCodes.Add(new ErrorCode() { Code = 34, Status = "Error", Description = "No Location record found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 35, Status = "Error", Description = "No Bank Account found for this location." });
            AllErrorCodes.Add(new ErrorCode() { Code = 36, Status = "Error", Description = "Invalid Tax ID for the bank account associated with this location." });
            AllErrorCodes.Add(new ErrorCode() { Code = 37, Status = "Error", Description = "Gateway user has insufficient permission to access the supplied property manager account." });
            AllErrorCodes.Add(new ErrorCode() { Code = 38, Status = "Error", Description = "Password incorrect." });

            // Codes 40 to 43 check a request timestamp: present, ten digits, not expired and not
            // in the future; 44 and 45 cover the PMID and the password element.
            AllErrorCodes.Add(new ErrorCode() { Code = 40, Status = "Error", Description = "No Timestamp found in request." });
            AllErrorCodes.Add(new ErrorCode() { Code = 41, Status = "Error", Description = "Timestamp must be a ten digit number." });
            AllErrorCodes.Add(new ErrorCode() { Code = 42, Status = "Error", Description = "Timestamp in request has expired." });
            AllErrorCodes.Add(new ErrorCode() { Code = 43, Status = "Error", Description = "The timestamp cannot be in the future." });
            AllErrorCodes.Add(new ErrorCode() { Code = 44, Status = "Error", Description = "The supplied PMID does not exist." });
            AllErrorCodes.Add(new ErrorCode() { Code = 45, Status = "Error", Description = "Required Password not found." });

            // Codes 46 to 54 cover property lookup and removal, unit count, and PM ID or resident
            // reference submission; 51 and 52 are unassigned.
            AllErrorCodes.Add(new ErrorCode() { Code = 46, Status = "Error", Description = "Property Not Found.  Check PropertyID and resubmit." });
            AllErrorCodes.Add(new ErrorCode() { Code = 47, Status = "Error", Description = "This property has payments currently processing.  Please wait for all payments to complete and try again." });
            AllErrorCodes.Add(new ErrorCode() { Code = 48, Status = "Error", Description = "A problem occurred deleting this property.  Please contact support." });
            AllErrorCodes.Add(new ErrorCode() { Code = 49, Status = "Error", Description = "Unit Count is a required field." });
            AllErrorCodes.Add(new ErrorCode() { Code = 50, Status = "Error", Description = "Unit Count must be a positive integer." });
            AllErrorCodes.Add(new ErrorCode() { Code = 53, Status = "Error", Description = "Please submit a PM ID with this request." });
            AllErrorCodes.Add(new ErrorCode() { Code = 54, Status = "Error", Description = "Only one PmID OR a ResidentReferenceID can be submitted at one time." });

            // Codes 55 to 58 concern the requested user and the resident and property ID elements.
            AllErrorCodes.Add(new ErrorCode() { Code = 55, Status = "Error", Description = "The requested user has been blocked or removed." });
            AllErrorCodes.Add(new ErrorCode() { Code = 56, Status = "Error", Description = "The requested user does not user Velberel." });
            AllErrorCodes.Add(new ErrorCode() { Code = 57, Status = "Error", Description = "Required element resident not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 58, Status = "Error", Description = "Required element property ID not set." });


            // Codes 59 to 61 report missing vendor, external account and external transaction
            // elements.
            AllErrorCodes.Add(new ErrorCode() { Code = 59, Status = "Error", Description = "Required element VendorID not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 60, Status = "Error", Description = "Required element ExternalAcctID not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 61, Status = "Error", Description = "Required element ExtTransactionID not found." });

            // Codes 62 to 78 cover creating, matching and cancelling a transaction and checking
            // its amounts and bank details; the 27-character limit in code 73's message is not
            // enforced by this class.
            AllErrorCodes.Add(new ErrorCode() { Code = 62, Status = "Error", Description = "Required element UnitAmount not found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 63, Status = "Error", Description = "The supplied account could not be found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 64, Status = "Error", Description = "Transaction already exists." });
            AllErrorCodes.Add(new ErrorCode() { Code = 65, Status = "Error", Description = "Submitted payment less than minimum." });
            AllErrorCodes.Add(new ErrorCode() { Code = 66, Status = "Error", Description = "The supplied transaction could not be found." });
            AllErrorCodes.Add(new ErrorCode() { Code = 67, Status = "Error", Description = "The supplied transaction is not associated with the supplied account." });
            AllErrorCodes.Add(new ErrorCode() { Code = 68, Status = "Error", Description = "Transaction not in pending status." });
            AllErrorCodes.Add(new ErrorCode() { Code = 69, Status = "Error", Description = "Transaction already cancelled." });
            AllErrorCodes.Add(new ErrorCode() { Code = 70, Status = "Error", Description = "This property is not accepting payments. Please contact property manager." });
            AllErrorCodes.Add(new ErrorCode() { Code = 71, Status = "Error", Description = "The supplied vendor id is invalid." });
            AllErrorCodes.Add(new ErrorCode() { Code = 72, Status = "Error", Description = "Element FeeAmount required for this vendor." });
            AllErrorCodes.Add(new ErrorCode() { Code = 73, Status = "Error", Description = "ExtTransID value exceeds maximum length, 27 characters." });
            AllErrorCodes.Add(new ErrorCode() { Code = 74, Status = "Error", Description = "Failed to create transaction. Please contact support." });
            AllErrorCodes.Add(new ErrorCode() { Code = 75, Status = "Error", Description = "ExternalAcctID is of invalid format." });
            AllErrorCodes.Add(new ErrorCode() { Code = 76, Status = "Error", Description = "Transaction amount exceeds maximum." });
            AllErrorCodes.Add(new ErrorCode() { Code = 77, Status = "Error", Description = "Invalid ACH routing number provided. Please submit a valid ACH routing number." });
            AllErrorCodes.Add(new ErrorCode() { Code = 78, Status = "Error", Description = "Invalid bank account number provided. Please submit a valid bank account number." });

            // Catch-all entry, numbered apart from the rest with 79 to 98 left unassigned.
            AllErrorCodes.Add(new ErrorCode() { Code = 99, Status = "Error", Description = "Other Errors. Please contact support." });
        }

    }

    /// <summary>
    /// Plain record of one catalogue entry; GetErrorCode hands out the shared instance from the
    /// list, so changing its properties changes what every later lookup returns.
    /// </summary>
    public class ErrorCode
    {
        public int Code { get; set; }
        public string Status { get; set; }
        public string Description { get; set; }

        /// <summary>
        /// Produces the code in parentheses, a space, then the description, so code 38 gives "(38)
        /// Password incorrect."; a null Description leaves just "(38) ".
        /// </summary>
        public override string ToString()
        {
            return "(" + this.Code + ") " + Description;
        }
    }
}
