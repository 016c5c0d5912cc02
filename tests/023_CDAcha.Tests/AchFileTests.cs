using System;
using System.Collections;
using System.Data;
using System.IO;
using Xunit;
using static AlmeVo.Enums;

public class AchFileTests
{
    // The file is built for the bank linked to the CD cash account: when that bank can't be read, no
    // file is written and the reason comes back.
    [Fact]
    public void NoBank_WritesNoFile_AndTellsWhy()
    {
        if (!LoggingService.LogService.IsInitialized) LoggingService.LogService.InitSerilog("tests", k => null);
        string fp = Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N") + ".ach");
        string ermsg = "";
        bool ok = new CDAcha.CDAcha("", "Provider=none", ConnectionTypes.DirectOnly)
            .BuildACHFile(new ArrayList(), new DataSet(), "Mgmt Co", 1, DateTime.Today, ref ermsg, fp);
        Assert.False(ok);
        Assert.NotEqual("", ermsg);
        Assert.False(File.Exists(fp));
    }
}
