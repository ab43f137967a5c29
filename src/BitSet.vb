Option Explicit On 
Option Strict On
Imports System.Globalization

#Region "BitSet class"
<CLSCompliant(False)> _
Public Class BitSet
    Private m_BitSetSize As Integer
    Private m_DataBytes() As Byte

    ' New - Create a bitset with specified size
    Public Sub New(ByVal NumBits As Integer)
        Dim NumBytes As Integer

        ' one byte holds 8 bits
        m_BitSetSize = NumBits
        ' Rounds up to whole bytes. For example, 12 bits need 2 bytes, and 0 bits give an empty
        ' array.
        NumBytes = (NumBits + 7) \ 8
        ' make byte array big enough to hold specified number of bits
        ReDim m_DataBytes(NumBytes - 1)
        Reset()
    End Sub

    ' New - Create a bitset using values from byte array.
    Public Sub New(ByVal ByteArray() As Byte)
        ' Every byte counts as 8 bits, so the size is always a multiple of 8 here.
        m_BitSetSize = ByteArray.Length * 8
        ' make bit set big enough to hold data in specified byte array.
        ReDim m_DataBytes(ByteArray.Length - 1)
        ' The data is copied, so later changes to the caller's array do not affect this set.
        Array.Copy(ByteArray, m_DataBytes, ByteArray.Length)
    End Sub

    ' New - Create a bitset from a hex string
    Public Sub New(ByVal HexString As String)
        Dim i As Integer

        ' Each character in the hex string holds four bits
        m_BitSetSize = HexString.Length * 4
        ' The size comes from the unpadded length, so "ABC" is 12 bits stored in 2 bytes.
        If HexString.Length Mod 2 = 1 Then
            HexString = "0" & HexString
        End If
        ' make byte array big enough to hold data in specified hex string.
        ReDim m_DataBytes(HexString.Length \ 2 - 1)
        For i = 0 To HexString.Length \ 2 - 1
            Try
                m_DataBytes(i) = Byte.Parse(HexString.Substring(i * 2, 2), NumberStyles.HexNumber)
            Catch ex As Exception
                ' Any parse failure is rethrown as ArithmeticException, whatever the original
                ' error was.
                Throw New System.ArithmeticException("Hex string contains invalid characters")
            End Try
        Next
        ' Bytes were parsed most significant first, so reversing puts bit 0 in element 0, matching
        ' the bit numbering used everywhere else. For example, "1A2" becomes bytes A2, 01.
        Array.Reverse(m_DataBytes)
    End Sub

    ' Any - Return true if any bit is on
    Public ReadOnly Property Any() As Boolean
        Get
            Dim B As Byte

            For Each B In m_DataBytes
                If B <> 0 Then
                    Return True
                End If
            Next
            Return False
        End Get
    End Property

    ' None - Return true if no bit is on
    Public ReadOnly Property None() As Boolean
        Get
            Dim B As Byte

            For Each B In m_DataBytes
                If B <> 0 Then
                    Return False
                End If
            Next
            Return True
        End Get
    End Property

    ' Count - Returns the number of bits that are on
    Public ReadOnly Property Count() As Integer
        Get
            Dim Data As Byte
            Dim Mask As Byte
            Dim B As Integer
            Dim Result As Integer

            Result = 0
            ' All 8 bits of every byte are counted, including any beyond Size in the last byte.
            For B = 0 To m_DataBytes.Length - 1
                For Mask = 0 To 7
                    ' 1 shift left 0 to 7 times
                    Data = CByte(1 << Mask)
                    If (m_DataBytes(B) And Data) <> 0 Then
                        Result += 1
                    End If
                Next
            Next
            Return Result
        End Get
    End Property

    ' Size - Returns the number of bits in this bitset
    Public ReadOnly Property Size() As Integer
        Get
            Return m_BitSetSize
        End Get
    End Property

    ' Flip - Toggles the state of all bits.
    Public Sub Flip()
        Dim B As Integer
        Dim Data As Byte

        For B = 0 To m_DataBytes.Length - 1
            m_DataBytes(B) = CByte(m_DataBytes(B) Xor 255)
        Next
        Data = CByte(1 << (m_BitSetSize Mod 8))
        If Data = 1 Then
            Data = 255
        Else
            Data = CByte(Data - 1)
        End If
        m_DataBytes(m_DataBytes.Length - 1) = CByte(m_DataBytes(m_DataBytes.Length - 1) And Data)
    End Sub

    ' Flip - Toggles the state of the specified bit
    Public Sub Flip(ByVal BitNum As Integer)
        Dim PositionInArray As Integer
        Dim Data As Byte

        ' Only the upper bound is checked here.
        If BitNum >= m_BitSetSize Then
            Throw New ApplicationException("Invalid bit position to flip")
        End If
        PositionInArray = BitNum \ 8
        Data = CByte(1 << (BitNum Mod 8))
        m_DataBytes(PositionInArray) = CByte(m_DataBytes(PositionInArray) Xor Data)
    End Sub

    ' Reset - Sets all the bits in bit set to off.
    Public Sub Reset()
        Dim B As Integer

        For B = 0 To m_DataBytes.Length - 1
            m_DataBytes(B) = CByte(0)
        Next
    End Sub

    ' Reset - Sets specified bit to off.
    Public Sub Reset(ByVal BitNum As Integer)
        Dim PositionInArray As Integer
        Dim Data As Byte

        If BitNum >= m_BitSetSize Then
            Throw New ApplicationException("Invalid bit position to reset")
        End If
        PositionInArray = BitNum \ 8
        Data = CByte(1 << (BitNum Mod 8))
        m_DataBytes(PositionInArray) = CByte(m_DataBytes(PositionInArray) And Not Data)
    End Sub

    ' Set - Set all bits 
    Public Sub [Set]()
        Dim B As Integer
        Dim Data As Byte

        For B = 0 To m_DataBytes.Length - 1
            m_DataBytes(B) = 255
        Next
        Data = CByte(1 << (m_BitSetSize Mod 8))
        If Data = 1 Then
            Data = 255
        Else
            Data = CByte(Data - 1)
        End If
        m_DataBytes(m_DataBytes.Length - 1) = Data
    End Sub

    ' Set - Set specified bit number in bitset
    Public Sub [Set](ByVal BitNum As Integer)
        Dim PositionInArray As Integer
        Dim Data As Byte

        If BitNum >= m_BitSetSize Then
            Throw New ApplicationException("Invalid bit position to set")
        End If
        PositionInArray = BitNum \ 8
        Data = CByte(1 << (BitNum Mod 8))
        m_DataBytes(PositionInArray) = CByte(m_DataBytes(PositionInArray) Or Data)
    End Sub

    ' SetState - Set or reset specified bit
    Public Sub SetState(ByVal BitNum As Integer, ByVal State As Integer)
        Dim PositionInArray As Integer
        Dim Data As Byte
        Dim TempData As Byte

        If BitNum >= m_BitSetSize Then
            Throw New ApplicationException("Invalid bit position to set")
        End If
        PositionInArray = BitNum \ 8
        Data = CByte(1 << (BitNum Mod 8))
        TempData = m_DataBytes(PositionInArray)
        TempData = TempData And Not Data
        ' Any nonzero State turns the bit on. The bit is cleared first so that 0 turns it off.
        If State <> 0 Then
            TempData = TempData Or Data
        End If
        m_DataBytes(PositionInArray) = TempData
    End Sub

    ' Test - Determine if specified bit is on
    Public Function Test(ByVal BitNum As Integer) As Integer
        Dim PositionInArray As Integer
        Dim Data As Byte

        If BitNum >= m_BitSetSize Then
            Throw New ApplicationException("Invalid bit position to test")
        End If
        PositionInArray = BitNum \ 8
        Data = CByte(1 << (BitNum Mod 8))
        If (m_DataBytes(PositionInArray) And Data) <> 0 Then
            Return 1
        Else
            Return 0
        End If
    End Function

    ' SetBits - Places specified value in a range of bits
    Public Sub SetBits(ByVal Data As ULong, ByVal LastBit As Integer, ByVal FirstBit As Integer)
        Dim I As Integer

        ' The largest value that a ULong can hold is 64 bits
        I = FirstBit
        ' The loop stops once the remaining value is zero, so higher bits in the range keep their
        ' old state. Clear the range first if it may hold ones. Value bits beyond LastBit are
        ' dropped. For example, SetBits(5, 3, 0) writes 1, 0, 1 to bits 0 to 2 and leaves bit 3
        ' alone.
        Do While I <= LastBit And Data <> 0
            SetState(I, CInt(Data Mod 2))
            Data = Data >> 1
            I += 1
        Loop
    End Sub

    ' Overload SetBits with Byte,Integer,UInteger data type
    Public Sub SetBits(ByVal Data As Byte, ByVal LastBit As Integer, ByVal FirstBit As Integer)
        SetBits(CULng(Data), LastBit, FirstBit)
    End Sub

    ' Overload SetBits with Byte,Integer,UInteger data type
    Public Sub SetBits(ByVal Data As Integer, ByVal LastBit As Integer, ByVal FirstBit As Integer)
        ' A negative Integer fails the conversion to ULong with an overflow error.
        SetBits(CULng(Data), LastBit, FirstBit)
    End Sub

    ' Overload SetBits with Byte,Integer,UInteger data type
    Public Sub SetBits(ByVal Data As UInteger, ByVal LastBit As Integer, ByVal FirstBit As Integer)
        SetBits(CULng(Data), LastBit, FirstBit)
    End Sub

    ' GetBits - Returns the value from the specified range of bits
    Public Function GetBits(ByVal LastBit As Integer, ByVal FirstBit As Integer) As ULong
        Dim I As Integer
        Dim Result As ULong

        Result = 0
        ' LastBit is read first and ends up most significant. For example, bits 3 to 0 holding 1,
        ' 0, 1, 1 give 11. If LastBit is below FirstBit the result is 0. With more than 64 bits in
        ' the range, the high ones are shifted out.
        For I = LastBit To FirstBit Step -1
            Result = Result << 1
            If Test(I) <> 0 Then
                Result = Result Or CULng(1)
            End If
        Next
        Return Result
    End Function

    ' BinString - Returns the bits as a string of 1's and 0's
    Public ReadOnly Property BinString() As String
        Get
            Dim B As Integer
            Dim J As Integer
            Dim Value As Byte
            Dim ResultString As String

            ResultString = ""
            ' Most significant byte first. Whole bytes are written, so the length is a multiple of
            ' 8 even when Size is not.
            For B = m_DataBytes.Length - 1 To 0 Step -1
                For J = 7 To 0 Step -1
                    Value = CByte(1 << (J Mod 8))
                    If (m_DataBytes(B) And Value) <> 0 Then
                        ResultString &= "1"
                    Else
                        ResultString &= "0"
                    End If
                Next
            Next
            Return ResultString
        End Get
    End Property

    ' HexString - Returns the bits as a Hex string (Min width 2 characters scaled to multiples of 2 hex digits)
    Public ReadOnly Property HexString() As String
        Get
            Dim Index As Integer
            Dim ResultString As String

            ResultString = ""
            ' Most significant byte first, two digits per byte. This is the same order the hex
            ' constructor reads.
            For Index = m_DataBytes.Length - 1 To 0 Step -1
                ResultString &= m_DataBytes(Index).ToString("X2")
            Next
            Return ResultString
        End Get
    End Property

    ' ByteArray - Returns the bits as a byte array
    Public ReadOnly Property ByteArray() As Byte()
        Get
            Dim ReturnArray() As Byte

            ' Returns a copy with bit 0 in element 0, so callers cannot change this set through
            ' it.
            ReDim ReturnArray(UBound(m_DataBytes))
            Array.Copy(m_DataBytes, ReturnArray, m_DataBytes.Length)
            Return ReturnArray
        End Get
    End Property
End Class
#End Region
