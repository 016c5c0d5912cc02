/*
 * Gets an OAuth access token for one integration partner by posting a client-credentials form to
 * the partner's BaseUrl and deserializing the JSON reply into a TokenResponse. The constructor
 * only stores the partner and creates an HttpClient. GetTokenAsync reads BaseUrl, ClientId and
 * ClientSecret from that partner at call time, so changes made to it after construction are used.
 * Any failure, including a non-success status whose body becomes the message, is rethrown wrapped.
 */
using Caliber.BankingIntegration.Models;
using Integrations;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;

namespace Caliber.BankingIntegration.Clients
{

    public class VelberelClient
    {
        private readonly HttpClient _client;
        private readonly IntegrationPartner _bank;

        public VelberelClient(IntegrationPartner bank)
        {
            _client = new HttpClient();
            _bank = bank;
        }

        /// <summary>
        /// Client-credentials grant against BaseUrl used as-is. It needs no code or refresh token.
        /// </summary>
        public TokenResponse GetTokenAsync()
        {
            try
            {
                var stringUrl = _bank.BaseUrl;
                // A null BaseUrl makes UriBuilder throw, and the catch below wraps that exception.
                var uriBuilder = new UriBuilder(stringUrl);
                var fields = new Dictionary<string, string>();

                fields.Add("scope", "paygamiapi.all");

                fields.Add("grant_type", "client_credentials");

                var request = new HttpRequestMessage(HttpMethod.Post, uriBuilder.ToString())
                {
                    Content = new FormUrlEncodedContent(fields)
                };

                // Basic auth is built as Base64 of "ClientId:ClientSecret" in ASCII. Non-ASCII
                // characters become '?'.
                request.Headers.Authorization = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(
                    System.Text.ASCIIEncoding.ASCII.GetBytes($"{_bank.ClientId}:{_bank.ClientSecret}")));

                // The call blocks until the response arrives, and a transport failure comes out as
                // an AggregateException, which the catch wraps.
                var response = _client.SendAsync(request).Result;

                if (!response.IsSuccessStatusCode)
                {
                    throw new System.Exception(response.Content.ReadAsStringAsync().Result);
                }

                // A success body is deserialized as it stands, and a body of JSON null yields null
                // rather than throwing.
                return JsonConvert.DeserializeObject<TokenResponse>(response.Content.ReadAsStringAsync().Result);
            }
            catch (System.Exception ex)
            {
                // The message names Truist, and the original exception is kept as the inner
                // exception.
                throw new System.Exception($"Error getting balance from Truist. Try refreshing your token on Bank Management \nException: {ex.Message}", ex);
            }
        }

    }
}
