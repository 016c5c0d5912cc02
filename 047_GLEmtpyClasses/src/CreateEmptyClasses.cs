/*
 * Each method creates a new concrete object and returns it typed as an abstract base, so callers
 * get GL transactions, records, display objects, closing settings and error helpers without naming
 * the concrete classes. Nothing is shared between calls, and every call returns a fresh instance.
 */
using Abstracts.GL;
using Abstracts.General;
using Caliber.GLModels;
using System.Data;

namespace GLEmtpyClasses
{
    public class CreateEmptyClasses
    {
        public GLTransactionABS GetGLTransaction(int iGLTransactionID)
        {
            return new GLTransaction(iGLTransactionID);
        }

        public GLRecordABS GetGLRecord()
        {
            return new GLRecord();
        }

        public AccountDisplayObjABS GetAccountObj()
        {
            return new GLAccountDisplayObj();
        }

        public CostCenterDisplayObjABS GetAPCostCenterDisplayObj()
        {
            return new Caliber.Models.General.CostCenterDisplayObj();
        }

        public ClientClosingSettingABS GetClientClosingSetting(DataRow oDataRow)
        {
            // The row goes unchanged to the setting's constructor, which decides how its columns
            // are read.
            return new Caliber.Models.Settings.ClientClosingSetting(oDataRow);
        }

        public ErrorHelperABS GetEmptyErrorHelper()
        {
            return new GLErrorHelper();
        }
    }
}
