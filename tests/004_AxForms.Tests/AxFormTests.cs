using System;
using Xunit;

public class AxFormTests
{
    // Mono has no ActiveX: resolving the ProgID fails, and the constructor passes that failure on.
    [Fact]
    public void NewAxForm_WithoutActiveX_ThrowsFromTheProgIdLookup()
    {
        Assert.Throws<NotImplementedException>(() => new AxForms.AxForm("MSCAL.Calendar"));
    }
}
