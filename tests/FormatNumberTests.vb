Imports PublicDefine

Public Class FormatNumberTests
    <Fact>
    Public Sub SeparatorsComeFromTheUsersLocale()
        Dim f As New FormatNumber
        ' These separators hold only where the test machine's locale uses "." for decimals and ","
        ' for thousands.
        Assert.Equal(".", f.sSeparatorDecimal)
        Assert.Equal(",", f.sSeparatorThousand)
    End Sub

    <Fact>
    Public Sub NumberToStringKeepsSignificantDecimalsAndGroupsThousands()
        Dim f As New FormatNumber
        ' Decimals are kept only while they are significant, so 1234.0 shows no fraction; the
        ' optional second argument caps them, and 1.23456 with 2 gives 1.23.
        Assert.Equal("1,234,567.125", f.ConvertNumber2String(1234567.125))
        Assert.Equal("1,234", f.ConvertNumber2String(1234.0))
        Assert.Equal("1.23", f.ConvertNumber2String(1.23456, 2))
        Assert.Equal("1,234,567", f.ConvertNumber2String(1234567))
    End Sub

    <Fact>
    Public Sub StringToNumberUsesSetOrLocaleSeparators()
        Dim f As New FormatNumber
        Assert.Equal(1234.5, f.ConvertString2NumberDouble("1,234.5"))
        Assert.Equal(1234, f.ConvertString2NumberInt("1,234"))
        ' Going by the results, the first argument becomes the decimal separator and the second
        ' the thousands one, and both parsing and formatting follow them from then on.
        f.SetStringFormat(",", ".")
        Assert.Equal(1234.5, f.ConvertString2NumberDouble("1.234,5"))
        Assert.Equal(1234, f.ConvertString2NumberInt("1.234"))
        Assert.Equal("1.234,5", f.ConvertNumber2String(1234.5))
    End Sub

    <Fact>
    Public Sub EmptyMissingOrUnparsableTextGivesZero()
        Dim f As New FormatNumber
        ' Nothing, empty text and text that cannot be parsed all give zero instead of raising an
        ' error.
        Assert.Equal(0.0, f.ConvertString2NumberDouble(""))
        Assert.Equal(0.0, f.ConvertString2NumberDouble(Nothing))
        Assert.Equal(0.0, f.ConvertString2NumberDouble("abc"))
        Assert.Equal(0, f.ConvertString2NumberInt(Nothing))
        Assert.Equal(0, f.ConvertString2NumberInt("x1"))
    End Sub
End Class
