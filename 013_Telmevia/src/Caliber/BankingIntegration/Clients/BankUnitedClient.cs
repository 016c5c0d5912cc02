/*
 * Exchanges an authorization code, or a stored refresh token when no code is given, for a token
 * through an OAuth-style form POST. The partner's BaseUrl packs four ';'-separated settings. The
 * query string of the authorize part supplies the request's state, scope, redirect_uri and
 * client_id. Each async step is awaited by blocking on its Result, and any failure becomes one
 * exception carrying a fixed user message.
 */
using Caliber.BankingIntegration.Models;
using Integrations;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Web;

namespace Caliber.BankingIntegration.Clients
{
    public class BankUnitedClient
    {
        private readonly HttpClient _client;
        private readonly IntegrationPartner _bank;

        public BankUnitedClient(IntegrationPartner bank)
        {
            _client = new HttpClient();
            _bank = bank;
        }

        public TokenResponse GetTokenAsync(string code)
        {
            try
            {
                // At least four parts are needed: the token base URL, the authorize URI with its
                // query, then the authorization and refresh grant types. With fewer parts this
                // line throws, and the catch below rewraps the error.
                var parts = _bank.BaseUrl.Split(';');
                var authorizeUrl = parts[0];
                var authorizeUri = parts[1];
                var grant_type_Authorization = parts[2];
                var grant_type_Refresh = parts[3];
                int queryIndex = authorizeUri.IndexOf('?');
                // Splits the query by hand and URL-decodes only the values. For example,
                // "?client_id=abc&scope=openid%20x" gives client_id "abc" and scope "openid x". A
                // repeated key makes ToDictionary throw.
                var queryParams = ((queryIndex >= 0) ? authorizeUri.Substring(queryIndex + 1) : "")
                    .Split('&')
                    .Where(p => !string.IsNullOrEmpty(p))
                    .Select(p => p.Split('='))
                    .ToDictionary(p => p[0], p => p.Length > 1 ? HttpUtility.UrlDecode(p[1]) : "");

                var state = queryParams.ContainsKey("state") ? queryParams["state"] : "123";
                var scope = queryParams.ContainsKey("scope") ? queryParams["scope"] : "openid";
                var redirect_uri = queryParams.ContainsKey("redirect_uri") ? queryParams["redirect_uri"] : "";
                var client_id = queryParams.ContainsKey("client_id") ? queryParams["client_id"] : "";
                var client_secret = _bank.ClientSecret ?? "";


                // Part 0 is joined to "token" with no separator, so it must end with '/'.
                var uriBuilder = new UriBuilder(authorizeUrl + "token");
                var fields = new Dictionary<string, string>()
                {
                    { "grant_type", string.IsNullOrEmpty(code)?grant_type_Refresh:grant_type_Authorization },
                    { "state", state },
                    { "scope", scope },
                    { "redirect_uri", redirect_uri },
                    { "client_id", client_id },
                    { "client_secret", client_secret  }
                };
                // A null or empty code selects the refresh path and sends the partner's saved
                // Token.
                if (string.IsNullOrEmpty(code))
                {
                    fields.Add("refresh_token", _bank.Token);
                }
                else
                {
                    fields.Add("code", code);
                }
                var request = new HttpRequestMessage(HttpMethod.Post, uriBuilder.ToString())
                {
                    Content = new FormUrlEncodedContent(fields)
                };

                var response = _client.SendAsync(request).Result;

                if (!response.IsSuccessStatusCode)
                {
                    // The response body becomes the inner exception's message. The outer message
                    // set in the catch is fixed, so callers reach the body through InnerException.
                    throw new Exception(response.Content.ReadAsStringAsync().Result);
                }

                return JsonConvert.DeserializeObject<TokenResponse>(response.Content.ReadAsStringAsync().Result);
            }
            catch (Exception ex)
            {
                throw new Exception("Error while authorizing Telmevia to access Bank United, NA. Try allowing Telmevia to connect with the bank on Accounting => Setup => Master Bank List.", ex);
            }
        }
    }
}
