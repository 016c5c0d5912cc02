// Hydra notification client: the message model and the call that posts it to the Hydra API
// (the service itself is not part of this program; HydraApiUrl points the client at it).
using System.Collections.Generic;
using System.Net.Http;
using System.Text;
using Newtonsoft.Json;
using Newtonsoft.Json.Converters;

namespace Hydra
{
	[JsonConverter(typeof(StringEnumConverter))]
	public enum NotificationMessageSystemOrigin
	{
		[System.Runtime.Serialization.EnumMember(Value = @"SuiteManager")] SuiteManager = 0,
		[System.Runtime.Serialization.EnumMember(Value = @"Dwelling")] Dwelling = 1,
		[System.Runtime.Serialization.EnumMember(Value = @"SupportAiBot")] SupportAiBot = 2,
		[System.Runtime.Serialization.EnumMember(Value = @"Caliber")] Caliber = 3,
		[System.Runtime.Serialization.EnumMember(Value = @"Community")] Community = 4,
		[System.Runtime.Serialization.EnumMember(Value = @"Alli")] Alli = 5,
	}

	[JsonConverter(typeof(StringEnumConverter))]
	public enum EmailSettingsSystemOrigin
	{
		[System.Runtime.Serialization.EnumMember(Value = @"SuiteManager")] SuiteManager = 0,
		[System.Runtime.Serialization.EnumMember(Value = @"Dwelling")] Dwelling = 1,
		[System.Runtime.Serialization.EnumMember(Value = @"SupportAiBot")] SupportAiBot = 2,
		[System.Runtime.Serialization.EnumMember(Value = @"Caliber")] Caliber = 3,
		[System.Runtime.Serialization.EnumMember(Value = @"Community")] Community = 4,
		[System.Runtime.Serialization.EnumMember(Value = @"Alli")] Alli = 5,
	}

	/// <summary>The channel kinds a notification is sent as.</summary>
	[JsonConverter(typeof(StringEnumConverter))]
	public enum Type
	{
		[System.Runtime.Serialization.EnumMember(Value = @"System")] System = 0,
	}

	public class EmailAddress
	{
		[JsonProperty("address")] public string Address { get; set; }
		[JsonProperty("displayName")] public string DisplayName { get; set; }
	}

	public class CoreMessage
	{
		[JsonProperty("fromEmail")] public EmailAddress FromEmail { get; set; }
		[JsonProperty("subject")] public string Subject { get; set; }
		[JsonProperty("body")] public string Body { get; set; }
		[JsonProperty("smsBody")] public string SmsBody { get; set; }
		[JsonProperty("isHtml")] public bool IsHtml { get; set; }
		/// <summary>Unix time in milliseconds.</summary>
		[JsonProperty("createDate")] public long CreateDate { get; set; }
	}

	public class SandboxOptions
	{
		[JsonProperty("overrideToEmail")] public string OverrideToEmail { get; set; }
	}

	public class EmailSettings
	{
		[JsonProperty("systemOrigin")] public EmailSettingsSystemOrigin SystemOrigin { get; set; }
		[JsonProperty("from")] public EmailAddress From { get; set; }
		[JsonProperty("subject")] public string Subject { get; set; }
		[JsonProperty("body")] public string Body { get; set; }
		[JsonProperty("isHtml")] public bool IsHtml { get; set; }
		[JsonProperty("recipientsEmail")] public List<EmailAddress> RecipientsEmail { get; set; }
		[JsonProperty("emailTemplateId")] public string EmailTemplateId { get; set; }
		[JsonProperty("emailDynamicData")] public object EmailDynamicData { get; set; }
		[JsonProperty("subscriptionGroupId")] public string SubscriptionGroupId { get; set; }
		[JsonProperty("sandboxOptions", NullValueHandling = NullValueHandling.Ignore)] public SandboxOptions SandboxOptions { get; set; }
	}

	public class NotificationMessage
	{
		[JsonProperty("version")] public string Version { get; set; }
		[JsonProperty("systemOrigin")] public NotificationMessageSystemOrigin SystemOrigin { get; set; }
		[JsonProperty("type")] public List<Type> Type { get; set; }
		[JsonProperty("fuzzyRecipients")] public List<string> FuzzyRecipients { get; set; }
		[JsonProperty("coreMessage")] public CoreMessage CoreMessage { get; set; }
		[JsonProperty("emailSettings")] public EmailSettings EmailSettings { get; set; }
	}

	/// <summary>Posts notifications as JSON to {baseUrl}/notifications, sending the key in the
	/// X-Api-Key header. A reply other than success is thrown as HttpRequestException.</summary>
	public class HydraAPI
	{
		private readonly string _baseUrl;
		private readonly string _apiKey;

		public HydraAPI(string baseUrl, string apiKey)
		{
			_baseUrl = (baseUrl ?? string.Empty).TrimEnd('/');
			_apiKey = apiKey ?? string.Empty;
		}

		public string SendNotification(NotificationMessage message)
		{
			using (var client = new HttpClient())
			using (var request = new HttpRequestMessage(HttpMethod.Post, _baseUrl + "/notifications"))
			{
				request.Headers.Add("X-Api-Key", _apiKey);
				request.Content = new StringContent(JsonConvert.SerializeObject(message), Encoding.UTF8, "application/json");
				using (HttpResponseMessage response = client.SendAsync(request).GetAwaiter().GetResult())
				{
					string body = response.Content.ReadAsStringAsync().GetAwaiter().GetResult();
					if (!response.IsSuccessStatusCode)
						throw new HttpRequestException(string.Format("Hydra returned {0}: {1}", (int)response.StatusCode, body));
					return body;
				}
			}
		}
	}
}
