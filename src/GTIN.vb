''' <summary>
''' Parses a numeric GTIN string of 8, 12, 13 or 14 digits, with or without its check digit, into an
''' immutable 14-digit form, left-padded with zeros, whose check digit is always valid. The
''' constructor validates length, digits and check digit through CalcCheckDigit, and the read-only
''' properties slice the stored text by fixed positions plus the supplied company prefix length.
''' Equality needs both the text and the prefix length to match.
''' </summary>
<CLSCompliant(False)> _
Public Class GTIN

    Private ReadOnly _Text As String
    Private ReadOnly _CompanyPrefixLength As Integer

    ''' <summary>
    ''' With HasCheckDigit False the check digit is computed and appended, so the stored text always
    ''' ends with a valid one.
    ''' </summary>
    Public Sub New(ByVal Text As String, ByVal CompanyPrefixLength As Integer, Optional ByVal HasCheckDigit As Boolean = True)
        Dim i As Integer = Text.Length
        If Not HasCheckDigit Then
            i += 1
        End If
        ' Counting the missing check digit, the text must be 8, 12, 13 or 14 digits long, so empty
        ' input is rejected here.
        Select Case i
            Case 8, 12, 13, 14
            Case Else
                Throw New ArgumentException("length is invalid", "Text")
        End Select
        ' The pattern matches any string that holds at least one non-digit character.
        If Text Like "*[!0-9]*" Then
            Throw New ArgumentException("must be numerical only", "Text")
        End If
        Dim TextWithCheckDigit As String = Nothing
        If HasCheckDigit Then
            ' An 8-digit "12345670" becomes "00000012345670", so every later slice can use fixed
            ' 14-digit offsets.
            TextWithCheckDigit = Text.PadLeft(14, "0"c)
            ' The indicator and the 12 digits after it feed the check digit.
            If GTIN.CalcCheckDigit(TextWithCheckDigit.Substring(0, 13)) <> TextWithCheckDigit.Chars(13) Then
                Throw New ArgumentException("check digit is invalid", "Text")
            End If
        Else
            TextWithCheckDigit = Text.PadLeft(13, "0"c)
            TextWithCheckDigit &= GTIN.CalcCheckDigit(TextWithCheckDigit.Substring(0, 13))
        End If
        _CompanyPrefixLength = CompanyPrefixLength
        _Text = TextWithCheckDigit
    End Sub
    Public ReadOnly Property Text() As String
        Get
            Return _Text
        End Get
    End Property

    Public ReadOnly Property CompanyPrefixLength() As Integer
        Get
            Return _CompanyPrefixLength
        End Get
    End Property
    Public ReadOnly Property IndicatorDigit() As String
        Get
            Return _Text.Substring(0, 1)
        End Get
    End Property
    Public ReadOnly Property CompanyPrefix() As String
        Get
            Return _Text.Substring(1, _CompanyPrefixLength)
        End Get
    End Property
    Public ReadOnly Property ItemReference() As String
        Get
            ' With a prefix length of 7, the item reference is the 5 digits at positions 8 to 12,
            ' between the prefix and the check digit.
            Return _Text.Substring(_CompanyPrefixLength + 1, 12 - _CompanyPrefixLength)
        End Get
    End Property
    Public ReadOnly Property CheckDigit() As String
        Get
            Return _Text.Substring(13, 1)
        End Get
    End Property

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim other As GTIN = TryCast(obj, GTIN)
        ' Two GTINs with the same digits but different prefix lengths are not equal.
        Return other IsNot Nothing AndAlso Equals(Text, other.Text) AndAlso _CompanyPrefixLength = other._CompanyPrefixLength
    End Function
    Public Overrides Function GetHashCode() As Integer
        ' Hashing only the text keeps equal objects on equal hashes, because equality already
        ' requires equal text.
        Return _Text.GetHashCode()
    End Function
    Public Overrides Function ToString() As String
        Return _Text
    End Function

    ''' <summary>
    ''' Of the 13 digits, those in odd positions are weighted 3 and those in even positions 1. The
    ''' check digit is whatever raises the sum to the next multiple of 10. For "0629104150021" the sum
    ''' is 39 + 18 = 57, which rounds up to 60, giving '3'. A sum already divisible by 10 gives '0'.
    ''' </summary>
    Public Shared Function CalcCheckDigit(ByVal GTINBaseStr As String) As Char
        If GTINBaseStr.Length <> 13 Then
            Throw New ArgumentException
        End If
        Dim iCheckDigit As Integer
        Dim iCheckDigitFreeSum As Integer = 0
        For iCntr As Integer = 1 To 13
            ' The character code offset from '0' gives the digit value, which the constructor's
            ' digit check keeps in the range 0 to 9.
            Dim iIntDigit As Integer = AscW(GTINBaseStr.Chars(iCntr - 1)) - AscW("0"c)
            If (iCntr And 1) = 1 Then
                iIntDigit *= 3
            End If
            iCheckDigitFreeSum += iIntDigit
        Next
        ' Rounding up to next multiple of 10
        Dim iSum10 As Integer = ((iCheckDigitFreeSum + 9) \ 10) * 10
        ' A sum of 60 stays at 60 after rounding, so the difference and the check digit are 0.
        iCheckDigit = iSum10 - iCheckDigitFreeSum
        Return ChrW(AscW("0"c) + iCheckDigit)
    End Function
End Class
