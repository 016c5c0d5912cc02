// Part of the OleDb stand-in: the one place where the program's SQL Server (T-SQL) text becomes
// the text sent to the local PostgreSQL database. PostgresBackend calls Rewrite on every command
// text before binding parameters, and ProcedureCall for every stored procedure.
// What is rewritten here (the rest passes unchanged; db/schema.sql gives the database the '+' on
// text and the 1/0 forms of bit that need no rewriting):
//   [Name] -> "name" (the schema's names are unquoted, so lower case); N'x' -> 'x'; dbo.X -> X;
//   WITH (NOLOCK) and (NOLOCK) -> dropped; GETDATE() -> LOCALTIMESTAMP; GETUTCDATE() -> UTC time;
//   ISNULL(a, b) -> tsql_isnull(a, b) (db/schema.sql; COALESCE that also takes a bit and 1/0);
//   LEN( -> length(; SET XACT_ABORT/NOCOUNT ON|OFF -> dropped; @@IDENTITY and SCOPE_IDENTITY() -> lastval(); CONVERT(type, x[, style]) ->
//   CAST(x AS type) (a date style to text through to_char); SELECT [DISTINCT] TOP n ... -> SELECT ... LIMIT n;
//   EXEC name a, @p = b -> SELECT * FROM name(a, p => b) (a bare word argument as a string), also a text that starts with a bare (or bracketed)
//   procedure name (an argument that is a time alone, '12:00:00 AM', as the time of 1900-01-01); an argument for a boolean parameter -> (a)::boolean (a bit takes 1/0). A procedure that the database does not hold fails the call as SQL Server does
//   (OleDbException "Could not find stored procedure 'Name'.").
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace System.Data.OleDb
{
    internal static class TSqlToPostgres
    {
        private enum K { Space, Str, QIdent, Word, Num, Var, Sym }

        private sealed class Tok
        {
            public K Kind; public string Text, Written;
            public Tok(K kind, string text) { Kind = kind; Text = Written = text; }
            public bool Is(string word) => Kind == K.Word && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase);
            public bool IsSym(string s) => Kind == K.Sym && Text == s;
            public override string ToString() => Text;
        }

        /// <summary>What SQL Server answers to a call of a procedure that the database does not hold,
        /// naming it as the call wrote it.</summary>
        private static OleDbException NotFound(string written) =>
            new OleDbException("Could not find stored procedure '" + string.Join(".", written.Trim().Split('.').Select(p => p.Trim().Trim('[', ']', '"'))) + "'.");

        private static readonly HashSet<string> StatementWords = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "select", "insert", "update", "delete", "with", "create", "drop", "alter", "declare", "set", "if", "begin", "commit",
            "rollback", "truncate", "merge", "exec", "execute", "print", "while", "return", "grant", "use", "values", "do", "call",
            "show", "explain", "analyze", "copy", "lock", "vacuum", "end", "start", "savepoint", "release", "comment", "revoke"
        };

        private static readonly Dictionary<string, string> TypeNames = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
        {
            ["bit"] = "boolean", ["datetime"] = "timestamp", ["smalldatetime"] = "timestamp", ["datetime2"] = "timestamp",
            ["money"] = "numeric(19,4)", ["smallmoney"] = "numeric(10,4)", ["nvarchar"] = "varchar", ["nchar"] = "char",
            ["ntext"] = "text", ["tinyint"] = "smallint", ["uniqueidentifier"] = "uuid", ["float"] = "float8",
            ["image"] = "bytea", ["varbinary"] = "bytea", ["int"] = "integer"
        };

        /// <summary>CONVERT's date styles to text, as to_char formats.</summary>
        private static readonly Dictionary<string, string> DateStyles = new Dictionary<string, string>
        {
            ["1"] = "MM/DD/YY", ["101"] = "MM/DD/YYYY", ["103"] = "DD/MM/YYYY", ["108"] = "HH24:MI:SS", ["110"] = "MM-DD-YYYY",
            ["111"] = "YYYY/MM/DD", ["112"] = "YYYYMMDD", ["120"] = "YYYY-MM-DD HH24:MI:SS", ["23"] = "YYYY-MM-DD"
        };

        /// <summary>The command text as PostgreSQL runs it. procedureOverloads gives a procedure's overloads (none: the database does not hold it).</summary>
        public static string Rewrite(string tsql, Func<string, IList<Overload>> procedureOverloads)
        {
            if (string.IsNullOrWhiteSpace(tsql)) return tsql ?? "";
            var t = Tokenize(tsql);
            Simple(t);
            Converts(t);
            Tops(t);
            Execs(t, procedureOverloads);
            return string.Concat(t.Select(x => x.Text));
        }

        /// <summary>How a stored procedure call is sent: a set-returning function call with the input parameters in order.
        /// PostgreSQL takes at most 100 arguments: a call with more hands them over as one text array
        /// (the function declares VARIADIC text[] and casts each element).</summary>
        public static string ProcedureCall(string name, string[] argumentNames, Func<string, IList<Overload>> procedureOverloads)
        {
            var n = ProcedureName(name);
            var overloads = procedureOverloads(n);
            if (overloads.Count == 0) throw NotFound(name);
            if (argumentNames.Length > MaxArguments)
                return "SELECT * FROM " + n + "(VARIADIC ARRAY[" + string.Join(", ", argumentNames.Select(a => a + "::text")) + "])";
            return "SELECT * FROM " + n + "(" + string.Join(", ", argumentNames.Select((a, i) => Bit(overloads, argumentNames.Length, i, null, a))) + ")";
        }

        /// <summary>One overload of a procedure as the database holds it: the least and most arguments
        /// it takes, its parameters' names (lower case) and which of them are boolean (a bit).</summary>
        public sealed class Overload { public int Least, Most; public string[] Names; public bool[] Bits; }

        /// <summary>SQL Server takes 0/1 (any number) for a bit parameter, PostgreSQL a boolean alone: an
        /// argument in the place (or under the name) of a boolean parameter in each overload that the
        /// call fits is cast to boolean.</summary>
        private static string Bit(IList<Overload> overloads, int count, int position, string name, string argument)
        {
            var fits = overloads.Where(o => count >= o.Least && count <= o.Most).ToList();
            bool bit = fits.Count > 0 && fits.All(o => { int i = name == null ? position : Array.IndexOf(o.Names, name); return i >= 0 && i < o.Bits.Length && o.Bits[i]; });
            return bit ? "(" + argument + ")::boolean" : argument;
        }

        /// <summary>The most arguments a PostgreSQL function takes.</summary>
        public const int MaxArguments = 100;

        /// <summary>The name as the database holds it: no brackets or dbo., lower case.</summary>
        public static string ProcedureName(string name)
        {
            var parts = name.Trim().Split('.').Select(p => p.Trim().Trim('[', ']', '"')).Where(p => p != "").ToList();
            if (parts.Count > 1 && parts[parts.Count - 2].Equals("dbo", StringComparison.OrdinalIgnoreCase)) parts.RemoveAt(parts.Count - 2);
            return string.Join(".", parts).ToLowerInvariant();
        }

        private static List<Tok> Tokenize(string s)
        {
            var list = new List<Tok>();
            int i = 0;
            while (i < s.Length)
            {
                char c = s[i]; int start = i;
                if (char.IsWhiteSpace(c)) { while (i < s.Length && char.IsWhiteSpace(s[i])) i++; list.Add(new Tok(K.Space, s.Substring(start, i - start))); continue; }
                if (c == '-' && At(s, i + 1, '-')) { i = s.IndexOf('\n', i); if (i < 0) i = s.Length; list.Add(new Tok(K.Space, s.Substring(start, i - start))); continue; }
                if (c == '/' && At(s, i + 1, '*')) { i = s.IndexOf("*/", i + 2, StringComparison.Ordinal); i = i < 0 ? s.Length : i + 2; list.Add(new Tok(K.Space, s.Substring(start, i - start))); continue; }
                if (c == '\'' || ((c == 'N' || c == 'n') && At(s, i + 1, '\'')))
                {
                    i = c == '\'' ? i + 1 : i + 2;
                    while (i < s.Length) { if (s[i] == '\'') { if (At(s, i + 1, '\'')) i += 2; else { i++; break; } } else i++; }
                    var lit = s.Substring(start, i - start);
                    list.Add(new Tok(K.Str, lit[0] == '\'' ? lit : lit.Substring(1)));
                    continue;
                }
                if (c == '$')
                {
                    int j = i + 1;
                    while (j < s.Length && (char.IsLetterOrDigit(s[j]) || s[j] == '_')) j++;
                    if (At(s, j, '$'))
                    {
                        var tag = s.Substring(i, j - i + 1);
                        int end = s.IndexOf(tag, j + 1, StringComparison.Ordinal);
                        i = end < 0 ? s.Length : end + tag.Length;
                        list.Add(new Tok(K.Str, s.Substring(start, i - start)));
                        continue;
                    }
                }
                if (c == '[' || c == '"')
                {
                    char close = c == '[' ? ']' : '"';
                    i++;
                    var sb = new StringBuilder();
                    while (i < s.Length) { if (s[i] == close) { if (At(s, i + 1, close)) { sb.Append(close); i += 2; } else { i++; break; } } else sb.Append(s[i++]); }
                    list.Add(new Tok(K.QIdent, "\"" + sb.ToString().Replace("\"", "\"\"").ToLowerInvariant() + "\"") { Written = s.Substring(start, i - start) });
                    continue;
                }
                if (c == '@' || char.IsLetter(c) || c == '_' || c == '#')
                {
                    i++;
                    while (i < s.Length && (char.IsLetterOrDigit(s[i]) || s[i] == '_' || s[i] == '@' || s[i] == '#' || s[i] == '$')) i++;
                    var w = s.Substring(start, i - start);
                    list.Add(new Tok(c == '@' ? K.Var : K.Word, w));
                    continue;
                }
                if (char.IsDigit(c) || (c == '.' && i + 1 < s.Length && char.IsDigit(s[i + 1])))
                {
                    while (i < s.Length && (char.IsDigit(s[i]) || s[i] == '.')) i++;
                    list.Add(new Tok(K.Num, s.Substring(start, i - start)));
                    continue;
                }
                if (i + 1 < s.Length && new[] { "<>", "!=", ">=", "<=", "::", "=>", "||" }.Contains(s.Substring(i, 2))) { list.Add(new Tok(K.Sym, s.Substring(i, 2))); i += 2; continue; }
                list.Add(new Tok(K.Sym, c.ToString())); i++;
            }
            return list;
        }

        private static bool At(string s, int i, char c) => i < s.Length && s[i] == c;

        /// <summary>The index of the next token that is not space or comment, or t.Count.</summary>
        private static int Next(List<Tok> t, int i)
        {
            while (i < t.Count && t[i].Kind == K.Space) i++;
            return i;
        }

        /// <summary>The index of the ')' that closes the '(' at open, or t.Count.</summary>
        private static int Close(List<Tok> t, int open)
        {
            int depth = 0;
            for (int i = open; i < t.Count; i++)
            {
                if (t[i].IsSym("(")) depth++;
                else if (t[i].IsSym(")") && --depth == 0) return i;
            }
            return t.Count;
        }

        private static bool Call(List<Tok> t, int i, string name) => t[i].Is(name) && Next(t, i + 1) < t.Count && t[Next(t, i + 1)].IsSym("(");

        private static void Simple(List<Tok> t)
        {
            for (int i = 0; i < t.Count; i++)
            {
                var x = t[i];
                int n = Next(t, i + 1);
                if ((x.Is("dbo") || (x.Kind == K.QIdent && x.Text == "\"dbo\"")) && n < t.Count && t[n].IsSym(".")) { t.RemoveRange(i, n - i + 1); i--; }
                else if (x.Is("WITH") && n < t.Count && t[n].IsSym("(") && Next(t, n + 1) < t.Count && t[Next(t, n + 1)].Is("NOLOCK"))
                {
                    t.RemoveRange(i, Close(t, n) - i + 1); i--;
                }
                else if (x.IsSym("(") && n < t.Count && t[n].Is("NOLOCK") && Next(t, n + 1) < t.Count && t[Next(t, n + 1)].IsSym(")"))
                {
                    t.RemoveRange(i, Next(t, n + 1) - i + 1); i--;
                }
                else if (Call(t, i, "GETDATE") || Call(t, i, "GETUTCDATE") || Call(t, i, "SYSDATETIME") || Call(t, i, "SCOPE_IDENTITY"))
                {
                    int close = Close(t, n);
                    var text = x.Is("GETUTCDATE") ? "(now() AT TIME ZONE 'utc')" : x.Is("SCOPE_IDENTITY") ? "lastval()" : "LOCALTIMESTAMP";
                    t.RemoveRange(i + 1, Math.Min(close, t.Count - 1) - i);
                    t[i] = new Tok(K.Word, text);
                }
                else if (x.Kind == K.Var && x.Text.Equals("@@IDENTITY", StringComparison.OrdinalIgnoreCase)) t[i] = new Tok(K.Word, "lastval()");
                else if (Call(t, i, "ISNULL")) t[i] = new Tok(K.Word, "tsql_isnull");
                else if (Call(t, i, "LEN")) t[i] = new Tok(K.Word, "length");
                else if (x.Is("SET") && n < t.Count && (t[n].Is("XACT_ABORT") || t[n].Is("NOCOUNT")) && Next(t, n + 1) < t.Count && (t[Next(t, n + 1)].Is("ON") || t[Next(t, n + 1)].Is("OFF")))
                {
                    t.RemoveRange(i, Next(t, n + 1) - i + 1); i--;
                }
            }
        }

        /// <summary>CONVERT(type, expr[, style]) -> CAST(expr AS type); the type names in CAST(... AS type) become PostgreSQL's.</summary>
        private static void Converts(List<Tok> t)
        {
            for (int i = 0; i < t.Count; i++)
            {
                if (Call(t, i, "CONVERT"))
                {
                    int open = Next(t, i + 1), close = Close(t, open);
                    var args = Arguments(t, open, close);
                    if (args.Count < 2) continue;
                    var type = TypeText(args[0]);
                    var repl = new List<Tok> { new Tok(K.Word, "CAST"), new Tok(K.Sym, "(") };
                    var style = args.Count > 2 ? string.Concat(args[2].Select(x => x.Text)).Trim() : "";
                    if (type.Contains("char") && DateStyles.TryGetValue(style, out var format))
                    {
                        repl.Add(new Tok(K.Word, "to_char("));
                        repl.AddRange(args[1]);
                        repl.Add(new Tok(K.Str, ", '" + format + "')"));
                    }
                    else repl.AddRange(args[1]);
                    repl.Add(new Tok(K.Word, " AS " + type));
                    repl.Add(new Tok(K.Sym, ")"));
                    t.RemoveRange(i, Math.Min(close, t.Count - 1) - i + 1);
                    t.InsertRange(i, repl);
                }
                else if (Call(t, i, "CAST"))
                {
                    int open = Next(t, i + 1), close = Close(t, open), depth = 0;
                    for (int j = open; j < close; j++)
                    {
                        if (t[j].IsSym("(")) depth++;
                        else if (t[j].IsSym(")")) depth--;
                        else if (depth == 1 && t[j].Is("AS"))
                        {
                            int k = Next(t, j + 1);
                            if (k < close && TypeNames.TryGetValue(t[k].Text, out var pg)) t[k] = new Tok(K.Word, pg);
                        }
                    }
                }
            }
        }

        private static string TypeText(List<Tok> type)
        {
            var toks = type.Where(x => x.Kind != K.Space).ToList();
            if (toks.Count == 0) return "text";
            var name = toks[0].Text;
            var rest = string.Concat(toks.Skip(1).Select(x => x.Text));
            if (rest.Equals("(max)", StringComparison.OrdinalIgnoreCase)) return "text";
            return (TypeNames.TryGetValue(name, out var pg) ? pg : name) + (pg != null && pg.Contains("(") ? "" : rest);
        }

        /// <summary>The comma-separated arguments between the parentheses open and close.</summary>
        private static List<List<Tok>> Arguments(List<Tok> t, int open, int close)
        {
            var args = new List<List<Tok>> { new List<Tok>() };
            int depth = 0;
            for (int j = open + 1; j < close && j < t.Count; j++)
            {
                if (t[j].IsSym("(")) depth++;
                else if (t[j].IsSym(")")) depth--;
                if (depth == 0 && t[j].IsSym(",")) args.Add(new List<Tok>());
                else args[args.Count - 1].Add(t[j]);
            }
            return args;
        }

        /// <summary>SELECT [DISTINCT|ALL] TOP n|(n) [PERCENT] ... -> SELECT ... LIMIT n (at the end of that query's level).</summary>
        private static void Tops(List<Tok> t)
        {
            for (int i = 0; i < t.Count; i++)
            {
                if (!t[i].Is("SELECT")) continue;
                int k = Next(t, i + 1);
                if (k < t.Count && (t[k].Is("DISTINCT") || t[k].Is("ALL"))) k = Next(t, k + 1);
                if (k >= t.Count || !t[k].Is("TOP")) continue;
                int v = Next(t, k + 1), last;
                string count;
                if (v < t.Count && t[v].IsSym("(")) { last = Close(t, v); count = string.Concat(t.Skip(v).Take(last - v + 1).Select(x => x.Text)); }
                else if (v < t.Count) { last = v; count = t[v].Text; }
                else continue;
                int p = Next(t, last + 1);
                if (p < t.Count && t[p].Is("PERCENT")) last = p;
                t.RemoveRange(k, last - k + 1);
                int depth = 0, end = k;
                for (; end < t.Count; end++)
                {
                    if (t[end].IsSym("(")) depth++;
                    else if (t[end].IsSym(")") && --depth < 0) break;
                    else if (depth == 0 && t[end].IsSym(";")) break;
                }
                while (end > k && t[end - 1].Kind == K.Space) end--;
                t.Insert(end, new Tok(K.Word, " LIMIT " + count));
            }
        }

        /// <summary>An argument that is a time alone ('12:00:00 AM', an unset date as the program writes it) is
        /// read as SQL Server reads it for a date: that time of 1 January 1900.</summary>
        private static string TimeAlone(string arg) =>
            System.Text.RegularExpressions.Regex.IsMatch(arg, @"^'\d{1,2}:\d{2}(:\d{2}(\.\d+)?)?\s*([AP]M)?'$", System.Text.RegularExpressions.RegexOptions.IgnoreCase)
                ? "'1900-01-01 " + arg.Substring(1) : arg;

        /// <summary>EXEC [@r =] name args -> SELECT * FROM name(args), also for a text that starts with a procedure's name.</summary>
        private static void Execs(List<Tok> t, Func<string, IList<Overload>> procedureOverloads)
        {
            int depth = 0;
            bool statementStart = true;
            for (int i = 0; i < t.Count; i++)
            {
                var x = t[i];
                if (x.Kind == K.Space) continue;
                bool bare = statementStart && i == Next(t, 0) && (x.Kind == K.QIdent || (x.Kind == K.Word && !StatementWords.Contains(x.Text)));
                statementStart = false;
                if (x.IsSym("(")) { depth++; continue; }
                if (x.IsSym(")")) { depth--; continue; }
                if (x.IsSym(";")) { statementStart = true; continue; }
                if (depth != 0 || !(bare || x.Is("EXEC") || x.Is("EXECUTE"))) continue;

                int n = bare ? i : Next(t, i + 1);
                // EXEC @result = name ...: the returned status is not kept.
                if (n < t.Count && t[n].Kind == K.Var && Next(t, n + 1) < t.Count && t[Next(t, n + 1)].IsSym("=")) n = Next(t, Next(t, n + 1) + 1);
                if (n >= t.Count || (t[n].Kind != K.Word && t[n].Kind != K.QIdent)) continue;
                // The name may be schema-qualified: name.name
                int nameEnd = n;
                while (Next(t, nameEnd + 1) < t.Count && t[Next(t, nameEnd + 1)].IsSym(".") && Next(t, Next(t, nameEnd + 1) + 1) < t.Count)
                    nameEnd = Next(t, Next(t, nameEnd + 1) + 1);
                var written = string.Concat(t.Skip(n).Take(nameEnd - n + 1).Select(y => y.Written));
                var name = ProcedureName(written);
                var overloads = procedureOverloads(name);
                if (overloads.Count == 0) throw NotFound(written);

                // The arguments run to ';', the end, or the next statement at this level.
                var args = new List<List<Tok>> { new List<Tok>() };
                int end = nameEnd + 1, d = 0;
                for (; end < t.Count; end++)
                {
                    var y = t[end];
                    if (y.IsSym("(")) d++;
                    else if (y.IsSym(")")) { if (--d < 0) break; }
                    else if (d == 0 && (y.IsSym(";") || (y.Kind == K.Word && StatementWords.Contains(y.Text) && !y.Is("values")))) break;
                    if (d == 0 && y.IsSym(",")) args.Add(new List<Tok>());
                    else args[args.Count - 1].Add(y);
                }
                while (end > nameEnd + 1 && t[end - 1].Kind == K.Space) end--;

                var parts = new List<string>();
                int count = args.Count(a => Next(a, 0) < a.Count);
                foreach (var a in args)
                {
                    var sig = a.Where(y => !y.Is("OUTPUT") && !y.Is("OUT")).ToList();
                    int f = Next(sig, 0), eq = Next(sig, f + 1);
                    if (f >= sig.Count) continue;
                    if (sig[f].Kind == K.Var && eq < sig.Count && sig[eq].IsSym("="))
                    {
                        var p = sig[f].Text.TrimStart('@').ToLowerInvariant();
                        parts.Add(p + " => " + Bit(overloads, count, -1, p, TimeAlone(string.Concat(sig.Skip(eq + 1).Select(y => y.Text)).Trim())));
                    }
                    else if (sig.Count(y => y.Kind != K.Space) == 1 && sig[f].Kind == K.Word && !new[] { "NULL", "DEFAULT", "TRUE", "FALSE" }.Any(sig[f].Is)
                             && !sig[f].Text.StartsWith("CURRENT_", StringComparison.OrdinalIgnoreCase))
                        // A bare word as an argument is a string to SQL Server (EXEC GetPrinterAdjustments 3, LaserJet).
                        parts.Add(Bit(overloads, count, parts.Count, null, "'" + sig[f].Text + "'"));
                    else
                        parts.Add(Bit(overloads, count, parts.Count, null, TimeAlone(string.Concat(sig.Select(y => y.Text)).Trim())));
                }
                string call = "SELECT * FROM " + name + "(" + string.Join(", ", parts) + ")";
                // The next statement may follow without ';' in T-SQL, not in PostgreSQL.
                if (end < t.Count && Next(t, end) < t.Count && t[Next(t, end)].Kind == K.Word) call += ";";
                t.RemoveRange(i, end - i);
                t.Insert(i, new Tok(K.Word, call));
            }
        }
    }
}
