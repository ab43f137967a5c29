Imports System.Globalization

''' <summary>
''' Conversions and checks used by the SSCC-96 tag.
''' </summary>
Public Module SystemUtils

    ''' <summary>
    ''' Throws unless the array holds exactly 72 bits (9 bytes).
    ''' </summary>
    Public Sub CheckFor72Bits(ByVal Bytes As Byte())
        If Bytes.Length * 8 <> 72 Then
            Throw New ArgumentException("A 72-bit (9 byte) array is expected.", "Bytes")
        End If
    End Sub

    <CLSCompliant(False)> _
    Public Function TextToULong(ByVal Text As String) As ULong
        Return ULong.Parse(Text, CultureInfo.InvariantCulture)
    End Function

    Public Function TextToByte(ByVal Text As String) As Byte
        Return Byte.Parse(Text, CultureInfo.InvariantCulture)
    End Function

End Module

''' <summary>
''' Converts between a GTIN-14 and the UPC-A inside it.
''' </summary>
Public Module DataConversion

    ''' <summary>
    ''' The 12-digit UPC-A inside a GTIN-14 (indicator digit, pad zero, UPC-A), cut as SGTIN96.UPCString
    ''' cuts it: PadIndex is where the pad zero sits, DataLength the UPC-A digits before its check digit.
    ''' </summary>
    Public Function GetUPCFromGTIN14(ByVal GTIN14 As String, ByVal PadIndex As Integer, ByVal DataLength As Integer) As String
        Return GTIN14.Substring(PadIndex + 1, DataLength + 1)
    End Function

    ''' <summary>
    ''' The GTIN-14 of a 12-digit UPC-A: indicator digit and pad zero both 0.
    ''' </summary>
    Public Function GetGTIN14FromUPC(ByVal UPC As String) As String
        Return UPC.PadLeft(14, "0"c)
    End Function

End Module

''' <summary>
''' A value whose text does not have the expected format.
''' </summary>
Public Class InvalidFormatException
    Inherits ArgumentException

    Public Sub New(ByVal message As String, ByVal paramName As String)
        MyBase.New(message, paramName)
    End Sub

End Class

''' <summary>
''' Settings the label builders read.
''' </summary>
Public NotInheritable Class ApplicationSettings

    Private Shared ReadOnly _Instance As New ApplicationSettings

    Public Shared Function GetInstance() As ApplicationSettings
        Return _Instance
    End Function

    ''' <summary>
    ''' The printer prints labels inverted: the "invert label print" setting.
    ''' </summary>
    Public ReadOnly Property IsWindowsCEPrinter() As Boolean
        Get
            Return My.Settings.InvertLabel
        End Get
    End Property

End Class
