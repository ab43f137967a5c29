' Nested LabelJob holds the settings for one label print run: product, certificate data, issue
' date, a starting serial and a running offset. Copies, PageCount and IncludeHeader come from
' ResourceReader values in the constructor. Tag builds an SGTIN96 from the product's GTIN14 and
' CurrentSerial, picking one of two resource-read parameter sets by Format. AdvanceOffset moves
' the offset, so later reads of CurrentSerial and Tag give the next serial.
Option Strict On

Imports RFID_Label_Generator
Imports RFID_Defines
Imports PrintCodes
Imports App.Holders

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

#Region "Nested type: LabelJob"

    Private NotInheritable Class LabelJob

        Public Const BaseYear As Integer = 1949

        Public Format As LabelKind
        Public Product As DataTypes.ProductInfo
        Public CertInfo As DataTypes.CertOfCompInfo
        Public IssueDate As Date
        Public StartSerial As ULong
        Public Offset As Integer
        Public Copies As Integer
        Public ObsTime As Date
        Public ObsId As String
        Public PageCount As Integer
        Public IncludeHeader As Boolean

        ''' <summary>
        ''' Copies the caller's values. ObsTime and ObsId start as Nothing, so ObsIdMissing tests
        ''' against the unset state until a caller assigns ObsId.
        ''' </summary>
        Sub New(ByVal format As LabelKind, ByVal product As DataTypes.ProductInfo, ByVal certInfo As DataTypes.CertOfCompInfo, ByVal issueDate As Date, ByVal startSerial As ULong, ByVal offset As Integer)
            Me.Format = format
            Me.Product = product
            Me.CertInfo = certInfo
            Me.IssueDate = issueDate
            Me.StartSerial = startSerial
            Me.Offset = offset
            Copies = ResourceReader.ReadInt32(5712)
            ObsTime = Nothing
            ObsId = Nothing
            PageCount = ResourceReader.ReadInt32(5716)
            IncludeHeader = ResourceReader.ReadInt32(5720) <> 0
        End Sub

        Public ReadOnly Property DateCode() As String
            Get
                Dim offsetValue As Integer = IssueDate.Year - ResourceReader.ReadInt32(5672)
                ' Year offset, month and day are each formatted with the same resource-read format
                ' string and joined with no separator.
                Return offsetValue.ToString(StringResourceReader.ReadString(1755)) & IssueDate.Month.ToString(StringResourceReader.ReadString(1755)) & IssueDate.Day.ToString(StringResourceReader.ReadString(1755))
            End Get
        End Property

        Public ReadOnly Property CurrentSerial() As ULong
            Get
                ' CULng throws an OverflowException for a negative Offset. For example,
                ' StartSerial 1000 with Offset 5 gives 1005.
                Return StartSerial + CULng(Offset)
            End Get
        End Property

        Public ReadOnly Property Tag() As SGTIN96
            Get
                ' Format is compared by its integer value: Standard is 0 and Alternate is 1. Both
                ' branches use the same GTIN14 and serial and differ only in the resource-read
                ' arguments.
                If CInt(Format) = ResourceReader.ReadInt32(5676) Then
                    Return New SGTIN96(CByte(ResourceReader.ReadInt32(5680)), New GTIN(Product.GTIN14, ResourceReader.ReadInt32(5684), ResourceReader.ReadInt32(5688) <> 0), CurrentSerial)
                End If
                Return New SGTIN96(CByte(ResourceReader.ReadInt32(5692)), New GTIN(Product.GTIN14, ResourceReader.ReadInt32(5696), ResourceReader.ReadInt32(5700) <> 0), CurrentSerial)
            End Get
        End Property

        Public ReadOnly Property ObsIdMissing() As Boolean
            Get
                ' A missing ObsId maps to 1 and a set one to 0, and that flag is compared with a
                ' resource-read value.
                Return If(ObsId Is Nothing, 1, 0) = ResourceReader.ReadInt32(5704)
            End Get
        End Property

        Public Sub AdvanceOffset()
            ' The step is read again on each call, and each call shifts CurrentSerial and Tag by
            ' that step.
            Offset = Offset + ResourceReader.ReadInt32(5708)
        End Sub

    End Class

#End Region

#Region "Nested Types"

    Private Enum PrintMode
        Initial
        Middle
        Final
    End Enum

    Private Enum PrintState
        First
        Second
        Third
        Fourth
        Fifth
        Sixth
    End Enum

    Private Enum WizardStep
        Step0
        Step1
        Step2
        Step3
        Step4
        Step5
    End Enum

    Private Enum LabelKind
        Standard
        Alternate
    End Enum

#End Region

End Class
