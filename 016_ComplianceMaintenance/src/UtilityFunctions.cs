/*
 * Builds a SqlParameter from a type, value, name and direction, with optional sizing.
 */
using System.Data;
using System.Data.SqlClient;
using xNull;

namespace ComplianceMaintenance
{
    public class UtilityFunctions
    {
        public SqlParameter BuildParam(SqlDbType pType, object pValue, string pName, ParameterDirection pDir = ParameterDirection.Input, int pLen = 0)
        {
            SqlParameter oSParam = new SqlParameter();

            oSParam.SqlDbType = pType;
            oSParam.Value = pValue;
            oSParam.ParameterName = pName;
            oSParam.Direction = pDir;

            // Any nonzero pLen sets Size to the length of the value's text, not to pLen; value
            // 12345 gives Size 5. The value must be non-null here.
            if (pLen != 0)
            {
                oSParam.Size = pValue.ToString().Length;
            }

            // Output parameters take pLen as Size, overriding the step above; the default pLen of
            // 0 gives Size 0.
            if (pDir == ParameterDirection.Output)
                oSParam.Size = pLen;

            return oSParam;
        }
    }
}
