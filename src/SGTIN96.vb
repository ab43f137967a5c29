''' <summary>
''' This class reflects a fully defined SGTIN-96 EPC
''' </summary>
''' <remarks>
''' The values are stored in member variables,
''' each exposed through a property that checks its range
''' </remarks>
<CLSCompliant(False)> Public Class SGTIN96
    Implements IComparable

    Public Const Header As Byte = &H30     '48, SGTIN-96 encoding header
    Public Const MaxFilterValue As Byte = 7
    Public Const MaxPartitionValue As Byte = 6
    ''' <summary>
    ''' This is 38 one-bits, matching the serial number field at bits 37 to 0.
    ''' </summary>
    Public Const MaxSerialNumberValue As ULong = &H3FFFFFFFFFUL '274877906943UL
    Public Const URIPureIdPrefix As String = "urn:epc:id:sgtin:"
    Public Const URITagPrefix As String = "urn:epc:tag:sgtin-96:"
    Public Const URIRawPrefix As String = "urn:epc:raw:"
    Public Const FilterAllOthers As Byte = 0
    Public Const FilterRetailConsumerTradeItem As Byte = 1
    Public Const FilterStandardTradeItemGrouping As Byte = 2
    Public Const FilterSingleShippingConsumerTradeItem As Byte = 3

    ' Number of bits shared by the Company Prefix and the Item Reference
    Private Const CompanyPrefixAndItemReferenceNumBits As Integer = 44
    ' Number of decimal digits shared by the Company Prefix and the Item Reference
    Private Const CompanyPrefixAndItemReferenceLength As Integer = 13

    ' These are Externally Published Tables, all industries use them

    ' LookupTable(PartitionValue) = Number of Bits allocated to the CompanyPrefix
    Private Shared CompanyPrefixNumBitsTable As Integer() = New Integer(6) { _
                   40, 37, 34, 30, 27, 24, 20}
    ' LookupTable(PartitionValue) = Number of Decimal Digits allocated to CompanyPrefix
    Private Shared CompanyPrefixLengthTable As Integer() = New Integer(6) { _
                   12, 11, 10, 9, 8, 7, 6}

    ''' <summary>
    ''' All fields start at zero so the partition setter can run first in every constructor without
    ''' tripping its fit checks.
    ''' </summary>
    Private m_FilterValue As Byte = 0
    Private m_PartitionValue As Byte = 0
    Private m_CompanyPrefix As ULong = 0
    Private m_ItemReference As ULong = 0
    Private m_SerialNumber As ULong = 0

    ''' <summary>
    ''' Creates a New SGTIN-96 class instance
    ''' </summary>
    ''' <param name="FilterValue"></param>
    ''' <param name="PartitionValue"></param>
    ''' <param name="CompanyPrefix"></param>
    ''' <param name="ItemReference"></param>
    ''' <param name="SerialNumber"></param>
    ''' <remarks></remarks>
    Sub New(ByVal FilterValue As Byte, _
                     ByVal PartitionValue As Byte, _
                     ByVal CompanyPrefix As ULong, _
                     ByVal ItemReference As ULong, _
                     ByVal SerialNumber As ULong)
        ' The partition is set before the prefix and item reference. The fields are still zero, so
        ' the partition setter's fit checks pass, and the next two values are then checked against
        ' this partition's widths. In the reverse order, they would be checked against partition 0
        ' (40 and 4 bits).
        Me.FilterValue = FilterValue
        Me.PartitionValue = PartitionValue
        Me.CompanyPrefix = CompanyPrefix
        Me.ItemReference = ItemReference
        Me.SerialNumber = SerialNumber
    End Sub

    ''' <summary>
    ''' Creates a New SGTIN-96 class instance
    ''' </summary>
    ''' <param name="FilterValue"></param>
    ''' <param name="GTINValue"></param>
    ''' <param name="SerialNumber"></param>
    ''' <remarks></remarks>
    Sub New(ByVal FilterValue As Byte, _
                     ByVal GTINValue As GTIN, _
                     ByVal SerialNumber As ULong)
        Me.FilterValue = FilterValue
        Dim compPrefLength As Integer = GTINValue.CompanyPrefixLength
        Me.PartitionValue = LookupPartitionValue(compPrefLength)
        If compPrefLength < 0 OrElse 12 < compPrefLength Then
            Throw New ArgumentOutOfRangeException("partValue", compPrefLength, "must be: 0 <= partValue <= 12")
        End If
        ' The partition must already be set here, because the CompanyPrefix and ItemReference
        ' setters check against the bit widths of the current partition.
        Me.GTINValue = GTINValue
        Me.SerialNumber = SerialNumber
    End Sub

    ''' <summary>
    ''' Creates a New SGTIN-96 class instance
    ''' </summary>
    ''' <param name="HexString">A 24 character string containing only hexadecimal digits 0-9 and A-F</param>
    ''' <remarks></remarks>
    Sub New(ByVal HexString As String)
        If HexString.Length <> 24 Then
            ' 24 hexadecimal digits make 96 bits. Any other length, including a shorter one, is
            ' rejected.
            Throw New ArithmeticException("Byte length of the Hex String is too long")
        End If
        ConvertFromBitSet(New BitSet(HexString))
    End Sub

    ''' <summary>
    ''' Creates a New SGTIN-96 class instance
    ''' </summary>
    ''' <param name="ByteArray">An array of 12 bytes with any value in each</param>
    ''' <remarks></remarks>
    Sub New(ByVal ByteArray As Byte())
        ' 12 bytes make exactly the 96 bits of the encoding.
        If ByteArray.Length <> 12 Then
            Throw New ArgumentException("Byte length of the byte array must equal 12")
        End If
        ' A reversed copy is read, so the caller's array is left as it was. The ByteArray property
        ' reverses its result the same way, so the two steps mirror each other.
        Dim Bytes As Byte() = CType(ByteArray.Clone(), Byte())
        Array.Reverse(Bytes)
        ConvertFromBitSet(New BitSet(Bytes))
    End Sub

    ''' <summary>
    ''' 3-bit Filter value
    ''' </summary>
    Public Property FilterValue() As Byte
        Get
            Return m_FilterValue
        End Get
        Set(ByVal fv As Byte)
            If fv > MaxFilterValue Then
                Throw New ArgumentOutOfRangeException("fv", fv, "must be 0 <= fv < MaxFilterValue")
            End If
            m_FilterValue = fv
        End Set
    End Property

    ''' <summary>
    ''' 3-bit Partition value, determines how the 44 bits are shared by the Company Prefix and the Item Reference
    ''' </summary>
    Public Property PartitionValue() As Byte
        Get
            Return m_PartitionValue
        End Get
        Set(ByVal pv As Byte)
            If pv > MaxPartitionValue Then
                Throw New ArgumentOutOfRangeException("pv", pv, "must be 0 <= pv <= MaxPartitionValue")
            End If
            ' Changing the partition on an instance whose prefix or item reference no longer fits
            ' the new widths throws, so existing values must fit before the partition can move.
            If m_CompanyPrefix > LookupMaxCompPref(pv) Then
                Throw New InvalidFormatException("CompanyPrefix is too large for this PartitionValue", "pv")
            End If
            If m_ItemReference > LookupMaxItemRef(pv) Then
                Throw New InvalidFormatException("ItemReference is too large for this PartitionValue", "pv")
            End If
            m_PartitionValue = pv
        End Set
    End Property

    '''' Composition:
    '''' The UPC-A or GS1-A 12-digit number string
    '''' Ex.: = "012345678910"
    Public ReadOnly Property UPCString() As String
        Get
            ' The first two characters of the GTIN text are dropped, keeping the next 12
            ' characters.
            Return Me.GTINValue.ToString.Substring(2, 12)
        End Get
    End Property

    '''' Composition:
    '''' The GTIN value is composed of the indicator digit, the company prefix and the rest of the item reference
    Public Property GTINValue() As GTIN
        Get
            Dim CompPrefLength As Integer = Me.CompanyPrefixLength
            Dim CompPref As String
            ' The item reference gets whatever remains of the 13 digits. For example, a 7-digit
            ' prefix leaves 6 digits, including the indicator digit.
            Dim ItemRefLength As Integer = CompanyPrefixAndItemReferenceLength - Me.CompanyPrefixLength
            Dim ItemRef As String
            CompPref = Me.CompanyPrefix.ToString("D" & CompPrefLength.ToString)
            ItemRef = Me.ItemReference.ToString("D" & ItemRefLength.ToString)
            ' The first digit of the zero-padded item reference is the indicator digit, which goes
            ' in front of the company prefix. With partition 5, item reference 012345 becomes "0"
            ' & prefix & "12345".
            Return New GTIN(ItemRef.Substring(0, 1) & CompPref & ItemRef.Substring(1), CompPrefLength, False)
        End Get
        Set(ByVal value As GTIN)
            Me.CompanyPrefix = CULng(value.CompanyPrefix)
            ' This is the inverse of the getter: the indicator digit is put back in front of the
            ' item reference. A leading 0 indicator disappears in the number, and the D-format
            ' padding in the getter restores it.
            Me.ItemReference = CULng(value.IndicatorDigit & value.ItemReference)
        End Set
    End Property

    '''' Composition:
    '''' company_prefix is typically 6 to 12 decimal digits long
    ''' <summary>
    ''' Variable number of bits, as determined by the Partition value
    ''' </summary>
    ''' <value>A long integer with the unique enterprise number for organizations</value>
    ''' <returns>A long integer</returns>
    ''' <remarks>Value must not exceed MaxCompanyPrefixValue, depending on the number of bits allocated
    ''' to the Company Prefix Number as determined by the Partition</remarks>
    Public Property CompanyPrefix() As ULong
        Get
            Return m_CompanyPrefix
        End Get
        Set(ByVal cpn As ULong)
            If cpn > MaxCompanyPrefixValue Then
                Throw New ArgumentOutOfRangeException("cpn", cpn, "must be cpn < MaxCompanyPrefixValue = " & MaxCompanyPrefixValue.ToString)
            End If
            m_CompanyPrefix = cpn
        End Set
    End Property

    '''' Composition:
    '''' item_reference is typically 7 to 1 decimal digits long, including the indicator digit
    ''' <summary>
    ''' Variable number of bits, the remainder of the 44 bits not used by the Company Prefix
    ''' </summary>
    ''' <value>A long integer not greater than the MaxItemReferenceValue </value>
    ''' <returns>A long integer</returns>
    ''' <remarks>Maximum value depends on the number of bits allocated
    ''' to the Item Reference as determined by the Partition</remarks>
    Public Property ItemReference() As ULong
        Get
            Return m_ItemReference
        End Get
        Set(ByVal ir As ULong)
            If ir > MaxItemReferenceValue Then
                Throw New ArgumentOutOfRangeException("ir", ir, "must be ir < MaxItemReferenceValue = " & MaxItemReferenceValue.ToString)
            End If
            m_ItemReference = ir
        End Set
    End Property

    ''' <summary>
    ''' 38 bits allocated to the Serial Number
    ''' </summary>
    ''' <value>A long integer not greater than the MaxSerialNumberValue</value>
    ''' <returns>A long integer</returns>
    ''' <remarks></remarks>
    Public Property SerialNumber() As ULong
        Get
            Return m_SerialNumber
        End Get
        Set(ByVal sn As ULong)
            If sn > MaxSerialNumberValue Then
                Throw New ArgumentOutOfRangeException("sn", sn, "must be sn < MaxSerialNumberValue = " & MaxSerialNumberValue.ToString)
            End If
            m_SerialNumber = sn
        End Set
    End Property

    Public ReadOnly Property MaxCompanyPrefixValue() As ULong
        Get
            Dim rav As Long = 1
            Dim rnb As Integer = Me.CompanyPrefixNumBits

            ' Use a Decimal for the subtraction
            Dim MaxCompPref As ULong = CULng(CDec(rav << rnb) - Decimal.One)
            Return MaxCompPref
        End Get
    End Property

    Public ReadOnly Property CompanyPrefixNumBits() As Integer
        Get
            Return CompanyPrefixNumBitsTable(m_PartitionValue)
        End Get
    End Property

    Public ReadOnly Property CompanyPrefixLength() As Integer
        Get
            Return CompanyPrefixLengthTable(m_PartitionValue)
        End Get
    End Property

    Public ReadOnly Property MaxItemReferenceValue() As ULong
        Get
            Dim rav As Long = 1
            Dim rnb As Integer = Me.ItemReferenceNumBits

            ' Use a Decimal for the subtraction
            Return CULng(CDec(rav << rnb) - Decimal.One)
        End Get
    End Property

    Public ReadOnly Property ItemReferenceNumBits() As Integer
        Get
            ' For example, partition 5 leaves 44 - 24 = 20 bits, so the largest item reference is
            ' 1,048,575.
            Return CompanyPrefixAndItemReferenceNumBits - CompanyPrefixNumBitsTable(m_PartitionValue)
        End Get
    End Property

    Public ReadOnly Property ItemReferenceLength() As Integer
        Get
            Return CompanyPrefixAndItemReferenceLength - CompanyPrefixLengthTable(m_PartitionValue)
        End Get
    End Property

    Public ReadOnly Property ByteArray() As Byte()
        Get
            Dim bits As BitSet = CreateBitSet()
            Dim bytes As Byte() = bits.ByteArray

            ' This mirrors the reversal in the byte-array constructor, so a byte array read from
            ' here can be passed back to that constructor.
            Array.Reverse(bytes)
            Return bytes
        End Get
    End Property

    Public ReadOnly Property HexString() As String
        Get
            Dim bits As BitSet = CreateBitSet()
            Return bits.HexString
        End Get
    End Property

#Region "GS1 String Formats"
    ''' <summary>
    ''' The Legacy EPC encoding string format
    ''' </summary>
    ''' <returns>decimaldigit.decimaldigit...</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property EPCLegacyString() As String
        Get
            Return "0.1.0." & Me.GTINValue.ToString
        End Get
    End Property

    ''' <summary>
    ''' The Pure Identity URI string, provides a way to render the complete identity of this instance
    ''' </summary>
    ''' <returns>urn:epc:id:sgtin:decimaldigit.decimaldigit.decimaldigit</returns>
    ''' <remarks>company prefix, item reference, serial number</remarks>
    Public ReadOnly Property EPCPureIdString() As String
        Get
            Dim CompPrefLength As Integer = Me.CompanyPrefixLength
            Dim ItemRefLength As Integer = CompanyPrefixAndItemReferenceLength - Me.CompanyPrefixLength
            ' D-format padding restores the leading zeros lost in the numeric fields. For example,
            ' prefix 614141 at partition 5 prints as "0614141", and ParseURITagData depends on
            ' that digit count to recover the partition.
            Return URIPureIdPrefix & _
                   Me.CompanyPrefix.ToString("D" & CompPrefLength.ToString) & "." & _
                   Me.ItemReference.ToString("D" & ItemRefLength.ToString) & "." & _
                   Me.SerialNumber.ToString
        End Get
    End Property

    ''' <summary>
    ''' The tag data portion of the EPC Tag URI
    ''' </summary>
    ''' <returns>decimaldigit.decimaldigit.decimaldigit.decimaldigit</returns>
    ''' <remarks>filter, company prefix, item reference, serial number</remarks>
    Public ReadOnly Property EPCTagDataString() As String
        Get
            Dim CompPrefLength As Integer = Me.CompanyPrefixLength
            Dim ItemRefLength As Integer = CompanyPrefixAndItemReferenceLength - Me.CompanyPrefixLength
            Return Me.FilterValue.ToString & "." & _
                   Me.CompanyPrefix.ToString("D" & CompPrefLength.ToString) & "." & _
                   Me.ItemReference.ToString("D" & ItemRefLength.ToString) & "." & _
                   Me.SerialNumber.ToString
        End Get
    End Property

    ''' <summary>
    ''' The tag as ZPL field data for a GS1-128 bar code
    ''' </summary>
    ''' <returns>&gt;;&gt;8, 01 and the GTIN-14, 21 and the serial number</returns>
    ''' <remarks>Subset C start (&gt;;), FNC1 (&gt;8), AI 01 with the GTIN-14 and AI 21 with the serial number.
    ''' Subset C takes digit pairs, so an odd last digit is put in subset B (&gt;6).</remarks>
    Public ReadOnly Property FormatWithFNC1AsFD() As String
        Get
            Dim Data As String = "01" & Me.GTINValue.ToString & "21" & Me.SerialNumber.ToString
            If Data.Length Mod 2 = 1 Then
                Data = Data.Insert(Data.Length - 1, ">6")
            End If
            Return ">;>8" & Data
        End Get
    End Property
#End Region

#Region "GS1 URI"
    ''' <summary>
    ''' The EPC Tag URI
    ''' </summary>
    ''' <returns>urn:epc:tag:sgtin-96:decimaldigit.decimaldigit.decimaldigit.decimaldigit</returns>
    ''' <remarks>EPCTagURIPrefix = urn:epc:tag:sgtin-96:,
    '''          Filter = decimaldigit,
    '''          CompanyPrefix = decimaldigit,
    '''          ItemReference = decimaldigit,
    '''          SerialNumber = decimaldigit</remarks>
    Public ReadOnly Property EPCTagString() As String
        Get
            Return URITagPrefix & EPCTagDataString
        End Get
    End Property

    ''' <summary>
    ''' The raw URI
    ''' </summary>
    ''' <returns>urn:epc:raw:96.x followed by 24 hex characters</returns>
    ''' <remarks></remarks>
    Public Function EPCRawString() As String
        ' This form is accepted back by ParseURI through its raw branch.
        Return URIRawPrefix & "96.x" & HexString
    End Function

    ''' <summary>
    ''' Parses an EPC Tag URI or a raw URI into a new SGTIN96 class instance
    ''' </summary>
    ''' <param name="URI">A URI String "urn:epc:tag:sgtin-96:f.c.i.s" or "urn:epc:raw:96.xhex"</param>
    ''' <returns>A new instance of SGTIN96</returns>
    ''' <remarks></remarks>
    Public Shared Function ParseURI(ByVal URI As String) As SGTIN96
        Dim sgtinValue As SGTIN96 = Nothing
        Dim URIData As String()
        Dim RawData As String()
        Dim HexData As String
        URIData = URI.Split(":"c)

        ' A tag URI splits into five parts (urn, epc, tag, sgtin-96, data). A raw URI splits into
        ' four (urn, epc, raw, 96.xhex).
        If URIData.Length < 4 Or 5 < URIData.Length Then
            Throw New InvalidFormatException("URI <> formatA.c.c or formatB.c.c.c", "URI")
        End If

        If URIData(0) <> "urn" Then
            Throw New InvalidFormatException("URI <> formatA.c.c or formatB.c.c.c", "URI")
        End If

        If URIData(1) <> "epc" Then
            Throw New InvalidFormatException("URI <> formatA.c.c or formatB.c.c.c", "URI")
        End If

        If URIData(2) = "id" Then
            Throw New InvalidFormatException("Pure identity URIs are not supported", "URI")
        End If

        If URIData(2) = "tag" Then
            If URIData(3) <> "sgtin-96" Then
                Throw New InvalidFormatException("Unsupported tag encoding: " & URIData(3), "URI")
            End If
            Return ParseURITagData(URIData(4))
        End If

        If URIData(2) = "raw" Then
            RawData = URIData(3).Split("."c)
            If RawData.Length <> 2 Then
                Throw New InvalidFormatException("Raw URI must be 96.xhex", "URI")
            End If
            ' CInt throws an InvalidCastException for a non-numeric bit count instead of reaching
            ' the format exception.
            If CInt(RawData(0)) <> 96 Then
                Throw New InvalidFormatException("Only 96-bit raw URIs are supported", "URI")
            End If
            If CStr(Char.ToLower(RawData(1).Chars(0))) <> "x" Then
                Throw New InvalidFormatException("Raw URI value must start with x and hex digits", "URI")
            End If
            HexData = RawData(1).Substring(1)
            ' Leading zeros beyond 24 digits are dropped, and shorter text is left-padded to 24
            ' digits. Text that still has more than 24 digits after this is rejected by the hex
            ' constructor.
            Do While HexData.Length > 24 AndAlso HexData.Chars(0) = "0"c
                HexData = HexData.Substring(1)
            Loop
            HexData = HexData.PadLeft(24, "0"c)
            sgtinValue = New SGTIN96(HexData)
        Else
            Throw New InvalidFormatException("Unsupported URI type: " & URIData(2), "URI")
        End If
        Return sgtinValue
    End Function

    ''' <summary>
    ''' Parses and returns an SGTIN96 object or a nothing object if the string does not represent an SGTIN96 encoding
    ''' </summary>
    ''' <param name="URI"></param>
    ''' <returns>An EPC object</returns>
    ''' <remarks></remarks>
    Public Shared Function TryParseURI(ByVal URI As String) As SGTIN96
        Try
            ' Any exception from parsing, not only a format error, turns into Nothing.
            TryParseURI = ParseURI(URI)
        Catch ex As Exception
            TryParseURI = Nothing
        End Try
        Return TryParseURI
    End Function

    ''' <summary>
    ''' Parses the tag data portion of the EPC Tag URI string into its components
    ''' </summary>
    ''' <param name="TagData">Complete URI string without the "urn:epc:tag:sgtin-96:" prefix</param>
    ''' <returns>A new instance of SGTIN96 with values from the URI</returns>
    ''' <remarks></remarks>
    Public Shared Function ParseURITagData(ByVal TagData As String) As SGTIN96
        Dim URIData As String() = TagData.Split("."c)

        If URIData.Length <> 4 Then
            Throw New InvalidFormatException("URI EPCPureIdString", "Must contain URIPureIdPrefix + a c.c.c or c.c.c.c = serialized string")
        End If

        ' A filter above 7 is rejected by the FilterValue setter. One above 255 already fails in
        ' CByte.
        Dim Filter As Byte = CByte(URIData(0))
        ' The partition comes from the number of digits in the prefix text, so leading zeros
        ' count. For example, "0614141" has 7 digits and gives partition 5, while "614141" gives
        ' partition 6.
        Dim PartValue As Byte = LookupPartitionValue(URIData(1).Length)
        Dim CompPref As ULong = CULng(URIData(1))
        Dim ItemRef As ULong = CULng(URIData(2))
        Dim SerialNum As ULong = CULng(URIData(3))

        Return New SGTIN96(Filter, PartValue, CompPref, ItemRef, SerialNum)
    End Function

    ''' <summary>
    ''' Parses and returns an SGTIN96 object or a nothing object if the string does not represent an SGTIN96 encoding
    ''' </summary>
    ''' <param name="TagData">Complete URI string without the "urn:epc:tag:sgtin-96:" prefix</param>
    ''' <returns>An EPC object</returns>
    ''' <remarks></remarks>
    Public Shared Function TryParseURITagData(ByVal TagData As String) As SGTIN96
        Try
            ' Any exception, including an overflow from CByte or CULng, turns into Nothing.
            TryParseURITagData = ParseURITagData(TagData)
        Catch ex As Exception
            TryParseURITagData = Nothing
        End Try
        Return TryParseURITagData
    End Function

#End Region

    ''' <summary>
    ''' Creates a new BitSet of 96 bits and includes all of the components of this SGTIN-96
    ''' </summary>
    ''' <returns>A BitSet with the components of this EPC</returns>
    ''' <remarks></remarks>
    Private Function CreateBitSet() As BitSet
        Dim bits As BitSet = New BitSet(96)
        ' 8-bit Header
        bits.SetBits(SGTIN96.Header, 95, 88)
        ' 3-bit Filter
        bits.SetBits(Me.FilterValue, 87, 85)
        ' 3-bit Partition
        bits.SetBits(Me.PartitionValue, 84, 82)
        ' Variable number of bits allocated to the CompanyPrefix
        Dim w As Integer = Me.CompanyPrefixNumBits
        ' Bits 81 to 38 hold the prefix and item reference, 44 bits in all. With partition 5, w is
        ' 24, so the prefix occupies bits 81 to 58 and the item reference bits 57 to 38, which is
        ' 20 bits.
        bits.SetBits(Me.CompanyPrefix, 81, 82 - w)
        ' The rest of the 44 bits are allocated to the item reference
        bits.SetBits(Me.ItemReference, 81 - w, 38)
        ' 38-bit Serial Number
        bits.SetBits(Me.SerialNumber, 37, 0)
        Return bits
    End Function

    ''' <summary>
    ''' Converts the BitSet argument into the components of this SGTIN-96 EPC
    ''' </summary>
    ''' <param name="Bits"></param>
    ''' <remarks></remarks>
    Private Sub ConvertFromBitSet(ByVal Bits As BitSet)
        ' Verify the Header value
        If Bits.GetBits(95, 88) <> SGTIN96.Header Then
            ' The header is checked first, so any 96-bit value that is not SGTIN-96 fails before
            ' its other fields are read.
            Throw New ArgumentException("BitSet did not read header value correctly")
        End If

        ' Read the 3-bit Filter Value
        Me.FilterValue = CByte(Bits.GetBits(87, 85))
        ' Read the 3-bit Partition Value
        Me.PartitionValue = CByte(Bits.GetBits(84, 82))

        ' The width is read only after the partition has been set from the bits. Reading the
        ' prefix before that would cut the field at the wrong bit.
        Dim w As Integer = Me.CompanyPrefixNumBits
        ' Read the company prefix
        Me.CompanyPrefix = Bits.GetBits(81, 82 - w)
        ' Read the item reference
        Me.ItemReference = Bits.GetBits(81 - w, 38)
        ' Read the serial number
        Me.SerialNumber = Bits.GetBits(37, 0)
    End Sub

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' TryCast yields Nothing for other types, so those compare unequal rather than throwing.
        Dim rs As SGTIN96 = TryCast(obj, SGTIN96)
        If Nothing Is rs Then
            Return False
        End If
        If (Not Me.FilterValue = rs.FilterValue) _
        OrElse (Not Me.PartitionValue = rs.PartitionValue) _
        OrElse (Not Me.CompanyPrefix = rs.CompanyPrefix) _
        OrElse (Not Me.ItemReference = rs.ItemReference) _
        OrElse (Not Me.SerialNumber = rs.SerialNumber) Then
            Return False
        End If
        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        Return HexString.GetHashCode()
    End Function

    Public Overrides Function ToString() As String
        ' The 24-digit hex text returned here can be passed to the string constructor or to
        ' ConvertHexString.
        Return HexString
    End Function

    ''' <summary/>
    ''' <param name="CompanyPrefixLength"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function LookupPartitionValue(ByVal CompanyPrefixLength As Integer) As Byte
        ' Prefix lengths 6 to 12 map to partitions 6 to 0. A length below 6 gives a value that the
        ' PartitionValue setter rejects. A length above 12 makes CByte throw an OverflowException.
        Return CByte(12 - CompanyPrefixLength)
    End Function

    Private Shared Function LookupMaxCompPref(ByVal PartitionValue As Byte) As ULong
        ' A partition above 6 is treated as 6 rather than reading past the end of the tables.
        If PartitionValue > MaxPartitionValue Then
            PartitionValue = MaxPartitionValue
        End If
        Dim mnb As Integer = CompanyPrefixNumBitsTable(PartitionValue)
        ' Use a Decimal for the subtraction
        Return CULng(CDec(1UL << mnb) - Decimal.One)
    End Function

    Private Shared Function LookupMaxItemRef(ByVal PartitionValue As Byte) As ULong
        If PartitionValue > MaxPartitionValue Then
            PartitionValue = MaxPartitionValue
        End If
        Dim mnb As Integer = CompanyPrefixAndItemReferenceNumBits - CompanyPrefixNumBitsTable(PartitionValue)
        ' Use a Decimal for the subtraction
        Return CULng(CDec(1UL << mnb) - Decimal.One)
    End Function

    ''' <summary>
    ''' Converts a HexString into a new instance of SGTIN96 or 'Nothing' if the HexString represents something
    ''' else which has not been implemented
    ''' </summary>
    ''' <param name="HexString">A string of hexadecimal digits 0-9 and A-F with a length of 24 characters</param>
    ''' <returns>A new instance of the EPC represented by the HexString</returns>
    ''' <remarks></remarks>
    Public Shared Function ConvertHexString(ByVal HexString As String) As SGTIN96
        Try
            ' Any failure, whether a wrong length, a wrong header or an out-of-range field,
            ' returns Nothing.
            Return New SGTIN96(HexString)
        Catch ex As System.Exception
            Return Nothing
        End Try
    End Function

#Region "IComparable Interface Implementation"
    Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
        ' TypeOf Nothing is False, so comparing against Nothing also throws.
        If Not TypeOf obj Is SGTIN96 Then
            Throw New ArgumentException("Argument obj is not an instance of SGTIN96")
        End If
        Dim eoc As Integer
        Dim obj2 As SGTIN96 = CType(obj, SGTIN96)

        ' Compare filter, then company prefix, then item reference, then serial number, then partition
        eoc = 0
        ' The order runs from filter to prefix to item reference to serial, then partition, and
        ' the first difference decides the result.
        eoc = Me.FilterValue.CompareTo(obj2.FilterValue)
        If eoc = 0 Then
            eoc = Me.CompanyPrefix.CompareTo(obj2.CompanyPrefix)
            If eoc = 0 Then
                eoc = Me.ItemReference.CompareTo(obj2.ItemReference)
                If eoc = 0 Then
                    eoc = Me.SerialNumber.CompareTo(obj2.SerialNumber)
                    If eoc = 0 Then
                        eoc = Me.PartitionValue.CompareTo(obj2.PartitionValue)
                    End If
                End If
            End If
        End If
        Return eoc
    End Function

#End Region

End Class
