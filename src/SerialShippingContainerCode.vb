' Holds an 18-digit SSCC as validated text and splits it into extension digit, company prefix,
' serial number and check digit on request. The constructor checks the length and that the text is
' all digits. It then either verifies the supplied check digit or appends one computed by
' CalcCheckDigit, so _Text always ends with a matching check digit. The part properties slice
' _Text using the stored company prefix length.
Option Strict On

Public Class SerialShippingContainerCode
    'Extension digit, company prefix, serial number and check digit, 18 digits in total.
    'Company prefix and serial number are linked together. The longer one is, the shorter the other becomes.

    Private ReadOnly _Text As String
    ''' <summary>
    ''' Not checked here; the part properties need it between 0 and 16, since the extension digit,
    ''' prefix and serial together fill the first 17 characters.
    ''' </summary>
    Private ReadOnly _CompanyPrefixLength As Integer

    Public Sub New(ByVal Text As String, ByVal CompanyPrefixLength As Integer, Optional ByVal HasCheckDigit As Boolean = True)
        'When parsing from input, the check digit may be omitted, so we should accept SSCC code of both 17 and 18 digits.
        Dim NumOfDigits As Integer = Text.Length
        ' Counting the absent check digit lets one length test accept both 18-digit input and
        ' 17-digit input without it.
        If Not HasCheckDigit Then NumOfDigits += 1
        If 18 <> NumOfDigits Then Throw New ArgumentException("SSCC should be 18 chars long", "Text")
        If Text Like "*[!0-9]*" Then
            Throw New ArgumentException("SSCC should be consist of digits only", "Text")
        End If
        Dim newText As String = Nothing
        If HasCheckDigit Then
            newText = Text.PadLeft(18, "0"c)
            ' Only the first 17 characters feed the calculation, and the 18th must match its
            ' result.
            If CalcCheckDigit(newText.Substring(0, 17)) <> Text.Chars(17) Then
                Throw New ArgumentException("Check digit is not correct", "Text")
            End If
        Else
            newText = Text.PadLeft(17, "0"c)
            newText &= CalcCheckDigit(Text)
        End If

        _CompanyPrefixLength = CompanyPrefixLength

        _Text = newText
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

    Public ReadOnly Property ExtensionDigit() As String
        Get
            Return _Text.Substring(0, 1)
        End Get
    End Property

    Public ReadOnly Property CompanyPrefix() As String
        Get
            Return _Text.Substring(1, _CompanyPrefixLength)
        End Get
    End Property

    Public ReadOnly Property SerialNumber() As String
        Get
            ' Starts right after the prefix; with a prefix length of 7 it takes 9 characters from
            ' index 8, ending just before the check digit.
            Return _Text.Substring(_CompanyPrefixLength + 1, 16 - _CompanyPrefixLength)
        End Get
    End Property

    Public ReadOnly Property CheckDigit() As String
        Get
            Return _Text.Substring(17, 1)
        End Get
    End Property

    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        Dim o As SerialShippingContainerCode = TryCast(obj, SerialShippingContainerCode)
        If o Is Nothing Then Return False
        If Not String.Equals(Text, o.Text) Then Return False
        ' With equal text, serial numbers can differ only when prefix lengths differ, so this
        ' effectively also compares prefix lengths.
        If SerialNumber <> o.SerialNumber Then Return False
        Return True
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Hashing the text alone stays consistent with Equals, because equal objects always share
        ' the same text.
        Return _Text.GetHashCode()
    End Function

    Public Overrides Function ToString() As String
        Return _Text
    End Function

    Public Shared Function CalcCheckDigit(ByVal SSCCBaseStr As String) As Char
        If SSCCBaseStr.Length <> 17 Then Throw New ArgumentException
        Dim cCheckDigit As Integer
        Dim cSumIt As Integer
        Dim cCheckSum As Integer = 0
        Dim cTemp As Integer

        For nPos As Integer = 1 To 17
            cTemp = AscW(SSCCBaseStr.Chars(nPos - 1)) - 48
            ' Odd positions, counted from 1, are weighted by 3, while even positions count once.
            If ((nPos And 1) = 1) Then
                cTemp = cTemp * 3
            End If

            cCheckSum = cCheckSum + cTemp
        Next

        ' Rounds the sum up to a multiple of ten: a sum of 3 gives 10 and check digit 7, while a
        ' sum of 30 stays 30 and gives digit 0.
        cSumIt = (((cCheckSum + 9) \ 10) * 10)

        cCheckDigit = cSumIt - cCheckSum
        CalcCheckDigit = ChrW(48 + cCheckDigit)
    End Function
End Class
