/*
 * Builds the authorize URL and grant settings once in the constructor from a partner's
 * ';'-separated BaseUrl. Token calls then refresh access tokens by POSTing a form to BaseUrl +
 * "token" with Basic client credentials. Missing parts fall back to defaults instead of throwing,
 * and token calls block on the HTTP result.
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
    public class TruistClient
    {
        private readonly HttpClient _client;
        private readonly IntegrationPartner _bank;

        public TruistClient(IntegrationPartner bank)
        {
            _client = new HttpClient();
            _bank = bank;
            // A null BaseUrl becomes a single empty part, which leaves BaseUrl as "" and
            // AuthorizeUrl as null.
            var parts = (bank.BaseUrl ?? "").Split(';');
            BaseUrl = parts[0];
            AuthorizeUrl = parts.Length > 1 && !string.IsNullOrWhiteSpace(parts[1])
                ? BaseUrl + parts[1] + (parts[1].Contains("?") ? "&" : "?") + "client_id=" + Uri.EscapeDataString(bank.ClientId ?? "")
                : null;
            GrantTypeAuthorization = parts.Length > 2 && !string.IsNullOrWhiteSpace(parts[2]) ? parts[2] : "authorization_code";
            GrantTypeRefresh = parts.Length > 3 && !string.IsNullOrWhiteSpace(parts[3]) ? parts[3] : "refresh_token";
            if (AuthorizeUrl != null)
            {
                int queryIndex = AuthorizeUrl.IndexOf('?');
                // ParseQueryString decodes values, so RedirectUri comes back unescaped. If the URL
                // has no '?', RedirectUri stays null.
                var query = queryIndex >= 0 ? System.Web.HttpUtility.ParseQueryString(AuthorizeUrl.Substring(queryIndex + 1)) : null;
                RedirectUri = query?["redirect_uri"];
            }
        }

        /// <summary>Token endpoint base URL (scheme://host/ before first ';').</summary>
        public string BaseUrl { get; }

        /// <summary>Full authorize URL (host + path + query with client_id) from the part after first ';'; null if not set.</summary>
        public string AuthorizeUrl { get; }

        /// <summary>Redirect URI from authorize query string; null if not in AuthorizeUrl.</summary>
        public string RedirectUri { get; }

        /// <summary>Grant type for authorization code exchange (default: authorization_code).</summary>
        public string GrantTypeAuthorization { get; }

        /// <summary>Grant type for refresh token exchange (default: refresh_token).</summary>
        public string GrantTypeRefresh { get; }

        /// <summary>Full URL for exchanging refresh token for a new access token.</summary>
        public string TokenUrl => BaseUrl + "token";

        public TokenResponse GetTokenAsync(string refreshToken)
        {
            try
            {
                var stringUrl = TokenUrl;
                var uriBuilder = new UriBuilder(stringUrl);
                var fields = new Dictionary<string, string>();

                // Only the refresh grant is sent here; the client credentials travel in the
                // Authorization header, not in the form.
                fields.Add("refresh_token", refreshToken);
                fields.Add("grant_type", GrantTypeRefresh);

                var request = new HttpRequestMessage(HttpMethod.Post, uriBuilder.ToString())
                {
                    Content = new FormUrlEncodedContent(fields)
                };

                // A null ClientId or ClientSecret interpolates as empty text, giving ":secret" or
                // "id:" before encoding.
                request.Headers.Authorization = new AuthenticationHeaderValue("Basic", Convert.ToBase64String(
                    System.Text.ASCIIEncoding.ASCII.GetBytes($"{_bank.ClientId}:{_bank.ClientSecret}")));

                var response = _client.SendAsync(request).Result;

                if (!response.IsSuccessStatusCode)
                {
                    var responseContent = response.Content.ReadAsStringAsync();
                    // Puts the status code, reason phrase and body into the message, and the catch
                    // copies that message into its outer text.
                    throw new Exception($"{(int)response.StatusCode} {response.ReasonPhrase} {responseContent.Result}");
                }

                return JsonConvert.DeserializeObject<TokenResponse>(response.Content.ReadAsStringAsync().Result);
            }
            catch (Exception ex)
            {
                throw new Exception("Error while authorizing Telmevia to access Truist (" + ex.Message + "). Try allowing Telmevia to connect with the bank on Accounting => Setup => Master Bank List.", ex);
            }
        }
        

    }
}
