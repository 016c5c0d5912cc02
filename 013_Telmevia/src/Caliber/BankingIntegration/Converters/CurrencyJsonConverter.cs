/*
 * Reads decimal and nullable decimal values from JSON numbers or numeric strings. Writes them as
 * strings with exactly two decimal places in the invariant culture.
 */
using System;
using System.Globalization;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace Caliber.BankingIntegration.Converters
{
    class CurrencyJsonConverter : JsonConverter
    {
        public override bool CanConvert(Type objectType)
        {
            return objectType == typeof(decimal) || objectType == typeof(decimal?);
        }

        public override object ReadJson(JsonReader reader, Type objectType, object existingValue, JsonSerializer serializer)
        {
            JToken token = JToken.Load(reader);

            if (token.Type == JTokenType.Float || token.Type == JTokenType.Integer)
            {
                return token.ToObject<decimal>();
            }

            if (token.Type == JTokenType.String)
            {
                // A string token is parsed and returned as a decimal, e.g. "12.5" gives
                // 12.5. Parsing uses the invariant culture, as writing does.
                return decimal.Parse(token.ToString(), CultureInfo.InvariantCulture);
            }

            // JSON null is accepted only for decimal?. For plain decimal it falls through to the
            // exception, as booleans, objects and arrays do.
            if (token.Type == JTokenType.Null && objectType == typeof(decimal?))
            {
                return null;
            }

            throw new JsonSerializationException(string.Format("Unexpected token type: {0}", token.Type));
        }

        public override void WriteJson(JsonWriter writer, object value, JsonSerializer serializer)
        {
            // Writes a string token, not a number: 12.5m becomes "12.50", which ReadJson accepts
            // back.
            writer.WriteValue(string.Format(CultureInfo.InvariantCulture, "{0:F2}", value));
        }
    }
}
