/*
 * Checks that CreateEmptyClasses hands out a GL record whose Account and CostCenterDisplay already
 * exist and whose Clone compares equal yet holds its own Account, and a transaction carrying the
 * TCID passed in.
 */
using Abstracts.GL;
using GLEmtpyClasses;
using Xunit;

namespace GLEmtpyClasses.Tests
{
    public class CreateEmptyClassesTests
    {
        [Fact]
        public void NewRecordHasAccountAndCostCenterAndCopiesDeeply()
        {
            var f = new CreateEmptyClasses();
            GLRecordABS r = f.GetGLRecord();
            r.Account.AccountID = 4;
            r.CostCenterDisplay.CostCenterID = 9;
            var copy = (GLRecordABS)r.Clone();
            Assert.Equal(r, copy);
            copy.Account.AccountID = 5;
            Assert.Equal(4, r.Account.AccountID);
            Assert.Equal(3, f.GetGLTransaction(3).TCID);
        }
    }
}
