' Models an SSCC-96 EPC tag as four validated fields (filter, partition, company prefix and serial
' reference) and converts them to and from a 72-bit BitSet, a 9-byte array, an 18-character hex
' string, tag and raw URIs, and a SerialShippingContainerCode. The partition, 0 to 6, selects how
' the 58 payload bits and 17 decimal digits are split between company prefix and serial reference,
' through two parallel lookup tables. Every input path ends in the property setters, which
' validate each value; BitsValue packs the fields for output and Init unpacks them. The partition
' must be assigned before the prefix and serial, because each setter checks against the limits of
' the partition currently stored.
Option Strict On
''' <summary>
''' Represents a validated EPC SSCC-96 Tag.
''' </summary>
<System.CLSCompliant(False)> _
Public Class SSCC96
#Region "Static Member Data"
    ''' <summary>
    ''' standard global SSCC 96-bit identifier.
    ''' </summary>
    Public Const Header As Byte = &H31  '49 decimal

    ''' <summary>
    ''' Standard GS1 maximum filter value for SSCC-96
    ''' </summary>
    Public Const MaxFilterValue As Byte = 7

    ''' <summary>
    ''' Standard GS1 maximum partition for SSCC-96
    ''' </summary>
    Public Const MaxPartitionValue As Byte = 6

    ''' <summary>
    ''' Standard GS1 maximum serial number value
    ''' Is ((2 ^ 38) - 1)
    ''' </summary>
    Public Const MaxSerialNumberValue As ULong = (1UL << 38) - 1UL

    Public Const URIPureIdPrefix As String = "urn:epc:id:sscc:"
    Public Const URITagPrefix As String = "urn:epc:tag:sscc-96:"
    Public Const URIRawPrefix As String = "urn:epc:raw:"

    Public Const FilterAllOthers As Byte = 0
    Public Const FilterUndefined As Byte = 1
    Public Const FilterLogisticalShippingUnit As Byte = 2
    Public Const FilterReserved As Byte = 3
    Public Const FilterReserved1 As Byte = 4
    Public Const FilterReserved2 As Byte = 5
    Public Const FilterReserved3 As Byte = 6
    Public Const FilterReserved4 As Byte = 7

    ''' <summary>
    ''' The 72-bit layout is an 8-bit header, a 3-bit filter and a 3-bit partition (8+3+3+58=72),
    ''' and the remaining 58 bits are shared by company prefix and serial reference.
    ''' </summary>
    Private Const SSCC96Length As Integer = 58
    ''' <summary>
    ''' Combined decimal digit count of company prefix and serial reference, so the serial's digit
    ''' count is 17 minus the prefix digits.
    ''' </summary>
    Private Const TagIDLength As Integer = 17
    ''' <summary>
    ''' Indexed by partition value: the bits given to the company prefix. The serial reference gets
    ''' 58 minus this, e.g. 18 bits at partition 0 and 38 at partition 6.
    ''' </summary>
    Private Shared CompanyPrefixBits() As Integer = {40, 37, 34, 30, 27, 24, 20}
    ''' <summary>
    ''' Indexed by partition value: the company prefix digit count, always 12 minus the partition,
    ''' which LookupPartitionValue inverts.
    ''' </summary>
    Private Shared CompanyPrefixDigits() As Integer = {12, 11, 10, 9, 8, 7, 6}
#End Region

    ''' <summary>
    ''' Constructor, with four element values.
    ''' </summary>
    ''' <param name="FilterValue">8-bit filter value.</param>
    ''' <param name="PartitionValue">8-bit partition for a company prefix/serial ref pair.</param>
    ''' <param name="CompanyPrefix">64-bit element value with a maximum bit length as defined by the partition.</param>
    ''' <param name="SerialReference">64-bit element value with a maximum bit length as defined by the partition.</param>
    Public Sub New(ByVal FilterValue As Byte, ByVal PartitionValue As Byte, ByVal CompanyPrefix As ULong, ByVal SerialReference As ULong)
        ' The partition is stored while prefix and serial are still zero, so its cross-check
        ' passes. The prefix and serial are then checked against that partition's limits; setting
        ' them first would check them against partition 0 instead.
        Me.FilterValue = FilterValue
        Me.PartitionValue = PartitionValue
        Me.CompanyPrefix = CompanyPrefix
        Me.SerialReference = SerialReference
    End Sub

    Public Sub New(ByVal FilterValue As Byte, ByVal SSCCValue As SerialShippingContainerCode)
        Me.FilterValue = FilterValue
        Dim CPLength As Integer = SSCCValue.CompanyPrefixLength
        ' The partition comes from the prefix digit count, e.g. 7 digits gives partition 5.
        Me.PartitionValue = LookupPartitionValue(CPLength)
        If CPLength < 6 OrElse 12 < CPLength Then
            Throw New ArgumentOutOfRangeException("CompanyPrefixLength", CPLength, "Invalaid SSCC-96 SCP length.")
        End If
        ' The setter checks the converted numbers against the partition stored above, so it must
        ' run after it.
        Me.SSCCValue = SSCCValue
    End Sub

    ''' <summary>
    ''' Constructs an SSCC96 object from a 72-bit hex string.
    ''' </summary>
    ''' <param name="HexString">A valid 72-bit hex string.</param>
    ''' <remarks>This constructor is provided salely for users who want to work internally with raw data.</remarks>
    Public Sub New(ByVal HexString As String)
        ' 18 hex characters at 4 bits each make the 72 bits.
        If Len(HexString) <> 18 Then
            Throw New ArithmeticException("Invalid bit count for a GTIN-96 tag. The input's bit count must be 58. The hex representation is 72 bits in length, but this expected.")
        End If
        ' Init rejects input whose top 8 bits differ from Header.
        Init(New BitSet(HexString))
    End Sub

    ''' <summary>
    ''' Constructs an SSCC96 object from a 72-bit array.
    ''' </summary>
    ''' <param name="ByteArray">A GTIN-96 tag encoded as a 72-bit binary byte array, with the MSB of the first byte marking the first bit.</param>
    ''' <remarks>This constructor is provided salely for users who want to work internally with raw data.</remarks>
    Public Sub New(ByVal ByteArray As Byte())
        If ByteArray.Length <> 9 Then
            Throw New ArgumentException("Invalid byte array length for a GTIN-96 tag. Array passed in must be 72 bits in length. A 9 byte array is expected.")
        End If
        SystemUtils.CheckFor72Bits(ByteArray)
        ' The reversal works on a copy so the caller's array keeps its order; the ByteArray
        ' property applies the same reversal on output.
        Dim Bytes As Byte() = CType(ByteArray.Clone(), Byte())
        Array.Reverse(Bytes)
        Init(New BitSet(Bytes))
    End Sub

    Public Property FilterValue() As Byte
        Get
            Return mFilterValue
        End Get
        Set(ByVal value As Byte)
            ' The filter occupies 3 bits, so only 0 through 7 are accepted.
            If MaxFilterValue < value Then
                Throw New ArgumentOutOfRangeException("FilterValue", value, "Invalid FilterValue for an SSCC-96 Tag.")
            End If
            mFilterValue = value
        End Set
    End Property
    Private mFilterValue As Byte = 0

    Public Property PartitionValue() As Byte
        Get
            Return mPartitionValue
        End Get
        Set(ByVal value As Byte)
            If value > MaxPartitionValue Then
                Throw New ArgumentOutOfRangeException("PartitionValue", value, "Invalid PartitionValue for an SSCC-96 Tag.")
            End If
            ' The values already stored are checked against the new partition's limits, so
            ' changing the partition of a populated tag fails if either value no longer fits.
            If mCompanyPrefix > CompanyPrefixMaxLookup(value) Then
                Throw New ArgumentException("Invalid SSCC-96 tag with the specified CompanyPrefix and PartitionValue.", "PartitionValue")
            End If
            If mSerialReference > SerialReferenceMaxLookup(value) Then
                Throw New ArgumentException("Invalid SSCC-96 tag with the specified SerialReference and PartitionValue.", "PartitionValue")
            End If
            mPartitionValue = value
        End Set
    End Property
    Private mPartitionValue As Byte = 0

    Public Property SSCCValue() As SerialShippingContainerCode
        Get
            Dim CPLength As Integer = CompanyPrefixLength
            Dim CompanyPrefixText As String
            ' Serial digit count, e.g. 17 - 7 = 10 at partition 5.
            Dim SerialLength As Integer = TagIDLength - CompanyPrefixLength
            Dim SerialText As String
            CompanyPrefixText = CompanyPrefix.ToString("D" + CPLength.ToString())
            SerialText = SerialReference.ToString("D" + SerialLength.ToString())
            ' The first serial digit goes before the company prefix and the rest after it.
            ' Example: partition 5, prefix 614141 and serial 1234567890 give "1" + "0614141" +
            ' "234567890", 17 digits.
            Return New SerialShippingContainerCode(SerialText.Substring(0, 1) + CompanyPrefixText + SerialText.Substring(1), CPLength, False)
        End Get
        Set(ByVal value As SerialShippingContainerCode)
            ' This setter does not change the partition, so both values are checked against the
            ' stored one; set PartitionValue first when the prefix length differs.
            CompanyPrefix = SystemUtils.TextToULong(value.CompanyPrefix)
            SerialReference = SystemUtils.TextToULong(value.ExtensionDigit + value.SerialNumber)
        End Set
    End Property

    Public Property CompanyPrefix() As ULong
        Get
            Return mCompanyPrefix
        End Get
        Set(ByVal value As ULong)
            ' The limit follows the current partition, e.g. partition 5 gives 24 bits and accepts
            ' up to 16777215.
            If value > MaxCompanyPrefixValue Then
                Throw New ArgumentOutOfRangeException("CompanyPrefix", value, "Invalid Company Prefix value for an SSCC96 tag. The value passed in must be less than " + MaxCompanyPrefixValue.ToString() + " (decimal).")
            End If
            mCompanyPrefix = value
        End Set
    End Property
    Private mCompanyPrefix As ULong = 0

    Public Property SerialReference() As ULong
        Get
            Return mSerialReference
        End Get
        Set(ByVal value As ULong)
            ' The limit follows the current partition, e.g. partition 5 leaves 34 bits, up to 2^34
            ' - 1.
            If value > MaxSerialReferenceValue Then
                Throw New ArgumentOutOfRangeException("SerialReference", value, "Invalid Serial Reference value for an SSCC-96 Tag. The value passed in must be less than " + MaxSerialReferenceValue.ToString() + " (decimal).")
            End If
            mSerialReference = value
        End Set
    End Property
    Private mSerialReference As ULong = 0

    Public ReadOnly Property MaxCompanyPrefixValue() As ULong
        Get
            Return CompanyPrefixMaxLookup(PartitionValue)
        End Get
    End Property

    Public ReadOnly Property CompanyPrefixNumBits() As Integer
        Get
            ' The PartitionValue setter keeps mPartitionValue within 0 to 6, the index range of
            ' the table.
            Return CompanyPrefixBits(mPartitionValue)
        End Get
    End Property

    Public ReadOnly Property CompanyPrefixLength() As Integer
        Get
            Return CompanyPrefixDigits(mPartitionValue)
        End Get
    End Property

    Public ReadOnly Property MaxSerialReferenceValue() As ULong
        Get
            Return SerialReferenceMaxLookup(PartitionValue)
        End Get
    End Property

    Public ReadOnly Property SerialReferenceNumBits() As Integer
        Get
            Return (SSCC96Length - CompanyPrefixBits(mPartitionValue))
        End Get
    End Property

    Public ReadOnly Property SerialReferenceLength() As Integer
        Get
            Return (TagIDLength - CompanyPrefixDigits(mPartitionValue))
        End Get
    End Property

    Public ReadOnly Property ByteArray() As Byte()
        Get
            Dim bitSet As BitSet = BitsValue()
            Dim returnVal As Byte() = bitSet.ByteArray
            ' Reversed to the byte order the byte-array constructor takes, so the result
            ' round-trips through it.
            Array.Reverse(returnVal)
            SystemUtils.CheckFor72Bits(returnVal)
            Return returnVal
        End Get
    End Property

    Public ReadOnly Property HexString() As String
        Get
            Dim bitSet As BitSet = BitsValue()
            Return bitSet.HexString
        End Get
    End Property

    Public ReadOnly Property EPCPureIdString() As String
        Get
            Dim CPLength As Integer = CompanyPrefixLength
            Dim SerialLength As Integer = TagIDLength - CompanyPrefixLength
            ' The zero-padding keeps the partition's digit counts, e.g. prefix 614141 at partition
            ' 5 is written "0614141". No filter value appears in this form.
            Return URIPureIdPrefix + CompanyPrefix.ToString("D" + CPLength.ToString()) + "." + SerialReference.ToString("D" + SerialLength.ToString())
        End Get
    End Property

    Public ReadOnly Property EPCTagDataString() As String
        Get
            Dim CPLength As Integer = CompanyPrefixLength
            Dim SerialLength As Integer = TagIDLength - CompanyPrefixLength
            ' ParseURITagData derives the partition from the written prefix length, so this
            ' padding keeps the partition across a round trip.
            Return FilterValue.ToString() + "." + CompanyPrefix.ToString("D" + CPLength.ToString()) + "." + SerialReference.ToString("D" + SerialLength.ToString())
        End Get
    End Property

    Public ReadOnly Property EPCTagString() As String
        Get
            Return URITagPrefix + EPCTagDataString
        End Get
    End Property

    ''' <summary>
    ''' Encodes the tag as a raw URI.
    ''' </summary>
    ''' <remarks>Encodes the tag criteria into a raw value passed in "as is". Does not reduce the bit set when details can be abstracted.</remarks>
    Public Function EPCRawString() As String
        ' ParseURI's raw branch accepts this "72.x" form.
        Return URIRawPrefix + "72.x" + HexString
    End Function

    ''' <summary>
    ''' Parses an SSCC tag from an EPC style URI.
    ''' </summary>
    ''' <param name="URI">A string with a valid SSCC 96-bit tag URI or raw URI.</param>
    ''' <returns>An SSCC96 object.</returns>
    Public Shared Function ParseURI(ByVal URI As String) As SSCC96
        Dim returnVal As SSCC96 = Nothing
        Dim URIParts() As String
        Dim RawParts() As String
        Dim HexText As String
        ' For example "urn:epc:tag:sscc-96:0.0614141.1234567890" splits into five parts, with the
        ' tag data last.
        URIParts = URI.Split(New Char() {CChar(":")})

        If (URIParts.Length < 4) Or (6 < URIParts.Length) Then
            Throw New ArgumentException("Invalid SSCC 96-bit Binary Encoding length.", "URI")
        End If

        If URIParts(0) <> "urn" Then
            Throw New ArgumentException("Invalid SSCC 96-bit Binary Encoding length.", "URI")
        End If

        If URIParts(1) <> "epc" Then
            Throw New ArgumentException("Invalid SSCC 96-bit Binary Encoding length.", "URI")
        End If

        ' Pure-identity URIs, the form EPCPureIdString writes, carry no filter value and are
        ' rejected.
        If URIParts(2) = "id" Then
            Throw New ArgumentException("Invalid SSCC 96-bit URI type.", "URI")
        End If

        If URIParts(2) = "tag" Then
            If URIParts(3) <> "sscc-96" Then
                Throw New ArgumentException("Invalid SSCC 96-bit URI header: " + URIParts(3), "URI")
            End If
            ' The dotted filter.prefix.serial segment is decoded by ParseURITagData.
            Return ParseURITagData(URIParts(4))
        End If

        If URIParts(2) = "raw" Then
            Dim IdText As String = URIParts(3)
            RawParts = IdText.Split(New Char() {CChar(".")})
            If RawParts.Length <> 2 Then
                Throw New ArgumentException("Invalid SSCC 96-bit URI.", "URI")
            End If
            ' CInt throws on text that is not numeric.
            If CInt(RawParts(0)) <> 72 Then
                Throw New ArgumentException("Invalid SSCC 96-bit URI - the bit count must be 72.", "URI")
            End If
            If CStr(LCase(RawParts(1).Chars(0))) <> "x" Then
                Throw New ArgumentException("Invalid SSCC 96-bit URI - the third element must be seven.", "URI")
            End If
            HexText = RawParts(1).Substring(1)
            ' Leading zeros are stripped, keeping at least one character, then padded back to 18.
            ' Input with extra leading zeros or fewer digits is normalized, while more than 18
            ' significant digits still fails the constructor's length check.
            Do While Len(HexText) > 1 AndAlso HexText.Chars(0) = "0"c
                HexText = HexText.Substring(1)
            Loop
            HexText = HexText.PadLeft(18, "0"c)
            returnVal = New SSCC96(HexText)
        Else
            ' Any scheme other than id, tag or raw ends here.
            Throw New ArgumentException("Expected " + URIPureIdPrefix + " at beginning of URI, but found " + URIParts(2), "URI")
        End If
        Return returnVal
    End Function

    ''' <summary>
    ''' Any exception from ParseURI, including one from a null URI, is turned into a Nothing result.
    ''' </summary>
    Public Shared Function TryParseURI(ByVal URI As String) As SSCC96
        Try
            Return ParseURI(URI)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    Public Shared Function ParseURITagData(ByVal TagData As String) As SSCC96
        Dim SerialReference As ULong
        Dim DataParts As String()
        Dim Filter As Byte
        Dim Partition As Byte
        Dim CompanyPrefix As ULong
        DataParts = TagData.Split(New Char() {CChar(".")})
        If DataParts.Length <> 3 Then
            Throw New ArgumentException("Invalid tag data format.", "TagData")
        End If
        Filter = SystemUtils.TextToByte(DataParts(0))
        ' The partition comes from the digit count as written, so leading zeros matter: "0614141"
        ' gives 5, "614141" gives 6. More than 12 digits overflows CByte; fewer than 6 gives a
        ' partition above 6, which the setter rejects.
        Partition = LookupPartitionValue(Len(DataParts(1)))
        CompanyPrefix = SystemUtils.TextToULong(DataParts(1))
        SerialReference = SystemUtils.TextToULong(DataParts(2))
        ' The constructor validates the filter, partition, prefix and serial in that order.
        Return New SSCC96(Filter, Partition, CompanyPrefix, SerialReference)
    End Function

    ''' <summary>
    ''' Returns Nothing instead of throwing for any malformed tag data.
    ''' </summary>
    Public Shared Function TryParseURITagData(ByVal TagData As String) As SSCC96
        Try
            Return ParseURITagData(TagData)
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

#Region "Private Helper Functions"
    Private Function BitsValue() As BitSet
        Dim returnVal As BitSet = New BitSet(72)

        returnVal.SetBits(Header, 71, 64)
        returnVal.SetBits(FilterValue, 63, 61)
        returnVal.SetBits(PartitionValue, 60, 58)
        Dim numBits As Integer = CompanyPrefixNumBits
        ' Example at partition 5: the prefix fills bits 57 to 34 (24 bits) and the serial fills
        ' bits 33 to 0 (34 bits).
        returnVal.SetBits(CompanyPrefix, 57, 58 - numBits)
        returnVal.SetBits(SerialReference, 57 - numBits, 0)
        Return returnVal
    End Function

    Private Sub Init(ByVal bs As BitSet)
        ' The header is checked before any field is read.
        If bs.GetBits(71, 64) <> Header Then
            Throw New ArithmeticException("Invalid Bit Header for an SSCC96 Tag.")
        End If
        FilterValue = CType(bs.GetBits(63, 61), Byte)
        ' The partition is assigned before prefix and serial, so numBits and both setter checks
        ' follow the decoded partition; decoded partition bits of 7 make the setter throw.
        PartitionValue = CType(bs.GetBits(60, 58), Byte)
        Dim numBits As Integer = CompanyPrefixNumBits
        CompanyPrefix = bs.GetBits(57, 58 - numBits)
        SerialReference = bs.GetBits(57 - numBits, 0)
    End Sub

    ''' <summary>
    ''' Tests equivalence of this SSCC-96 identifier to another SSCC-96 identifier.
    ''' </summary>
    ''' <param name="obj">Another SSCC-96 identifier.</param>
    ''' <returns>True if they are equivalent; otherwise, False;</returns>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As SSCC96 = TryCast(obj, SSCC96)
        ' The header is constant, so the four stored fields decide equality.
        If other Is Nothing OrElse _
            (mFilterValue <> other.FilterValue) OrElse _
            (mPartitionValue <> other.PartitionValue) OrElse _
            (mCompanyPrefix <> other.CompanyPrefix) OrElse _
            (mSerialReference <> other.SerialReference) Then
            Return False
        End If
        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' HexString is built from the same four fields Equals compares, so equal tags give equal
        ' hash codes.
        Return HexString.GetHashCode()
    End Function

    ''' <summary>
    ''' Returns the tag encoded as a hex string.
    ''' </summary>
    ''' <returns>The tag's hex string.</returns>
    Public Overrides Function ToString() As String
        Return HexString
    End Function

    Public Shared Function LookupPartitionValue(ByVal CompanyPrefixLength As Integer) As Byte
        ' Inverse of CompanyPrefixDigits. Lengths above 12 make CByte overflow.
        Return CByte(12 - CompanyPrefixLength)
    End Function

    Private Shared Function CompanyPrefixMaxLookup(ByVal partitionValue As Byte) As ULong
        ' Clamping keeps the table index in range.
        If partitionValue > MaxPartitionValue Then partitionValue = MaxPartitionValue
        Dim numBits As Integer = CompanyPrefixBits(partitionValue)
        ' Example: 40 bits at partition 0 gives 2^40 - 1 = 1099511627775.
        Return CULng((CULng(1) << numBits) - 1)
    End Function

    Private Shared Function SerialReferenceMaxLookup(ByVal partitionValue As Byte) As ULong
        If partitionValue > MaxPartitionValue Then partitionValue = MaxPartitionValue
        Dim numBits As Integer = SSCC96Length - CompanyPrefixBits(partitionValue)
        ' Example: partition 0 leaves 58 - 40 = 18 bits, so the maximum is 262143.
        Return CULng((CULng(1) << numBits) - 1)
    End Function

#End Region
End Class
