''' <summary>
''' Checks two helpers: MakeZeroIfNull reads a grouped number and falls back to 0, or to a given
''' default, for text or Nothing; DoubleQuoteMyPath leaves a path without spaces bare and does not
''' double-quote an already quoted one.
''' </summary>
Public Class RuleTests
    <Fact>
    Public Sub MakeZeroIfNullReadsGroupedNumbersAndFallsBackForText()
        Using frmMain As New Form1
            Assert.Equal(1234.5, frmMain.MakeZeroIfNull("1,234.5"))
            Assert.Equal(0.0, frmMain.MakeZeroIfNull("n/a"))
            Assert.Equal(7.0, frmMain.MakeZeroIfNull("n/a", "7"))
            Assert.Equal(0.0, frmMain.MakeZeroIfNull(Nothing))
        End Using
    End Sub

    <Fact>
    Public Sub DoubleQuoteMyPathQuotesOnlyAPathWithASpaceAndOnlyOnce()
        Assert.Equal("c:\tmp\*.*", DoubleQuoteMyPath("c:\tmp\*.*"))
        Assert.Equal("""c:\my tmp\*.*""", DoubleQuoteMyPath("""c:\my tmp\*.*"""))
    End Sub
End Class
