using VelteMex.PrintHtml_NET;
using VelteMex.ReportLayout_NET;
using Xunit;

// The wrappers reach the PmNetF stand-in (stubs/PmNetF), which refuses every licence key with -1.
public class VelteMexTests
{
    [Fact]
    public void PrintAndCreateHandBackTheLicenceRefusal()
    {
        Assert.Equal(-1, new PrintHtml().Print("page.html", "any key"));
        Assert.Equal(-1, new ReportLayout().Create("any key"));
    }
}
