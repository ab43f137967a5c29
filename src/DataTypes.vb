''' <summary>
''' Holds plain data classes for products, delivery documents, per-line production status, RFID tag
''' reads and certificate details, plus the constants used for SGTIN-96 and SSCC-96 encoding. Most
''' classes are field bags; their copy constructors copy field by field so the new object's nested
''' objects are not shared with the source. ProductionStatusInfo is the only one with behaviour: the
''' caller bumps its counters, resets it for a new pallet or a new run date, and it recomputes a
''' base serial number from the line number and run date. Conversions between GTIN-14 and UPC go
''' through DataConversion, and GTIN values are built with the company prefix length constant.
''' </summary>
Public Module DataTypes

  Public Class ProductInfo
    Public GTIN14 As String = Nothing
    Public ProductId As String = Nothing
    Public Description As String = Nothing
    Public InvertLabel As Boolean = False
    Public MaxPerPallet As Integer
    Public RFIDEnabled As Boolean

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Copies every field. Product must not be Nothing, or this throws NullReferenceException.
    ''' </summary>
    Public Sub New(ByVal Product As ProductInfo)
      Me.GTIN14 = Product.GTIN14
      Me.ProductId = Product.ProductId
      Me.Description = Product.Description
      Me.InvertLabel = Product.InvertLabel
      Me.MaxPerPallet = Product.MaxPerPallet
      Me.RFIDEnabled = Product.RFIDEnabled
    End Sub

    Public ReadOnly Property UPC() As String
      Get
        Return DataConversion.GetUPCFromGTIN14(Me.GTIN14, 1, 11)
      End Get
    End Property

    ''' <summary>
    ''' Equality is field by field, and the three strings compare case-insensitively. A GTIN14 of
    ''' "abc" equals "ABC", and two Nothing strings count as equal.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      Dim Product As ProductInfo = TryCast(obj, DataTypes.ProductInfo)
      If Product Is Nothing Then
        Return False
      End If
      Return (String.Equals(Me.GTIN14, Product.GTIN14, StringComparison.InvariantCultureIgnoreCase) = True) _
        AndAlso (String.Equals(Me.ProductId, Product.ProductId, StringComparison.InvariantCultureIgnoreCase) = True) _
        AndAlso (String.Equals(Me.Description, Product.Description, StringComparison.InvariantCultureIgnoreCase) = True) _
        AndAlso Me.InvertLabel = Product.InvertLabel _
        AndAlso Me.MaxPerPallet = Product.MaxPerPallet _
        AndAlso Me.RFIDEnabled = Product.RFIDEnabled
    End Function

  End Class

  Public Class DeliveryDocument
    Public DocNum As String
    ''' <summary>
    ''' Delivery and Items are created empty, so a new document never has Nothing in these fields.
    ''' </summary>
    Public Delivery As New DeliveryInfo
    Public Items As New List(Of DeliveryItem)

    Public Sub New()
    End Sub

    Public Sub New(ByVal DocNum As String)
      Me.DocNum = DocNum
    End Sub

  End Class

  Public Class DeliveryInfo
    Public ShipTo As New ShipToInfo()
    Public Carrier As New CarrierInfo()
    Public Type As String

    Sub New()
    End Sub

    ''' <summary>
    ''' Makes new ShipToInfo and CarrierInfo copies, so later edits to the caller's objects do not
    ''' reach this delivery. Both arguments must not be Nothing.
    ''' </summary>
    Sub New(ByVal ShipTo As ShipToInfo, ByVal Carrier As CarrierInfo, ByVal Type As String)
      Me.ShipTo = New ShipToInfo(ShipTo)
      Me.Carrier = New CarrierInfo(Carrier)
      Me.Type = Type
    End Sub

  End Class

  Public Class ShipToInfo
    Public Name As String
    Public Address As String
    Public City As String
    Public State As String
    Public Zip As String
    Public DC As String

    Sub New()
    End Sub

    Sub New(ByVal ShipTo As ShipToInfo)
      Me.Name = ShipTo.Name
      Me.Address = ShipTo.Address
      Me.City = ShipTo.City
      Me.State = ShipTo.State
      Me.Zip = ShipTo.Zip
      Me.DC = ShipTo.DC
    End Sub

  End Class

  Public Class CarrierInfo
    Public Name As String

    Sub New()
    End Sub

    Sub New(ByVal Carrier As CarrierInfo)
      Me.Name = Carrier.Name
    End Sub

  End Class

  Public Class DeliveryItem
    Public Id As String
    Public ProductId As String
    Public Description As String
    ''' <summary>
    ''' ExpQty is the expected quantity and ActQty the actual one. SAPConfirmedQty is what
    ''' IsComplete checks.
    ''' </summary>
    Public ExpQty, ActQty, SAPConfirmedQty, UpdatedActQty As Integer
    Public LoadNumber As String
    Public Dept, CPO, SKU, PO, EAN As String
    Public GTINValue As GTIN
    Public IsRFIDEnabled As Boolean
    ''' <summary>
    ''' Has no initializer, so it stays Nothing until a caller assigns a queue.
    ''' </summary>
    Public SSCC96Queue As Queue(Of SSCC96)

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Completion is judged against SAPConfirmedQty, not ActQty. An item with ActQty equal to
    ''' ExpQty but a lower confirmed quantity is still incomplete.
    ''' </summary>
    Public ReadOnly Property IsComplete() As Boolean
      Get
        Return (Me.SAPConfirmedQty = Me.ExpQty)
      End Get
    End Property

    ''' <summary>
    ''' Can go negative when more were counted than expected. For example, ExpQty 10 and ActQty 12
    ''' give -2.
    ''' </summary>
    Public ReadOnly Property TBDQty() As Integer
      Get
        Return Me.ExpQty - Me.ActQty
      End Get
    End Property

  End Class

  Public Class ShippingProduct
    Public SGTIN96Value As SGTIN96
    Public SSCC96Value As SSCC96

    Sub New()
    End Sub

    Sub New(ByVal SGTIN96Value As SGTIN96, ByVal SSCC96Value As SSCC96)
      Me.SGTIN96Value = SGTIN96Value
      Me.SSCC96Value = SSCC96Value
    End Sub

  End Class

  ''' <summary>
  ''' Filter and partition values and the company prefix for the SGTIN-96 and SSCC-96 encodings. In
  ''' this file only the prefix length is referenced, when ProductionStatusInfo builds its GTIN.
  ''' </summary>
  Public Const EPCSGTIN96FilterValue As Byte = 3
  Public Const EPCSGTIN96PartitionValue As Byte = 5
  Public Const EPCSSCC96FilterValue As Byte = 2
  Public Const EPCSSCC96PartitionValue As Byte = 5
  Public Const PelvaTixEPCCompanyPrefixLength As Integer = 7
  Public Const PelvaTixEPCCompanyPrefix As ULong = 16337UL

  Public Class ProductionStatusInfo
    Private Const ReferenceConstant As Integer = &H79D

    Private _LineNum As Integer
    Private _Product As ProductInfo
    Private _GTINValue As GTIN
    Private _RunDate As Date
    Private _ProductLabelCount As Integer
    Private _PalletLabelCount As Integer
    Private _ProductionCount As Integer
    Private _PalletId As String
    Private _PalletCount As Integer
    Private _BaseSerialNumber As UInt64

    ''' <summary>
    ''' Starts a fresh run for today with all counters at zero and no pallet id. It keeps a
    ''' reference to Product rather than copying it, and Product.GTIN14 must be set for the GTIN to
    ''' be built.
    ''' </summary>
    Public Sub New(ByVal LineNum As Integer, _
                   ByVal Product As ProductInfo)
      Me._LineNum = LineNum
      Me._Product = Product
      Me._GTINValue = New GTIN(Me._Product.GTIN14, PelvaTixEPCCompanyPrefixLength)
      Me._RunDate = Date.Today
      Me._ProductLabelCount = 0
      Me._PalletLabelCount = 0
      Me._ProductionCount = 0
      Me._PalletId = Nothing
      Me._PalletCount = 0
      UpdateBaseSerialNumber()
    End Sub

    ''' <summary>
    ''' Restores a previously saved status. The base serial number is not passed in; it is
    ''' recomputed from LineNum and RunDate.
    ''' </summary>
    Public Sub New(ByVal LineNum As Integer, _
                   ByVal Product As ProductInfo, _
                   ByVal RunDate As Date, _
                   ByVal ProductLabelCount As Integer, _
                   ByVal PalletLabelCount As Integer, _
                   ByVal ProductionCount As Integer, _
                   ByVal PalletId As String, _
                   ByVal PalletCount As Integer)
      Me._LineNum = LineNum
      Me._Product = Product
      Me._GTINValue = New GTIN(Me._Product.GTIN14, PelvaTixEPCCompanyPrefixLength)
      Me._RunDate = RunDate
      Me._ProductLabelCount = ProductLabelCount
      Me._PalletLabelCount = PalletLabelCount
      Me._ProductionCount = ProductionCount
      Me._PalletId = PalletId
      Me._PalletCount = PalletCount
      UpdateBaseSerialNumber()
    End Sub

    Public ReadOnly Property LineNum() As Integer
      Get
        Return Me._LineNum
      End Get
    End Property

    Public ReadOnly Property Product() As ProductInfo
      Get
        Return Me._Product
      End Get
    End Property

    Public ReadOnly Property GTINValue() As GTIN
      Get
        Return Me._GTINValue
      End Get
    End Property

    Public ReadOnly Property RunDate() As Date
      Get
        Return Me._RunDate
      End Get
    End Property

    Public ReadOnly Property ProductLabelCount() As Integer
      Get
        Return Me._ProductLabelCount
      End Get
    End Property

    Public ReadOnly Property PalletLabelCount() As Integer
      Get
        Return Me._PalletLabelCount
      End Get
    End Property

    Public ReadOnly Property ProductionCount() As Integer
      Get
        Return Me._ProductionCount
      End Get
    End Property

    Public ReadOnly Property PalletId() As String
      Get
        Return Me._PalletId
      End Get
    End Property

    Public ReadOnly Property PalletCount() As Integer
      Get
        Return Me._PalletCount
      End Get
    End Property

    ''' <summary>
    ''' Full once PalletCount reaches or passes MaxPerPallet. If MaxPerPallet is 0, a new pallet
    ''' already counts as full.
    ''' </summary>
    Public ReadOnly Property PalletIsFull() As Boolean
      Get
        Return (Me._PalletCount < Me._Product.MaxPerPallet) = False
      End Get
    End Property

    ''' <summary>
    ''' Subtracts 1900 from the year and pads to at least two digits, so any year from 2000 on gives
    ''' three digits (2000 gives "100"). Two-digit month and day follow.
    ''' </summary>
    Public ReadOnly Property DateCode() As String
      Get
        Dim JulianDate As Integer = Me._RunDate.Year - 1900
        Return JulianDate.ToString("00") + Me._RunDate.Month.ToString("00") + Me._RunDate.Day.ToString("00")
      End Get
    End Property

    ''' <summary>
    ''' True whenever RunDate differs from today, including a future date. Callers use
    ''' ResetForNewRunDate to roll over.
    ''' </summary>
    Public ReadOnly Property IsOld() As Boolean
      Get
        Return (Me._RunDate = Date.Today) = False
      End Get
    End Property

    Public ReadOnly Property BaseSerialNumber() As UInt64
      Get
        Return Me._BaseSerialNumber
      End Get
    End Property

    ''' <summary>
    ''' Wraps at 2000: a count of 2000 becomes 0 and then 1. Values therefore run from 1 to 2000 and
    ''' repeat.
    ''' </summary>
    Public Sub IncrementProductLabelCount()
      If (Me._ProductLabelCount >= 2000) Then
        Me._ProductLabelCount = 0
      End If
      Me._ProductLabelCount += 1
    End Sub

    Public Sub IncrementProductionCount()
      Me._ProductionCount += 1
    End Sub

    Public Sub IncrementPalletCount()
      Me._PalletCount += 1
    End Sub

    ''' <summary>
    ''' The id has minute resolution, so two resets within the same minute produce the same
    ''' PalletId. PalletLabelCount is left unchanged here.
    ''' </summary>
    Public Sub ResetForNewPallet()
      Me._PalletId = "PL" + Date.Now.ToString("yyMMddHHmm")
      Me._PalletCount = 0
    End Sub

    ''' <summary>
    ''' Moves the run to today and clears the per-day counters. It must recompute the base serial
    ''' number, which depends on RunDate. Pallet id and pallet count carry over.
    ''' </summary>
    Public Sub ResetForNewRunDate()
      Me._RunDate = Date.Today
      Me._ProductLabelCount = 0
      Me._ProductionCount = 0
      UpdateBaseSerialNumber()
    End Sub

    ''' <summary>
    ''' Sum of three parts: LineNum times ReferenceConstant, the two-digit year times 1000, and
    ''' DayOfYear times &amp;HD4. For example, with LineNum 0 and year 2024, day 1 gives 24000 + 212
    ''' = 24212. Only the constructors and ResetForNewRunDate call this.
    ''' </summary>
    Private Sub UpdateBaseSerialNumber()
      Me._BaseSerialNumber = (CULng(Me._LineNum) * CULng(ReferenceConstant)) _
                           + (CULng(Me._RunDate.Year Mod 100) * 1000UL) _
                           + (CULng(Me._RunDate.DayOfYear) * &HD4UL)
    End Sub

    ''' <summary>
    ''' The shared Object.Equals is used for the Product and GTIN comparisons, so two Nothing values
    ''' count as equal. The base serial number is skipped because it follows from LineNum and
    ''' RunDate, which are compared.
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
      Dim Status As ProductionStatusInfo = TryCast(obj, ProductionStatusInfo)
      If Status Is Nothing Then
        Return False
      End If
      Return (Me._LineNum = Status._LineNum) _
             AndAlso (ProductInfo.Equals(Me._Product, Status._Product)) _
             AndAlso (GTIN.Equals(Me._GTINValue, Status._GTINValue)) _
             AndAlso Me._RunDate = Status._RunDate _
             AndAlso Me._ProductLabelCount = Status._ProductLabelCount _
             AndAlso Me._PalletLabelCount = Status._PalletLabelCount _
             AndAlso Me._ProductionCount = Status._ProductionCount _
             AndAlso (String.Equals(Me._PalletId, Status._PalletId, StringComparison.InvariantCultureIgnoreCase) = True) _
             AndAlso Me._PalletCount = Status._PalletCount
    End Function

  End Class

  Public Class TagStatusInfo
    Public SGTIN96Value As SGTIN96
    Public ReaderId As String
    Public TimeStamp As Date

    Public Sub New()
    End Sub

    ''' <summary>
    ''' SGTIN96Value must be assigned before this is read, because the GTIN-14 is rebuilt from its
    ''' UPC string.
    ''' </summary>
    Public ReadOnly Property GTIN14() As String
      Get
        Return DataConversion.GetGTIN14FromUPC(SGTIN96Value.UPCString)
      End Get
    End Property

  End Class

  Public Class CertOfCompInfo
    Public CompliesWith As String
    Public Manufacturer As String
    Public Contact As String
    Public CertIssuedBy As String
    Public TestedBy As String
    Public MfrLocation As String
    Public DateTested As Date
    Public Const DATE_TESTED_STRING_FORMAT As String = "MMMM d, yyyy"

    Public ReadOnly Property DateTestedAsString() As String
      Get
        ' Nothing for a Date is Date.MinValue, so an unset DateTested returns an empty string. A
        ' set date returns a full month name, which depends on the current culture.
        If (Me.DateTested > Nothing) Then
          Return Me.DateTested.ToString(DATE_TESTED_STRING_FORMAT)
        End If
        Return ""
      End Get
    End Property

  End Class

End Module
