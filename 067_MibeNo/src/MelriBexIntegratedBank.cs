using MibeNo.Helpers;
using MibeNo.Models;
using Integrations.Banking;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Threading.Tasks;

namespace MibeNo
{
    /// <summary>
    /// Implements only the AP check image calls. Every other member of IIntegratedBank throws
    /// NotImplementedException, so callers must not route other banking operations here.
    /// </summary>
    public class MelriBexIntegratedBank : IIntegratedBank
    {
        /// <summary>
        /// Gets/sets base api url.
        /// </summary>
        public string Url { get; set; }

        /// <summary>
        /// Initializes an instance of the <see cref="MelriBexIntegratedBank" />
        /// class.
        /// </summary>
        /// <param name="url">Base api url.</param>
        public MelriBexIntegratedBank(string url)
        {
            // Stored as given with no check. A null or blank url makes ConcatUrl return it
            // unchanged, so the request then goes to that value.
            Url = url;
        }

        /// <summary>
        /// Retrieves an AP check image.
        /// </summary>
        /// <param name="customerId">PMC folder id.</param>
        /// <param name="hoaId">HOA folder id.</param>
        /// <param name="bankAccountNumber">GL bank account id.</param>
        /// <param name="postingDate">Check posting date.</param>
        /// <param name="checkNumber">Check number.</param>
        /// <returns>An AP check images.</returns>
        /// <exception cref="ArgumentException">
        /// If <paramref name="customerId"/> is null or empty, or
        /// <paramref name="hoaId"/> is null or empty, or
        /// <paramref name="bankAccountNumber"/> is null or empty, or
        /// <paramref name="checkNumber"/> is null or empty, or 
        /// <paramref name="postingDate"/> is minimum date.
        /// </exception>
        public CheckImage GetApCheckImage(string customerId, string hoaId, 
            string bankAccountNumber, DateTime postingDate, string checkNumber)
        {
            // data validation
            if (string.IsNullOrEmpty(customerId) || string.IsNullOrEmpty(hoaId) ||
                string.IsNullOrEmpty(bankAccountNumber) || string.IsNullOrEmpty(checkNumber) ||
                postingDate == DateTime.MinValue)
            {
                // Thrown before any network call. PostingDate is checked only against
                // DateTime.MinValue, so any other date passes through to the query string.
                throw new ArgumentException();
            }
            var request = new ApCheckApiRequest
            {
                PmcCouponId = customerId,
                HoaCouponId = hoaId,
                BankAccountNumber = bankAccountNumber,
                PostingDate = postingDate,
                CheckNumber = checkNumber
            };
            // Blocks on the async call. GetCheckImageResponse turns transport, empty-response and
            // parse failures into a status code rather than throwing, so the status check below is
            // where those failures surface.
            var response = GetCheckImageResponse(request).Result;
            // Any non-OK status becomes a plain Exception carrying the reason phrase. This
            // includes the InternalServerError and BadRequest values that GetCheckImageResponse
            // sets itself.
            if (response.StatusCode != System.Net.HttpStatusCode.OK)
            {
                throw new Exception(response.ReasonPhrase);
            }
            // Both sides are required. A response holding only one image is treated as a failure,
            // not as a partial result.
            if (string.IsNullOrEmpty(response.FrontImage) || string.IsNullOrEmpty(response.BackImage))
            {
                throw new Exception("Response does not contain either the front or back image.");
            }
            // Both strings are base64 images according to CheckImageResponse. A decode failure in
            // ConvertToBitmap propagates to the caller.
            return new CheckImage
            {
                FrontOfCheck = CheckImage.ConvertToBitmap(response.FrontImage),
                BackOfCheck = CheckImage.ConvertToBitmap(response.BackImage)
            };
        }

        /// <summary>
        /// Retrieves an AR check image.
        /// </summary>
        public CheckImage GetArCheckImage(string customerId, string hoaId, 
            string bankAccountNumber, DateTime postingDate, object transactionId)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Determines if there is an AP check image.
        /// </summary>
        /// <param name="customerId">PMC folder id.</param>
        /// <param name="hoaId">HOA folder id.</param>
        /// <param name="bankAccountNumber">GL bank account id.</param>
        /// <param name="postingDate">Check posting date.</param>
        /// <param name="checkNumber">Check number.</param>
        /// <returns>True if found, otherwise false.</returns>
        public bool HasApCheckImage(string customerId, string hoaId, 
            string bankAccountNumber, DateTime postingDate, string checkNumber)
        {
            // Answers by fetching and decoding both images in full, so it costs the same as
            // GetApCheckImage.
            try
            {
                GetApCheckImage(
                    customerId: customerId, 
                    hoaId: hoaId, 
                    bankAccountNumber: bankAccountNumber, 
                    postingDate: postingDate,
                    checkNumber: checkNumber);
            }
            catch (Exception)
            {
                // Every failure reads as "no image". That includes invalid arguments, HTTP errors,
                // network errors and undecodable image data.
                return false;
            }
            return true;
        }

        /// <summary>
        /// Performs a GET call and returns the response.
        /// </summary>
        /// <param name="request">Http GET request.</param>
        /// <returns>Http response.</returns>
        private async Task<CheckImageResponse> GetCheckImageResponse(ApCheckApiRequest request)
        {
            // Failure paths below return this fresh instance with only StatusCode and ReasonPhrase
            // set, so both images stay null.
            var result = new CheckImageResponse();

            // data required
            if (request == null)
            {
                result.StatusCode = System.Net.HttpStatusCode.BadRequest;
                result.ReasonPhrase = "Response cannot be null.";
                return result;
            }

            // my url
            var url = ConcatUrl(Url, "ap/checkimage");

            // send request
            var httpHelper = new HttpHelper();
            var response = new HttpResponseMessage();
            try
            {
                // Request properties become query parameters named by their JsonProperty
                // attributes. For example, the request turns into
                // "…/ap/checkimage?pmcCouponId=…&hoaCouponId=…&bankAccountNumber=…&date=yyyy-MM-dd&checkNumber=…".
                response = httpHelper.Get(url, request);
            }
            catch (Exception err)
            {
                // Transport exceptions are reported as 500 so the caller sees a non-OK status
                // instead of an exception.
                result.StatusCode = System.Net.HttpStatusCode.InternalServerError;
                result.ReasonPhrase = err.Message;
                return result;
            }
            if (response == null || response.Content == null)
            {
                result.StatusCode = System.Net.HttpStatusCode.BadRequest;
                result.ReasonPhrase = "No response.";
                response?.Dispose();
                return result;
            }

            // deserialize on success
            if (System.Net.HttpStatusCode.OK == response.StatusCode)
            {
                try
                {
                    await response.Content.ReadAsStringAsync();
                    // Replaces result with the deserialized body. If deserialization throws, the
                    // catch below writes into the earlier empty instance.
                    result = httpHelper.DeserializeJson<CheckImageResponse>(response.Content);
                }
                catch (Exception err)
                {
                    result.StatusCode = System.Net.HttpStatusCode.InternalServerError;
                    result.ReasonPhrase = err.Message;
                    response.Dispose();
                    return result;
                }
            }
            // Runs after deserialization, so the status and reason always come from the HTTP
            // response, never from the JSON body.
            result.StatusCode = response.StatusCode;
            result.ReasonPhrase = response.ReasonPhrase;
            response.Dispose();

            return result;
        }

        public BankBatch GetBankBatch(string customerId, DateTime batchDate, int bankId)
        {
            throw new NotImplementedException();
        }

        public BankBatch GetBankBatch(string customerId, DateTime batchDate, List<string> lockboxCodes, int bankId)
        {
            throw new NotImplementedException();
        }

        public byte[] GetBankStatement(string customerId, string associationId, DateTime statementDate, string bankAccountNumber)
        {
            throw new NotImplementedException();
        }

        public List<DateTime> GetBankStatementDates(string customerId, string associationId, string bankAccountNumber, DateTime startDate, DateTime endDate)
        {
            throw new NotImplementedException();
        }

        /// <summary>
        /// Not used.
        /// </summary>
        public void PostPositivePayFile(string customerId, string[] hoaIds, byte[] positivePayFile)
        {
            throw new NotImplementedException();
        }

        #region details

        /// <summary>
        /// Concatenates url and parameter.
        /// </summary>
        private string ConcatUrl(string url, string param)
        {
            // A blank base url is returned unchanged, without the path appended.
            if (string.IsNullOrWhiteSpace(url))
            {
                return url;
            }

            if (string.IsNullOrWhiteSpace(param) || param.Length == 0)
            {
                return url;
            }

            // Trimming both sides gives exactly one slash at the join. For example, "base/" and
            // "/ap/checkimage" give "base/ap/checkimage".
            url = url.TrimEnd('/');
            param = param.TrimStart('/');
            return String.Format("{0}/{1}", url, param);
        }

        public void StopPayment(string customerId, string associationId, string accountType, double amount, string bankAccountNumber, DateTime checkDate, string checkNumber, string payeeName)
        {
            throw new NotImplementedException();
        }

        #endregion
    }
}
