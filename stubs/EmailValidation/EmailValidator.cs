// Stand-in for the EmailValidation package's EmailValidator: checks the form of an address
// (local-part@domain) after the rules of RFC 5321/5322, without looking the domain up.
using System;
using System.Globalization;

namespace EmailValidation
{
    public static class EmailValidator
    {
        const string AtomChars = "!#$%&'*+-/=?^_`{|}~";

        /// <summary>
        /// True when the address is well formed: a dot-atom or quoted local part of at most 64 characters,
        /// '@', and a domain of dot-separated labels (or an IP literal in brackets). A domain of one label
        /// passes only with allowTopLevelDomains; characters beyond ASCII only with allowInternational.
        /// </summary>
        public static bool Validate(string email, bool allowTopLevelDomains = false, bool allowInternational = false)
        {
            if (email == null) throw new ArgumentNullException(nameof(email));
            if (email.Length == 0 || email.Length > 254) return false;
            int at = email.LastIndexOf('@');
            if (at <= 0 || at == email.Length - 1) return false;
            string local = email.Substring(0, at), domain = email.Substring(at + 1);
            if (local.Length > 64) return false;
            if (!allowInternational)
                foreach (char c in email) if (c > 127) return false;
            return ValidLocal(local) && ValidDomain(domain, allowTopLevelDomains);
        }

        static bool IsAtom(char c) => char.IsLetterOrDigit(c) || AtomChars.IndexOf(c) >= 0 || c > 127;

        static bool ValidLocal(string local)
        {
            if (local.Length >= 2 && local[0] == '"' && local[local.Length - 1] == '"')
            {
                for (int i = 1; i < local.Length - 1; i++)
                {
                    char c = local[i];
                    if (c == '\\') { i++; if (i >= local.Length - 1) return false; continue; }
                    if (c == '"' || c == '\r' || c == '\n') return false;
                }
                return true;
            }
            foreach (string part in local.Split('.'))
            {
                if (part.Length == 0) return false;
                foreach (char c in part) if (!IsAtom(c)) return false;
            }
            return true;
        }

        static bool ValidDomain(string domain, bool allowTopLevelDomains)
        {
            if (domain.StartsWith("[") && domain.EndsWith("]"))
            {
                string literal = domain.Substring(1, domain.Length - 2);
                if (literal.StartsWith("IPv6:", StringComparison.OrdinalIgnoreCase))
                    return System.Net.IPAddress.TryParse(literal.Substring(5), out var v6) && v6.AddressFamily == System.Net.Sockets.AddressFamily.InterNetworkV6;
                string[] octets = literal.Split('.');
                if (octets.Length != 4) return false;
                foreach (string o in octets)
                    if (!byte.TryParse(o, NumberStyles.None, CultureInfo.InvariantCulture, out _)) return false;
                return true;
            }
            string[] labels = domain.Split('.');
            if (labels.Length < 2 && !allowTopLevelDomains) return false;
            foreach (string label in labels)
            {
                if (label.Length == 0 || label.Length > 63) return false;
                if (label[0] == '-' || label[label.Length - 1] == '-') return false;
                foreach (char c in label) if (!(char.IsLetterOrDigit(c) || c == '-')) return false;
            }
            return true;
        }
    }
}
