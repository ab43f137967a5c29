' Expected values come from the GS1 EPC Tag Data Standard layouts (worked by hand, and they are the
' standard's own examples): SGTIN-96 = header 30, filter 3 bits, partition 3 bits, prefix + item
' reference 44 bits, serial 38 bits; SSCC-96 = header 31, filter, partition, prefix + serial reference
' 58 bits (this program keeps the first 72 bits, without the 24 unallocated ones).
Public Class SGTIN96Tests
    ' GTIN 80614141123458, 7-digit company prefix (partition 5: 24 + 20 bits), serial 6789, filter 3
    Private Const TagHex As String = "3074257BF7194E4000001A85"
    Private Const TagURI As String = "urn:epc:tag:sgtin-96:3.0614141.812345.6789"

    Private Shared Function Tag() As SGTIN96
        ' The tag URI's item reference 812345 is the indicator digit 8 put in front of item
        ' reference 12345; the check digit 8 is not encoded, and serial 6789 is hex 1A85, the
        ' tag's last four digits.
        Return New SGTIN96(3, New GTIN("80614141123458", 7), 6789UL)
    End Function

    <Fact>
    Public Sub BuildsTheTagFromAGTIN14AndASerial()
        Dim t As SGTIN96 = Tag()
        Assert.Equal(TagHex, t.HexString)
        Assert.Equal(TagURI, t.EPCTagString)
        Assert.Equal("urn:epc:id:sgtin:0614141.812345.6789", t.EPCPureIdString)
        Assert.Equal("urn:epc:raw:96.x" & TagHex, t.EPCRawString)
        ' Decoding recomputes the check digit, so the full 14-digit GTIN comes back.
        Assert.Equal("80614141123458", t.GTINValue.Text)
    End Sub

    <Fact>
    Public Sub HexAndBytesRoundTrip()
        Dim bytes As Byte() = Tag().ByteArray
        Assert.Equal(New Byte() {&H30, &H74, &H25, &H7B, &HF7, &H19, &H4E, &H40, &H0, &H0, &H1A, &H85}, bytes)
        ' Assert.Equal on fresh instances needs value equality, so tags compare by their fields.
        Assert.Equal(Tag(), New SGTIN96(bytes))
        Assert.Equal(Tag(), New SGTIN96(TagHex))
    End Sub

    <Fact>
    Public Sub ParsesTheTagAndRawURIs()
        Assert.Equal(Tag(), SGTIN96.ParseURI(TagURI))
        ' ParseURI accepts the raw 96-bit form as well as the tag form.
        Assert.Equal(Tag(), SGTIN96.ParseURI("urn:epc:raw:96.x" & TagHex))
        Assert.Equal(Tag(), SGTIN96.TryParseURI(Tag().EPCRawString))
    End Sub

    <Theory>
    <InlineData("urn:epc:id:sgtin:0614141.812345.6789")>
    <InlineData("urn:epc:tag:sscc-96:3.0614141.1234567890")>
    <InlineData("urn:epc:raw:64.x3074257BF7194E40")>
    <InlineData("urn:epc:raw:96.x3174257BF4499602D2000000")>
    <InlineData("urn:isbn:tag:sgtin-96:3.0614141.812345.6789")>
    Public Sub RejectsABadURI(ByVal uri As String)
        ' The URIs fail for different reasons: a pure identity URI, an SSCC-96 tag, a 64-bit raw
        ' value, a raw value with the SSCC-96 header 31, and a namespace other than epc.
        Assert.ThrowsAny(Of ArgumentException)(Function() SGTIN96.ParseURI(uri))
        ' TryParseURI returns Nothing for each input that makes ParseURI throw.
        Assert.Null(SGTIN96.TryParseURI(uri))
    End Sub

    <Fact>
    Public Sub ChecksTheRangeOfEachField()
        ' partition 5: 24-bit prefix (max 16777215), 20-bit item reference (max 1048575)
        Assert.Equal(274877906943UL, New SGTIN96(7, 5, 16777215UL, 1048575UL, 274877906943UL).SerialNumber)
        ' The filter is 3 bits, so 8 is one past the largest value 7.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New SGTIN96(8, 5, 1UL, 1UL, 1UL))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New SGTIN96(3, 7, 1UL, 1UL, 1UL))
        ' 16777216 is 2^24, one past the 24-bit prefix; likewise 1048576 is 2^20 and 274877906944
        ' is 2^38 for the item reference and serial.
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New SGTIN96(3, 5, 16777216UL, 1UL, 1UL))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New SGTIN96(3, 5, 1UL, 1048576UL, 1UL))
        Assert.Throws(Of ArgumentOutOfRangeException)(Function() New SGTIN96(3, 5, 1UL, 1UL, 274877906944UL))
        ' partition 0 leaves 4 bits for the item reference: 812345 no longer fits
        Dim t As SGTIN96 = Tag()
        ' The setter must throw and leave the partition at 5, as the next line checks.
        Assert.Throws(Of InvalidFormatException)(Sub() t.PartitionValue = 0)
        Assert.Equal(5, CInt(t.PartitionValue))
    End Sub
End Class

Public Class SSCC96Tests
    ' SSCC 106141412345678908: extension 1, prefix 0614141 (partition 5: 24 + 34 bits), serial 23456789
    Private Const TagHex As String = "3174257BF4499602D2"

    Private Shared Function Tag() As SSCC96
        ' The tag URI's serial reference 1234567890 is the extension digit 1 put in front of
        ' 234567890.
        Return New SSCC96(3, New SerialShippingContainerCode("106141412345678908", 7))
    End Function

    <Fact>
    Public Sub BuildsTheTagFromAnSSCC()
        Dim t As SSCC96 = Tag()
        Assert.Equal(TagHex, t.HexString)
        Assert.Equal("urn:epc:tag:sscc-96:3.0614141.1234567890", t.EPCTagString)
        Assert.Equal("106141412345678908", t.SSCCValue.Text)
    End Sub

    <Fact>
    Public Sub HexAndBytesRoundTrip()
        Dim bytes As Byte() = Tag().ByteArray
        Assert.Equal(New Byte() {&H31, &H74, &H25, &H7B, &HF4, &H49, &H96, &H2, &HD2}, bytes)
        Assert.Equal(Tag(), New SSCC96(bytes))
        Assert.Equal(Tag(), New SSCC96(TagHex))
    End Sub

    <Fact>
    Public Sub ParsesItsTagAndRawURIsBack()
        ' The raw URI says 72 because only 72 bits are kept.
        Assert.Equal("urn:epc:raw:72.x" & TagHex, Tag().EPCRawString)
        Assert.Equal(Tag(), SSCC96.ParseURI(Tag().EPCTagString))
        Assert.Equal(Tag(), SSCC96.ParseURI(Tag().EPCRawString))
        Assert.Null(SSCC96.TryParseURI("urn:epc:tag:sgtin-96:3.0614141.812345.6789"))
    End Sub

    <Fact>
    Public Sub RejectsAWrongHeader()
        ' This hex starts with the SGTIN-96 header 30, so the SSCC-96 constructor throws.
        Assert.Throws(Of ArithmeticException)(Function() New SSCC96("3074257BF7194E4000"))
        Assert.Null(SSCC96.TryParseURI("urn:epc:raw:72.x3074257BF7194E4000"))
    End Sub
End Class

Public Class CodeTests
    <Fact>
    Public Sub GTINCheckDigitAndParts()
        ' the check digit counts the indicator digit too: 8061414112345 weighs to 102, so 8
        Dim g As New GTIN("8061414112345", 7, False)
        Assert.Equal("80614141123458", g.Text)
        Assert.Equal({"8", "0614141", "12345", "8"}, {g.IndicatorDigit, g.CompanyPrefix, g.ItemReference, g.CheckDigit})
        ' A 12-digit GTIN is padded with two leading zeros to 14 digits.
        Assert.Equal("00012345678905", New GTIN("012345678905", 6).Text)
    End Sub

    <Fact>
    Public Sub SSCCCheckDigitAndParts()
        Dim s As New SerialShippingContainerCode("10614141234567890", 7, False)
        Assert.Equal("106141412345678908", s.Text)
        Assert.Equal({"1", "0614141", "234567890", "8"}, {s.ExtensionDigit, s.CompanyPrefix, s.SerialNumber, s.CheckDigit})
    End Sub

    <Theory>
    <InlineData("8061414112")>
    <InlineData("806141411234A8")>
    <InlineData("80614141123452")>
    <InlineData("+0614141123457")>
    Public Sub GTINRejectsBadText(ByVal text As String)
        ' The texts fail as too short, holding a letter, ending in 2 instead of check digit 8, and
        ' starting with a sign.
        Assert.Throws(Of ArgumentException)(Function() New GTIN(text, 7))
    End Sub

    <Theory>
    <InlineData("10614141234567890")>
    <InlineData("1061414123456789A8")>
    <InlineData("106141412345678907")>
    <InlineData("+10614141234567899")>
    Public Sub SSCCRejectsBadText(ByVal text As String)
        ' Without False, 17 digits are too few; the others hold a letter, a wrong check digit 7,
        ' or a sign.
        Assert.Throws(Of ArgumentException)(Function() New SerialShippingContainerCode(text, 7))
    End Sub

    <Fact>
    Public Sub EqualCodesAndTagsAreOneKey()
        Dim keys As New HashSet(Of Object) From {
            New GTIN("80614141123458", 7), New GTIN("8061414112345", 7, False),
            New SerialShippingContainerCode("106141412345678908", 7), New SerialShippingContainerCode("10614141234567890", 7, False),
            New SGTIN96("3074257BF7194E4000001A85"), New SGTIN96("3074257BF7194E4000001A85"),
            New SSCC96("3174257BF4499602D2"), New SSCC96("3174257BF4499602D2")}
        ' Each pair holds equal values, built with and without the check digit or from the same
        ' hex, so eight objects give four keys; this needs matching hash codes as well as Equals.
        Assert.Equal(4, keys.Count)
    End Sub
End Class

Public Class BitSetTests
    <Fact>
    Public Sub SetsAndReadsBitRanges()
        Dim b As New BitSet(96)
        ' Ranges are inclusive, high index first: 95 to 88 is the top byte of 96 bits, 37 to 0 the
        ' 38-bit serial field.
        b.SetBits(&H30UL, 95, 88)
        b.SetBits(&H3FFFFFFFFFUL, 37, 0)
        Assert.Equal(&H30UL, b.GetBits(95, 88))
        Assert.Equal(&H3FFFFFFFFFUL, b.GetBits(37, 0))
        Assert.Equal(0UL, b.GetBits(87, 38))
        Assert.Equal("300000000000003FFFFFFFFF", b.HexString)
    End Sub

    <Fact>
    Public Sub HexConstructorReadsTheMostSignificantDigitFirst()
        Dim b As New BitSet("1A2")
        ' Each hex digit gives four bits, so three digits make 12 bits.
        Assert.Equal(12, b.Size)
        Assert.Equal(&H1A2UL, b.GetBits(11, 0))
        ' ByteArray puts the least significant byte first, the reverse of the hex text.
        Assert.Equal(New Byte() {&HA2, &H1}, b.ByteArray)
        ' A non-hex digit raises ArithmeticException.
        Assert.Throws(Of ArithmeticException)(Function() New BitSet("3G"))
    End Sub

    <Fact>
    Public Sub SetAndFlipChangeOnlyTheBitsOfTheSet()
        Dim whole As New BitSet(New Byte() {0, 0})
        whole.Set()
        Assert.Equal("FFFF", whole.HexString)
        Dim part As New BitSet("1A2")
        part.Flip()
        ' 1A2 is 0001 1010 0010; flipped, 1110 0101 1101 is E5D, and the leading 0 shows the four
        ' padding bits of the top byte stayed unflipped.
        Assert.Equal("0E5D", part.HexString)
        ' E, 5 and D hold 3, 2 and 3 set bits, 8 in all.
        Assert.Equal(8, part.Count)
    End Sub
End Class
