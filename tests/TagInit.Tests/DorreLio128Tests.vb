Imports DrabeVia.DorreLio.TagStructure

Public Class DorreLio128Tests

    Public Sub New()
        ' xUnit builds a new instance for every test, so Register runs again before each one.
        DorreLio128Factory.Register()
    End Sub

    Private Shared Function Code(Optional height As Decimal = 30.25D, Optional height32 As Integer = 8, Optional jobLetter As String = "C",
                                 Optional component As Integer = 101) As DorreLio128
        ' The asserts below show how these arguments come back: 7 as ColorCode, 12 as Style, 18.5
        ' as Width, 1234 as JobOrder, 2 as JobIDInt, 12 as AssemblyID and "A" as AssemblyStr.
        Return New DorreLio128(DorreLio128.FilterValues.FilterAll, 1, 7, 12, height, height32, 18.5D, 16, 1234, jobLetter, 2, 12, "A", component)
    End Function

    <Fact>
    Public Sub Code_DecodesBackToTheSameFields()
        Dim written = Code()
        Dim read = DorreLio128.TryConvertTagHexToDorreLio128(written.GetFullData)
        ' 32 hex digits, so the code fills 128 bits.
        Assert.Equal(32, written.GetFullData.Length)
        Assert.Equal(0, read.CompareTo(written))
        Assert.Equal({30.25D, 18.5D}, {read.Height, read.Width})
        Assert.Equal({1234, 2, 12, 101, 7, 12}, {read.JobOrder, read.JobIDInt, read.AssemblyID, read.Component, read.ColorCode, read.Style})
        Assert.Equal({"C", "A"}, {read.JobIDStr, read.AssemblyStr})
        Assert.Equal("DorreLio128", read.TagType)

        ' Each integer is one less than a power of two (1048575 = 2^20−1, 65535 = 2^16−1, then
        ' 4095, 2047, 1023 and 255), and 255.96875 is 255 + 31/32. Every one must come back
        ' unchanged.
        Dim largest As New DorreLio128(DorreLio128.FilterValues.FilterAll, 15, 1023, 2047, 255.96875D, 31, 255.96875D, 31, 1048575, "Z", 255, 4095, "", 65535)
        Dim back = DorreLio128.TryConvertTagHexToDorreLio128(largest.GetFullData)
        Assert.Equal({1048575, 255, 4095, 65535, 1023, 2047}, {back.JobOrder, back.JobIDInt, back.AssemblyID, back.Component, back.ColorCode, back.Style})
        Assert.Equal({"Z", ""}, {back.JobIDStr, back.AssemblyStr})
        Assert.Equal(255.96875D, back.Height)
    End Sub

    <Fact>
    Public Sub ValueThatDoesNotFit_Throws()
        ' Each value is one step past what fits elsewhere in these tests: 256 against 255.96875,
        ' 32 against 31, a two-letter job letter, and 65536 against 65535.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() Code(height:=256D))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() Code(height32:=32))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() Code(jobLetter:="CC"))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() Code(component:=65536))
    End Sub

    <Fact>
    Public Sub ForeignOrBlankEpc_IsNothing()
        ' 24 hex digits, too short to be a 128-bit code.
        Assert.Null(DorreLio128.TryConvertTagHexToDorreLio128("E2003412000000000000BEEF"))
        Assert.Null(DorreLio128.TryConvertTagHexToDorreLio128("30000000000000000000000000000001"))
        Assert.Null(DorreLio128.TryConvertTagHexToDorreLio128(""))
        Assert.Null(DorreLio128.TryConvertTagHexToDorreLio128(Nothing))
        ' A valid code cut to 30 digits is rejected rather than read in part.
        Assert.Null(DorreLio128.TryConvertTagHexToDorreLio128(Code().GetFullData.Substring(0, 30)))
        ' A DorreLio128 header whose job letter field holds 27, past Z.
        Dim hex = Code(jobLetter:="").GetFullData
        Dim bits = RenleTro.RFID.EPCglobal.TDS.EPCEncoding.HexToBytes(hex)
        bits(7) = bits(7) Or CByte(&H6) ' job letter bits 61-65: 110 ends byte 7 ...
        bits(8) = bits(8) Or CByte(&HC0) ' ... and 11 starts byte 8
        ' Counting bits from the top of byte 0, byte 7 holds bits 56-63. &H6 (00000110) sets 61
        ' and 62, and &HC0 sets 64 and 65, so bits 61-65 read 11011, which is 27.
        Assert.Null(DorreLio128.TryConvertTagHexToDorreLio128(RenleTro.RFID.EPCglobal.TDS.EPCEncoding.BytesToHex(bits)))
    End Sub

    <Fact>
    Public Sub CompareTo_IsZeroOnlyForEqualCodes()
        Assert.Equal(0, Code().CompareTo(Code()))
        Assert.NotEqual(0, Code().CompareTo(Code(component:=102)))
        Assert.NotEqual(0, Code().CompareTo(Code(jobLetter:="D")))
        ' CompareTo(Nothing) must be nonzero.
        Assert.NotEqual(0, Code().CompareTo(Nothing))
    End Sub

End Class
