/*
 * Wraps a remote banking HTTP service behind IBankAccountProvider. Each public method validates
 * its request and writes a per-call BankAdditionalParameters header. It then builds a URL from the
 * base address and request fields, sends the request, and deserializes the JSON reply with
 * Newtonsoft.Json. One HttpClient, created in the constructor with fixed BankName, Authorization
 * and Token headers, is shared by all calls. The extra parameters live in the client's default
 * headers, so every call removes and re-adds that header, and the value sent is whatever the most
 * recent call wrote. Non-success responses become exceptions carrying the body text, and every
 * method except StopPayment rewraps failures from its request with the bank name.
 */
using Caliber.BankingIntegration.Converters;
using Caliber.BankingIntegration.Models;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Threading.Tasks;
using System.Web;

namespace Caliber.BankingIntegration.Clients
{
    /// <summary>
    /// Each instance creates and keeps its own HttpClient, so the fixed headers and the per-call
    /// header belong to that instance.
    /// </summary>
    public class BisClient : IBankAccountProvider
    {
        /// <summary>
        /// Used both as the BankName header value and in every wrapped error message.
        /// </summary>
        private readonly string _bankName;
        /// <summary>
        /// Its DefaultRequestHeaders carry the three fixed headers and the per-call
        /// BankAdditionalParameters header.
        /// </summary>
        private readonly HttpClient _client;
        /// <summary>
        /// Only url and bankName are validated, and both reject null or empty with
        /// ArgumentNullException. A url that is not absolute makes the Uri constructor throw.
        /// </summary>
        public BisClient(string url, string bankName, ApiCredential bisCredentials, ApiCredential bankCredentials)
        {
            if (string.IsNullOrEmpty(url)) throw new ArgumentNullException(nameof(url));
            if (string.IsNullOrEmpty(bankName)) throw new ArgumentNullException(nameof(bankName));

            // Endpoints are later formed by appending text to BaseAddress, so a url with a path
            // needs a trailing slash. A base ending in /api/ plus Accounts/1/balance gives
            // /api/Accounts/1/balance, while a base ending in /api gives /apiAccounts/1/balance.
            _client = new HttpClient
            {
                BaseAddress = new Uri(url),
            };
            _bankName = bankName;
            // Basic credentials are username:password encoded as UTF-8 and then Base64; for user
            // and pass the header value is Basic dXNlcjpwYXNz.
            var byteArray = Encoding.UTF8.GetBytes($"{bisCredentials.Username}:{bisCredentials.Password}");
            var header = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(byteArray));
            // These three headers are set once here and go out on every request this client sends.
            _client.DefaultRequestHeaders.Add("BankName", _bankName);
            _client.DefaultRequestHeaders.Add("Authorization", header.ToString());
            _client.DefaultRequestHeaders.Add("Token", bankCredentials.Token);
        }

        /// <summary>
        /// Trims the account number and rejects null, empty or all-blank input with
        /// ArgumentException. It then percent-escapes the value so it stays one path segment, so "
        /// 12/34 " becomes 12%2F34. In StopPayment the exception reaches the caller as is;
        /// elsewhere the surrounding catch wraps it.
        /// </summary>
        private static string ToPathSegment(string accountNumber)
        {
            var value = accountNumber?.Trim();
            if (string.IsNullOrEmpty(value))
                throw new ArgumentException("Account number is required.", nameof(accountNumber));
            return Uri.EscapeDataString(value);
        }

        /// <summary>
        /// Reads an account's balance from Accounts/{account}/balance, with the account type as a
        /// query parameter.
        /// </summary>
        public async Task<Balance> GetBalanceAsync(BalanceRequest balanceRequest)
        {
            if (balanceRequest == null) throw new ArgumentNullException(nameof(balanceRequest));

            // Serialized to JSON and sent as a header value, not in the body; Newtonsoft writes a
            // null property as null.
            var bankAdditionalParameters = new
            {
                managementCode = balanceRequest.ManagementCode,
                routingNumber = balanceRequest.RoutingNumber,
                associationCode = balanceRequest.AssociationCode,
                shortName = balanceRequest.ShortName,
                clientId = balanceRequest.ClientId,
                clientSecret = balanceRequest.ClientSecret,
                managementCompanyName = balanceRequest.ManagementCompanyName,
                customerId = balanceRequest.CustomerId,
                customerName = balanceRequest.CustomerName
            };

            // Add appends rather than replaces, so without this removal a second call would send
            // two values for the header.
            if (_client.DefaultRequestHeaders.Contains("BankAdditionalParameters"))
            {
                _client.DefaultRequestHeaders.Remove("BankAdditionalParameters");
            }
            _client.DefaultRequestHeaders.Add("BankAdditionalParameters", JsonConvert.SerializeObject(bankAdditionalParameters));
            try
            {
                // AccountType goes into the query in its default string form, without escaping.
                var urlBalance = $"{_client.BaseAddress}Accounts/{ToPathSegment(balanceRequest.AccountNumber)}/balance?accountType={balanceRequest.AccountType}";
                var result = await _client.GetAsync(urlBalance);
                if (!result.IsSuccessStatusCode)
                {
                    // A failed status turns the response body into the exception message. The
                    // catch below wraps it in a new message and keeps it as the inner exception.
                    throw new Exception(await result.Content.ReadAsStringAsync());
                }
                return JsonConvert.DeserializeObject<Balance>(await result.Content.ReadAsStringAsync());
            }
            catch (Exception exception)
            {
                // The new message includes the inner message, so for a failed status the server's
                // response body appears after the bank name.
                throw new Exception("Error getting balance from " + _bankName + ". \nException: " + exception.Message, exception);
            }
        }

        /// <summary>
        /// Posts a JSON body describing both accounts, the amount and the descriptions to the
        /// source account's Transfer endpoint.
        /// </summary>
        public async Task<TransferResponse> TransferFunds(TransferRequest transferRequest)
        {
            if (transferRequest == null) throw new ArgumentNullException(nameof(transferRequest));

            try
            {
                // The header is set inside the try here, unlike in GetBalanceAsync. As in the
                // other calls, failures keep the original exception as InnerException.
                var urlTransfer = $"{_client.BaseAddress}Accounts/{ToPathSegment(transferRequest.AccountFrom)}/Transfer";
                // CustomerReferenceId keeps its property name as its JSON key, while every other
                // field is given a camelCase name.
                var data = JsonConvert.SerializeObject(new
                {
                    transferRequest.CustomerReferenceId,
                    accountTo = transferRequest.AccountTo,
                    accountToType = transferRequest.AccountToType,
                    accountFrom = transferRequest.AccountFrom,
                    amount = transferRequest.Amount,
                    descriptionFrom = transferRequest.DescriptionFrom,
                    descriptionTo = transferRequest.DescriptionTo,
                    routingNumberTo = transferRequest.RoutingNumberTo,
                    routingNumberFrom = transferRequest.RoutingNumberFrom
                });

                // The header's routingNumber is taken from RoutingNumberFrom, the same value that
                // is also sent in the body.
                var bankAdditionalParameters = new
                {
                    associationCode = transferRequest.AssociationCode,
                    managementCode = transferRequest.ManagementCode,
                    routingNumber = transferRequest.RoutingNumberFrom,
                    shortName = transferRequest.ShortName,
                    clientId = transferRequest.ClientId,
                    clientSecret = transferRequest.ClientSecret,
                    managementCompanyName = transferRequest.ManagementCompanyName,
                    customerId = transferRequest.CustomerId,
                    customerName = transferRequest.CustomerName
                };
                if (_client.DefaultRequestHeaders.Contains("BankAdditionalParameters"))
                {
                    _client.DefaultRequestHeaders.Remove("BankAdditionalParameters");
                }
                _client.DefaultRequestHeaders.Add("BankAdditionalParameters", JsonConvert.SerializeObject(bankAdditionalParameters));

                // The StringContent is disposed when this block ends, after the response body has
                // been read.
                using (var content = new StringContent(data, Encoding.UTF8, "application/json"))
                {
                    var response = await _client.PostAsync(urlTransfer, content);
                    if (!response.IsSuccessStatusCode)
                    {
                        // Falls back to this fixed text when the body is null or empty; the body
                        // is read twice, once to test it and once to use it.
                        var errorMessage = "Error transferring funds.";
                        if (response.Content != null)
                        {
                            if (!string.IsNullOrEmpty(await response.Content.ReadAsStringAsync()))
                            {
                                errorMessage = await response.Content.ReadAsStringAsync();
                            }
                        }
                        throw new Exception(errorMessage);
                    }
                    return JsonConvert.DeserializeObject<TransferResponse>(await response.Content.ReadAsStringAsync());
                }
            }
            catch (Exception exception)
            {
                // Unlike the other wrappers, this message omits the inner message, so the server's
                // error text is reachable only through InnerException.
                throw new Exception("Error transferring funds for " + _bankName + ".", exception);
            }
        }

        /// <summary>
        /// Has no try/catch, so ToPathSegment's ArgumentException and the exception built from the
        /// error body reach the caller unwrapped and without the bank name.
        /// </summary>
        public async Task<StopPaymentResponse> StopPayment(StopPaymentRequest stopPaymentRequest)
        {
            if (stopPaymentRequest == null) throw new ArgumentNullException(nameof(stopPaymentRequest));

            // Unlike the other calls, this header carries no routingNumber or shortName.
            var bankAdditionalParameters = new
            {
                associationCode = stopPaymentRequest.AssociationCode,
                clientId = stopPaymentRequest.ClientId,
                clientSecret = stopPaymentRequest.ClientSecret,
                managementCode = stopPaymentRequest.ManagementCode,
                managementCompanyName = stopPaymentRequest.ManagementCompanyName,
                customerId = stopPaymentRequest.CustomerId,
                customerName = stopPaymentRequest.CustomerName
            };

            if (_client.DefaultRequestHeaders.Contains("BankAdditionalParameters"))
            {
                _client.DefaultRequestHeaders.Remove("BankAdditionalParameters");
            }
            _client.DefaultRequestHeaders.Add("BankAdditionalParameters", JsonConvert.SerializeObject(bankAdditionalParameters));

            // The whole request object becomes the body, including the fields also sent in the
            // header, serialized with CurrencyJsonConverter.
            var Json = JsonConvert.SerializeObject(stopPaymentRequest, new CurrencyJsonConverter());
            using (var request = new HttpRequestMessage())
            {
                request.Method = HttpMethod.Post;
                // HttpClient resolves this relative URI against BaseAddress. This path starts with
                // lowercase accounts, while the paths built elsewhere use Accounts.
                request.RequestUri = new Uri(@"accounts/" + ToPathSegment(stopPaymentRequest.BankAccountNumber) + @"/StopPayment", UriKind.Relative);
                request.Content = new StringContent(Json, Encoding.UTF8, "application/json");
                var response = await _client.SendAsync(request);
                if (!response.IsSuccessStatusCode)
                {
                    var errorMessage = "Error stopping payment.";
                    if (response.Content != null)
                    {
                        if (!string.IsNullOrEmpty(await response.Content.ReadAsStringAsync()))
                        {
                            errorMessage = await response.Content.ReadAsStringAsync();
                        }
                    }
                    throw new Exception(errorMessage);
                }
                return
                    JsonConvert.DeserializeObject<StopPaymentResponse>(await response.Content?.ReadAsStringAsync());
            }
        }

        /// <summary>
        /// Requests check image data from the AP/CheckImages endpoint, sending the account,
        /// transaction id and date as query parameters.
        /// </summary>
        public async Task<CheckImagesResponse> GetCheckImages(CheckImagesRequest checkImagesRequest)
        {
            if (checkImagesRequest == null) throw new ArgumentNullException(nameof(checkImagesRequest));

            try
            {
                // Port -1 keeps UriBuilder from writing the default port into the URL; a service on another port keeps it. CheckNumber
                // is placed in the path without escaping.
                var builder = new UriBuilder(string.Format("{0}AP/CheckImages/{1}", _client.BaseAddress, checkImagesRequest.CheckNumber)) { Port = _client.BaseAddress.IsDefaultPort ? -1 : _client.BaseAddress.Port };
                // The builder's query starts empty, and the collection's ToString URL-encodes each
                // value when it is written back.
                var query = HttpUtility.ParseQueryString(builder.Query);
                // Only the account number is trimmed; TransactionId and Date are passed as given.
                query["bankAccountNumber"] = checkImagesRequest.BankAccountNumber?.Trim();
                query["transactionId"] = checkImagesRequest.TransactionId;
                query["date"] = checkImagesRequest.Date;
                builder.Query = query.ToString();

                var bankAdditionalParameters = new
                {
                    associationCode = checkImagesRequest.AssociationCode,
                    managementCode = checkImagesRequest.ManagementCode,
                    routingNumber = checkImagesRequest.RoutingNumber,
                    shortName = checkImagesRequest.ShortName,
                    clientId = checkImagesRequest.ClientId,
                    clientSecret = checkImagesRequest.ClientSecret,
                    managementCompanyName = checkImagesRequest.ManagementCompanyName,
                    customerId = checkImagesRequest.CustomerId,
                    customerName = checkImagesRequest.CustomerName
                };
                if (_client.DefaultRequestHeaders.Contains("BankAdditionalParameters"))
                {
                    _client.DefaultRequestHeaders.Remove("BankAdditionalParameters");
                }
                _client.DefaultRequestHeaders.Add("BankAdditionalParameters", JsonConvert.SerializeObject(bankAdditionalParameters));

                var url = builder.ToString();
                // GetAsync receives an absolute URL here, so BaseAddress is not applied to it
                // again.
                var result = await _client.GetAsync(url);
                if (!result.IsSuccessStatusCode)
                {
                    throw new Exception(await result.Content.ReadAsStringAsync());
                }
                return JsonConvert.DeserializeObject<CheckImagesResponse>(await result.Content.ReadAsStringAsync());
            }
            catch (Exception exception)
            {
                throw new Exception("Error getting check images from " + _bankName + ". \nException: " + exception.Message, exception);
            }
        }

        /// <summary>
        /// Follows the same flow as GetCheckImages against AR/CheckImages. HomeOwnerId is sent as
        /// ownerId, and the header carries companyName but no client id or secret.
        /// </summary>
        public async Task<CheckImagesResponse> GetPaymentImages(PaymentImagesRequest paymentImagesRequest)
        {
            if (paymentImagesRequest == null) throw new ArgumentNullException(nameof(paymentImagesRequest));

            try
            {
                var builder = new UriBuilder(string.Format("{0}AR/CheckImages/{1}", _client.BaseAddress, paymentImagesRequest.CheckNumber)) { Port = _client.BaseAddress.IsDefaultPort ? -1 : _client.BaseAddress.Port };
                var query = HttpUtility.ParseQueryString(builder.Query);
                query["bankAccountNumber"] = paymentImagesRequest.BankAccountNumber?.Trim();
                query["ownerId"] = paymentImagesRequest.HomeOwnerId;
                query["date"] = paymentImagesRequest.Date;
                builder.Query = query.ToString();

                var bankAdditionalParameters = new
                {
                    managementCode = paymentImagesRequest.ManagementCode,
                    routingNumber = paymentImagesRequest.RoutingNumber,
                    associationCode = paymentImagesRequest.AssociationCode,
                    shortName = paymentImagesRequest.ShortName,
                    companyName = paymentImagesRequest.CompanyName,
                    managementCompanyName = paymentImagesRequest.ManagementCompanyName,
                    customerId = paymentImagesRequest.CustomerId,
                    customerName = paymentImagesRequest.CustomerName
                };
                if (_client.DefaultRequestHeaders.Contains("BankAdditionalParameters"))
                {
                    _client.DefaultRequestHeaders.Remove("BankAdditionalParameters");
                }
                _client.DefaultRequestHeaders.Add("BankAdditionalParameters", JsonConvert.SerializeObject(bankAdditionalParameters));

                var url = builder.ToString();
                var result = await _client.GetAsync(url);
                // 204 No Content counts as success for IsSuccessStatusCode, so it is tested
                // separately, and the exception then carries the empty body as its message.
                if (!result.IsSuccessStatusCode || result.StatusCode == HttpStatusCode.NoContent)
                {
                    throw new Exception(await result.Content.ReadAsStringAsync());
                }
                return JsonConvert.DeserializeObject<CheckImagesResponse>(await result.Content.ReadAsStringAsync());
            }
            catch (Exception exception)
            {
                // The message says check images here as well, so the two image calls produce the
                // same error text.
                throw new Exception("Error getting check images from " + _bankName + ". \nException: " + exception.Message, exception);
            }
        }

        /// <summary>
        /// Fetches one statement file by appending StatementId to the account's Statements path.
        /// </summary>
        public async Task<BankStatementFileResponse> GetBankStatementById(BankStatementRequest bankStatementRequest)
        {
            if (bankStatementRequest == null) throw new ArgumentNullException(nameof(bankStatementRequest));

            try
            {
                // statementType is sent in the header only by this call.
                var bankAdditionalParameters = new
                {
                    managementCode = bankStatementRequest.ManagementCode,
                    routingNumber = bankStatementRequest.RoutingNumber,
                    associationCode = bankStatementRequest.AssociationCode,
                    clientId = bankStatementRequest.ClientId,
                    clientSecret = bankStatementRequest.ClientSecret,
                    managementCompanyName = bankStatementRequest.ManagementCompanyName,
                    customerId = bankStatementRequest.CustomerId,
                    customerName = bankStatementRequest.CustomerName,
                    statementType = bankStatementRequest.StatementType
                };

                if (_client.DefaultRequestHeaders.Contains("BankAdditionalParameters"))
                {
                    _client.DefaultRequestHeaders.Remove("BankAdditionalParameters");
                }
                _client.DefaultRequestHeaders.Add("BankAdditionalParameters", JsonConvert.SerializeObject(bankAdditionalParameters));
                // StatementId is inserted into the path without escaping, unlike the account
                // number.
                var statementUrl = $"{_client.BaseAddress}Accounts/{ToPathSegment(bankStatementRequest.BankAccountNumber)}/Statements/{bankStatementRequest.StatementId}";
                var result = await _client.GetAsync(statementUrl);
                if (!result.IsSuccessStatusCode)
                {
                    throw new Exception(await result.Content.ReadAsStringAsync());
                }
                return JsonConvert.DeserializeObject<BankStatementFileResponse>(await result.Content.ReadAsStringAsync());
            }
            catch (Exception exception)
            {
                throw new Exception("Error getting bank statement from " + _bankName + ". \nException: " + exception.Message, exception);
            }
        }

        /// <summary>
        /// Lists the statements for an account; this header omits associationCode, shortName and
        /// statementType.
        /// </summary>
        public async Task<IEnumerable<BankStatementResponse>> GetBankStatements(BankStatementRequest bankStatementRequest)
        {
            if (bankStatementRequest == null) throw new ArgumentNullException(nameof(bankStatementRequest));

            try
            {
                var bankAdditionalParameters = new
                {
                    managementCode = bankStatementRequest.ManagementCode,
                    routingNumber = bankStatementRequest.RoutingNumber,
                    clientId = bankStatementRequest.ClientId,
                    clientSecret = bankStatementRequest.ClientSecret,
                    managementCompanyName = bankStatementRequest.ManagementCompanyName,
                    customerId = bankStatementRequest.CustomerId,
                    customerName = bankStatementRequest.CustomerName
                };

                if (_client.DefaultRequestHeaders.Contains("BankAdditionalParameters"))
                {
                    _client.DefaultRequestHeaders.Remove("BankAdditionalParameters");
                }
                _client.DefaultRequestHeaders.Add("BankAdditionalParameters", JsonConvert.SerializeObject(bankAdditionalParameters));

                var statementUrl = $"{_client.BaseAddress}Accounts/{ToPathSegment(bankStatementRequest.BankAccountNumber)}/Statements";
                var result = await _client.GetAsync(statementUrl);
                if (!result.IsSuccessStatusCode)
                {
                    throw new Exception(await result.Content.ReadAsStringAsync());
                }
                // The success body must be a JSON array for this deserialization to succeed.
                return JsonConvert.DeserializeObject<IEnumerable<BankStatementResponse>>(await result.Content.ReadAsStringAsync());
            }
            catch (Exception exception)
            {
                throw new Exception("Error getting bank statements from " + _bankName + ". \nException: " + exception.Message, exception);
            }
        }

        /// <summary>
        /// Requests one page of transactions between two dates, with the paging values passed
        /// through as given.
        /// </summary>
        public async Task<IEnumerable<PaginatedListViewModel<Models.Transaction>>> GetTransactionsAsync(PendingTransactionsRequest pendingTransactionsRequest)
        {
            if (pendingTransactionsRequest == null) throw new ArgumentNullException(nameof(pendingTransactionsRequest));

            try
            {
                // Header
                var bankAdditionalParameters = new
                {
                    managementCode = pendingTransactionsRequest.ManagementCode,
                    routingNumber = pendingTransactionsRequest.RoutingNumber,
                    associationCode = pendingTransactionsRequest.AssociationCode,
                    shortName = pendingTransactionsRequest.ShortName,
                    clientId = pendingTransactionsRequest.ClientId,
                    clientSecret = pendingTransactionsRequest.ClientSecret,
                    managementCompanyName = pendingTransactionsRequest.ManagementCompanyName,
                    customerId = pendingTransactionsRequest.CustomerId,
                    customerName = pendingTransactionsRequest.CustomerName
                };
                if (_client.DefaultRequestHeaders.Contains("BankAdditionalParameters"))
                {
                    _client.DefaultRequestHeaders.Remove("BankAdditionalParameters");
                }
                _client.DefaultRequestHeaders.Add("BankAdditionalParameters", JsonConvert.SerializeObject(bankAdditionalParameters));

                var builder = new UriBuilder(string.Format("{0}Accounts/{1}/Transactions", _client.BaseAddress, ToPathSegment(pendingTransactionsRequest.AccountNumber))) { Port = _client.BaseAddress.IsDefaultPort ? -1 : _client.BaseAddress.Port };
                var query = HttpUtility.ParseQueryString(builder.Query);
                // Both dates are written as a four-digit year, month and day joined by hyphens,
                // and any time part is dropped.
                query["fromDate"] = pendingTransactionsRequest.FromDate.ToString("yyyy-MM-dd");
                query["toDate"] = pendingTransactionsRequest.ToDate.ToString("yyyy-MM-dd");
                // pageIndex and pageSize are sent as plain integer text.
                query["pageIndex"] = pendingTransactionsRequest.PageIndex.ToString();
                query["pageSize"] = pendingTransactionsRequest.PageSize.ToString();
                builder.Query = query.ToString();

                var url = builder.ToString();
                var result = await _client.GetAsync(url);
                if (!result.IsSuccessStatusCode)
                {
                    throw new Exception(await result.Content.ReadAsStringAsync());
                }
                var response = JsonConvert.DeserializeObject<PaginatedListViewModel<Models.Transaction>>(await result.Content.ReadAsStringAsync());

                // The single deserialized page is wrapped in a one-element array to fit the
                // sequence return type, so callers always get exactly one element.
                return new[] { response };
            }
            catch (Exception exception)
            {
                throw new Exception("Error getting transactions from " + _bankName + ". \nException: " + exception.Message, exception);
            }
        }
    }
}
