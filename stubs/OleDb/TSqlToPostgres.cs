// Part of the OleDb stand-in: the one place where the program's SQL Server (T-SQL) text becomes
// the text sent to the local PostgreSQL database. PostgresBackend calls Rewrite on every command
// text before binding parameters, and ProcedureCall for every stored procedure.
namespace System.Data.OleDb
{
    internal static class TSqlToPostgres
    {
        /// <summary>The command text as PostgreSQL runs it. The dialect rewriting goes here; for now the text passes unchanged.</summary>
        public static string Rewrite(string tsql) => tsql;

        /// <summary>How a stored procedure call is sent: a set-returning function call with the input parameters in order.</summary>
        public static string ProcedureCall(string name, string[] argumentNames) =>
            "SELECT * FROM " + name + "(" + string.Join(", ", argumentNames) + ")";
    }
}
