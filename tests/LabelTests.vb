' ZPL the label builders send to the printer, for a product whose GTIN-14 carries the company's own
' prefix (0016337), tagged as the program tags it (filter 3, 7-digit prefix).
' Tag hex worked by hand from the SGTIN-96 layout: 30 | 3 | 5 | 16337 (24 bits) | 1 (20 bits) | serial (38 bits).
Public Class LabelTests
    Private Const Hex1234567 As String = "307400FF440000400012D687"
    Private Const Hex123456 As String = "307400FF440000400001E240"

    Private Shared Function Product() As DataTypes.ProductInfo
        Return New DataTypes.ProductInfo With {.GTIN14 = "00016337000019", .ProductId = "RT-1001", .Description = "Baby Gate", .MaxPerPallet = 48}
    End Function

    Private Shared Function Tag(ByVal product As DataTypes.ProductInfo, ByVal serial As ULong) As SGTIN96
        Return New SGTIN96(DataTypes.EPCSGTIN96FilterValue, New GTIN(product.GTIN14, DataTypes.PelvaTixEPCCompanyPrefixLength), serial)
    End Function

    Private Shared Function Cert() As DataTypes.CertOfCompInfo
        Return New DataTypes.CertOfCompInfo With {.CompliesWith = "16 CFR 1239", .Manufacturer = "Acme Mfg", .CertIssuedBy = "Lab Inc", .Contact = "J. Doe", .TestedBy = "T. Lab"}
    End Function

    Private Shared Sub AssertInOrder(ByVal text As String, ByVal ParamArray parts As String())
        Dim at As Integer = 0
        For Each part As String In parts
            Dim found As Integer = text.IndexOf(part, at, StringComparison.Ordinal)
            Assert.True(found >= 0, part & " missing or out of order in " & text)
            at = found + part.Length
        Next
    End Sub

    <Fact>
    Public Sub ProductLabelCarriesTheTagAsAGS1128Barcode()
        Dim p As DataTypes.ProductInfo = Product()
        Dim zpl As String = LabelCreator.BuildProductLabelFormat(p, "1240305", Tag(p, 1234567UL))
        Assert.StartsWith("^XA^PW562^LL320^LH0,0", zpl)
        ' FNC1, AI 01 + GTIN-14, AI 21 + serial; the odd last digit goes in subset B
        AssertInOrder(zpl, "^FDRT-1001^FS", "^FD1240305^FS", "^FDBaby Gate^FS", "^BCN,60,N,N,N^FD>;>8010001633700001921123456>67^FS",
                      "^FD016337000019^FS", "^FD" & Hex1234567, "^XZ")
        p.InvertLabel = True
        Assert.StartsWith("^XA^PW700^LL320", LabelCreator.BuildProductLabelFormat(p, "1240305", Tag(p, 1234567UL)))
    End Sub

    <Fact>
    Public Sub PalletLabelShowsTheQuantity()
        Dim p As DataTypes.ProductInfo = Product()
        Dim zpl As String = LabelCreator.BuildPalletLabelFormat(p, Tag(p, 123456UL), 48)
        Assert.StartsWith("^XA^PW562^LL320", zpl)
        AssertInOrder(zpl, "^FDQTY: 48^FS", "^FDRT-1001^FS", "^FDBaby Gate^FS", "^FD" & Hex123456 & "^FS",
                      "^FD>;>8010001633700001921123456^FS", "^XZ")
    End Sub

    <Fact>
    Public Sub CertificateOfComplianceRows()
        Dim p As DataTypes.ProductInfo = Product()
        Dim zpl As String = LabelCreator.BuildCertOfCompLabel(p, New Date(2024, 3, 5), Tag(p, 1234567UL), Cert())
        AssertInOrder(zpl, "^FDBaby Gate", "^FDRT-1001", "^FD16 CFR 1239", "^FDAcme Mfg", "^FDLab Inc", "^FDJ. Doe",
                      "^FDT. Lab", "^FD" & Hex1234567, "^FD016337000019", "^FD" & Hex1234567 & "^XZ")
        ' the title's \& line break is not taken for a hex escape
        Assert.Contains("^FH_^CI28^FDCHILDREN'S PRODUCT CERTIFICATE / \&CERTIFICAT", zpl)
        ' row 4 (Manufacturer, font 17, 40 dots high, from y 184): title box 200 wide, text box 334 wide, text 4 dots in
        Assert.Contains("^FS^FO20,184^GB200,40,2^FS^FO24,188^A0N,17,17^FB192,2,0,R,0^FH\^CI28^FDManufacturer / Fabricant:" &
                        "^FS^FO218,184^GB334,40,2^FS^FO222,188^A0N,17,17^FB326,2,0,L,0^FH\^CI28^FDAcme Mfg", zpl)
        ' row 9 (Place of Manufacture, y 358): nothing fills MfrLocation, so its box stays empty before row 10 at y 392
        Assert.Contains("^FDPlace of Manufacture / Lieu de fabrication:^FS^FO218,358^GB334,36,2^FS^FO20,392^GB200,36,2", zpl)
        Assert.Null(LabelCreator.BuildCertOfCompLabel(p, New Date(2024, 3, 5), Tag(p, 1234567UL), Nothing))
    End Sub

    <Fact>
    Public Sub CertificateRecallsTheStoredLogoTheLogoCommandNames()
        Dim p As DataTypes.ProductInfo = Product()
        Dim logo As String = LabelCreator.GetPegDorbeviaLogoDGCmd().Split(" "c)(0)
        Assert.Equal("E:IMR320R.ZPL", logo)
        Assert.Contains("^PW562^FO88,300^IM" & logo & "^FS", LabelCreator.BuildCertOfCompLabel(p, Date.Today, Tag(p, 1UL), Cert()))
        p.InvertLabel = True
        Assert.Contains("^PW700^FO1,1^IM" & logo & "^FS", LabelCreator.BuildCertOfCompLabel(p, Date.Today, Tag(p, 1UL), Cert()))
        Assert.StartsWith("E:EPCRC.ZPL ", LabelCreator.GetEPCLogoLogoDGCmd())
    End Sub
End Class
