/*
 * One service request: ID, type, reference, subject and note, contact name, email and phone,
 * submit date, status, optional complete and cancel dates, an error message and a list of
 * ServiceRequestInfo entries.
 */
using System;
using System.Collections.Generic;

namespace TALBERO.DataVault.Sdk {
    public class ServiceRequest: ResourceType {

        public long RequestID { get; set; }
        public string RequestType { get; set; }
        public string ReferenceID { get; set; }
        public string RequestSubject { get; set; }
        public string RequestNote { get; set; }
        public string ContactName { get; set; }
        public string ContactEmail { get; set; }
        public string ContactPhone { get; set; }
        public DateTime SubmitDate { get; set; }
        public string RequestStatus { get; set; }
        public DateTime? CompleteDate { get; set; }
        public DateTime? CancelDate { get; set; }
        public string ErrorMessage { get; set; }
        /// <summary>
        /// The list is not initialised here, so it is null until set.
        /// </summary>
        public List<ServiceRequestInfo> RequestInfoData { get; set; }

    }
}
