' Builds printer command strings, each wrapped in ^XA…^XZ, for three kinds of label: product,
' pallet and certificate of compliance. The product and pallet builders each fill one composite
' format string with String.Format. The certificate builder gathers ten row values and hands them
' to CertificateOfComplianceFormat, which draws a bordered two-column table by calling
' CertOfComplianceSubFormat once per cell. Orientation comes from a shared application setting
' read at call time; for product and certificate labels it is combined with the product's
' InvertLabel flag. Each public builder logs, beeps and returns Nothing on any exception.
Imports App.Holders

Public Class LabelCreator

    Private Const mlLabelWidth As Integer = 37  ' inches units
    Private Const miLabelDensity As Integer = 16    ' dpmm (16dpmm/400DPI)
    Private Const mLabelDataForCheckSum As Char = "U"c
    Private Const msProdLabelMfr As String = "Peg Dorbevia"
    Private Const miProdLabelMfrTextPointSize As Integer = 200
    Private Const miProdLabelMfrCharWidth As Integer = 32
    Private Const miProdLabelDateStampXStartPoint As Integer = 562
    Private Const miProdLabelDateStampDigitWidth As Integer = 8
    Private Const mLabelDataForDateCheck As Char = "0"c

    Private Const miCertOfCompWidth As Integer = 20   ' inches units
    Private Const msCertOfCompTitle1 As String = "CHILDREN'S PRODUCT CERTIFICATE / \&CERTIFICAT DES PRODUITS POUR ENFNTS"
    Private Const miPegDorbeviaLogoWidthIn As Integer = 25   ' inches units
    Private Const miPegDorbeviaLogoXOffsetIn As Integer = 88 ' offset from right, inches units
    Private Const miPegDorbeviaLogoYOffsetIn As Integer = 300 ' offset from top, in inches units
    Private Const miDefaultProductTitleWidth As Integer = 450
    Private Const miLargeTitleReduceWidth As Integer = 30
    Private Const miMediumTitleReduceWidth As Integer = 52
    Private Const mLabelDataForCertOfCompCheckSum As Char = "0"c

    Private Const miEPCLogoWidthIn As Integer = 1
    Private Const miEPCLogoXOffsetIn As Integer = 1
    Private Const miBarCodeYOffset As Integer = 9
    Private Const miMediumTextBarGap As Integer = 10
    Private Const miSmallTextBarGap As Integer = 10
    Private Const miBarCodeHeight As Integer = 16
    Private Const mReversedLabelDG As Char = "R"c

    Private Const miEPCLogoBWRatio As Integer = 6

    Private Const miEPCLogoBarCodeGap As Integer = 17

    Private Const mNormalLabelDG As Char = "L"c
    Private Const miEPCLogoXOffset As Integer = 5

    ''' <summary>
    ''' One font size per certificate row, index-aligned with msCertOfCompLineTitles and the row
    ''' values built in BuildCertOfCompLabel. The size also picks the row height: 16 gives 36 dots,
    ''' 17 gives 40, and anything else gives 44.
    ''' </summary>
    Private Shared ReadOnly miCertOfCompFontSizes() As Integer = New Integer() {20, 16, 17, 17, 16, 16, 16, 16, 16, 16}
    Private Shared ReadOnly msCertOfCompLineTitles() As String = New String() {"Product / Produit:", "Item No. / No d'article:", "Complies With / Conforme a:", "Manufacturer / Fabricant:", "Certificate Issued By / Certificat emis par:", "Contact / Contact:", "Date of Manufacture / Date de fabrication:", "Tested By / Teste par:", "Place of Manufacture / Lieu de fabrication:", "Code / Code:"}

    ''' <summary>
    ''' Placeholder map for the format below: {0} width, {1} length, {2} barcode data, {3} product
    ''' id, {4} date code, {5} description, {6} tag hex, {7} UPC.
    ''' </summary>
    Public Shared Function BuildProductLabelFormat(ByVal Product As DataTypes.ProductInfo, ByVal DateCode As String, ByVal SGTIN96Value As SGTIN96) As String
        Dim msProductWidth As String
        Dim msLabelHeight As String

        Try
            ' Default width...
            msProductWidth = "^PW562"
            msLabelHeight = "^LL320"

            ' Xor widens the label only when exactly one of the two flags is set. If both are
            ' true, the default ^PW562 stays. The length is 320 either way.
            If Product.InvertLabel Xor ApplicationSettings.GetInstance.IsWindowsCEPrinter Then ' Yes
                msProductWidth = "^PW700"    ' If inverted, the label width extends to the left edge of the label
                msLabelHeight = "^LL320"

            End If

            ' {0}{1} take the ^PW and ^LL commands chosen above. ^CI28 selects UTF-8 for every
            ' field that follows.
            Dim startLabel As String = "{0}{1}^LH0,0^CI28^MNY^MTT^MMT"
            Dim endLabel As String = ""
            ' The manufacturer constant is joined into the format text itself rather than passed
            ' as an argument, so it must never contain braces or String.Format will throw.
            Dim textLines As String = "^FO20,20^A0N,32,32^FD" & msProdLabelMfr & "^FS^FO20,60^A0N,28,28^FD{3}^FS^FO440,60^A0N,22,22^FD{4}^FS^FO20,100^A0N,22,22^FB450,2,0,L,0^FD{5}^FS"
            Dim barCodeLine As String = "^FO20,160^BY2,3,60^BCN,60,N,N,N^FD{2}^FS"
            Dim labelData As String = ""
            Dim DataEntryPoint As String = "^FO20,240^A0N,20,20^FD"
            Dim callValidationFunction As String = "^FS^FO300,240^A0N,20,20^FD"

            ' UPC and tag hex fill {7} and {6}, so a brace in either is printed as it is.
            labelData = String.Concat(DataEntryPoint, "{7}")
            labelData = String.Concat(labelData, String.Concat(callValidationFunction, "{6}"))

            Dim FormatString As String = String.Concat(New String() {"^XA", startLabel, endLabel, textLines, barCodeLine, labelData, "^XZ"})

            ' The argument order must match the placeholder numbers. A Nothing product or tag
            ' value throws here and is handled by the catch below.
            BuildProductLabelFormat = String.Format(FormatString, New Object() {msProductWidth, msLabelHeight, SGTIN96Value.FormatWithFNC1AsFD, Product.ProductId, DateCode, Product.Description, SGTIN96Value.HexString, Product.UPC})
        Catch Ex As Exception
            ' Callers receive Nothing rather than an exception, so they must check the result
            ' before sending it.
            DesktopApplication.WriteLog("Error in LabelCreator.BuildProductLabelFormat() = {0}", New Object() {Ex})
            BuildProductLabelFormat = Nothing
            Console.Beep()
        End Try

    End Function

    Public Shared Function BuildPalletLabelFormat(ByVal Product As DataTypes.ProductInfo, ByVal SGTIN96Value As SGTIN96, ByVal PrintedPalletQty As Integer) As String
        Dim msProductWidth As String
        Dim msLabelHeight As String

        Try
            ' Default width...
            msProductWidth = "^PW562"
            msLabelHeight = "^LL320"

            ' Unlike the product label, only the printer setting is consulted here, and it also
            ' lengthens the label to 480 dots.
            If ApplicationSettings.GetInstance.IsWindowsCEPrinter Then ' Yes
                msProductWidth = "^PW700"
                msLabelHeight = "^LL480"

            End If

            Dim startLabel As String = "{0}{1}^LH0,0^CI28^MNY^MTT^MMT"
            Dim mfrLine As String = "^FO20,20^A0N,36,36^FD" & msProdLabelMfr & "^FS"
            Dim textLines As String = "^FO20,70^A0N,28,28^FDQTY: {3}^FS^FO20,110^A0N,28,28^FD{4}^FS^FO20,150^A0N,24,24^FB520,2,0,L,0^FD{5}^FS^FO20,210^A0N,20,20^FD{6}^FS"
            ' Code 128 barcode at y=250, 60 dots tall, ending at 310 and so inside the default
            ' 320-dot length.
            Dim endLabel As String = "^FO20,250^BY2,3,60^BCN,60,N,N,N^FD{2}^FS"

            Dim FormatString As String = String.Concat(New String() {"^XA", startLabel, mfrLine, textLines, endLabel, "^XZ"})

            ' Pallet placeholders: {3} quantity, {4} product id, {5} description, {6} tag
            ' hex.
            BuildPalletLabelFormat = String.Format(FormatString, New Object() {msProductWidth, msLabelHeight, SGTIN96Value.FormatWithFNC1AsFD, PrintedPalletQty, Product.ProductId, Product.Description, SGTIN96Value.HexString})
        Catch Ex As Exception
            DesktopApplication.WriteLog("Error in LabelCreator.BuildPalletLabelFormat() = {0}", New Object() {Ex})
            BuildPalletLabelFormat = Nothing
            Console.Beep()
        End Try

    End Function

    ''' <summary>
    ''' Fixed command text naming a stored file on the printer's E: device.
    ''' </summary>
    Public Shared Function GetEPCLogoLogoDGCmd() As String
        Return "E:EPCRC.ZPL \&%"
    End Function


    Public Shared Function BuildCertOfCompLabel(ByVal Product As DataTypes.ProductInfo, ByVal MfrDate As Date, ByVal SGTIN96Value As SGTIN96, ByVal CertOfComp As DataTypes.CertOfCompInfo) As String
        Try
            ' The order must match msCertOfCompLineTitles and miCertOfCompFontSizes, one entry per
            ' row. A Nothing field on a trimmed value throws and yields Nothing. The date is
            ' written with slashes whatever the culture.
            Dim DescriptionLines() As String = New String() {Product.Description.Trim, Product.ProductId, CertOfComp.CompliesWith.Trim, CertOfComp.Manufacturer.Trim, CertOfComp.CertIssuedBy.Trim, CertOfComp.Contact.Trim, MfrDate.ToString("MM/dd/yyyy", Globalization.CultureInfo.InvariantCulture), CertOfComp.TestedBy.Trim, CertOfComp.MfrLocation, SGTIN96Value.HexString}
            ' Same Xor rule as the product label: inverted only when exactly one flag is set.
            Dim invert As Boolean = Product.InvertLabel Xor ApplicationSettings.GetInstance.IsWindowsCEPrinter

            ' The tag hex is passed as the ProductName argument, so it prints at 300,440 beside
            ' the UPC.
            Return CertificateOfComplianceFormat(invert, SGTIN96Value.FormatWithFNC1AsFD, DescriptionLines, Product.UPC, SGTIN96Value.HexString)
        Catch Ex As Exception
            DesktopApplication.WriteLog("Error in LabelCreator.BuildCertOfCompLabel() = {0}", New Object() {Ex})
            BuildCertOfCompLabel = Nothing
            Console.Beep()
        End Try

    End Function


    Public Shared Function GetPegDorbeviaLogoDGCmd() As String
        Return "E:IMR320R.ZPL \&%"
    End Function

    ''' <summary>
    ''' Returns a complete label. The header has the logo, outer border and two-line title. Then one
    ''' title cell and one value cell per row, then a footer line with the UPC and the last
    ''' argument. IBBCode is accepted but not placed in the output.
    ''' </summary>
    Private Shared Function CertificateOfComplianceFormat(ByVal Invert As Boolean, ByVal IBBCode As String, ByVal DescriptionLines() As String, ByVal ProductUPC As String, ByVal ProductName As String) As String
        Dim yOffset As Integer
        Dim defaultTitles As String
        Dim pegDorbeviaLogoXOffset As Integer
        Dim pegDorbeviaLogoYOffset As Integer
        Dim printWidth As String
        Dim upcLine As String
        Dim productNameLine As String
        Dim titleXOffset As Integer
        Dim textXOffset As Integer
        Dim lineHeight As Integer
        Dim idx As Integer
        Dim lineYOffset As Integer

        ' Non-inverted labels place the logo image from the constant offsets (88,300). Inverted
        ' ones put it at 1,1 on a wider 700-dot print width.
        If Invert = False Then
            printWidth = "^PW562"
            pegDorbeviaLogoXOffset = miPegDorbeviaLogoXOffsetIn
            pegDorbeviaLogoYOffset = miPegDorbeviaLogoYOffsetIn
        Else
            printWidth = "^PW700"
            pegDorbeviaLogoXOffset = 1
            pegDorbeviaLogoYOffset = 1
        End If

        ' Default to regular orientation (non-rotated labels)
        defaultTitles = ""
        defaultTitles = String.Concat(defaultTitles, "^XA")
        defaultTitles = String.Concat(defaultTitles, msProdLabelMfr)    ' Set the Mfr line...
        defaultTitles = String.Concat(defaultTitles, String.Concat("^LH0,0", printWidth))
        ' Recalls the stored image E:IMR320R.ZPL, the same file named by GetPegDorbeviaLogoDGCmd.
        defaultTitles = String.Concat(defaultTitles, String.Format("^FO{0},{1}^IME:IMR320R.ZPL^FS", pegDorbeviaLogoXOffset, pegDorbeviaLogoYOffset))
        defaultTitles = String.Concat(defaultTitles, "^LL480^MMT")
        defaultTitles = String.Concat(defaultTitles, String.Format("^FS^FO{0},{1}", 10, 10))
        ' The index order maps the arguments to ^GB552,460,2,B,0: a 552×460 box with a 2-dot black
        ' border at 10,10, ending at y=470 inside the 480-dot length.
        defaultTitles = String.Concat(defaultTitles, String.Format("^GB{3},{4},{0},{1},{2}", New Object() {"2", "B", "0", 552, 460}))
        defaultTitles = String.Concat(defaultTitles, String.Format("^FS^FO{0},{1}", 20, 20))
        ' Centers the title in a 450-dot block of up to two lines, so the \& in the title text
        ' splits it into two lines.
        defaultTitles = String.Concat(defaultTitles, String.Format("^A0N,{1},{1}^FB{0},{2},0,{3},0", New Object() {miDefaultProductTitleWidth, 24, 2, "C"c}))
        ' ^FH_ makes underscore the hex escape character in the following field data, so the
        ' title's \& line break stays a line break. ^CI28 selects UTF-8.
        defaultTitles = String.Concat(defaultTitles, String.Format("^FH{0}^CI{1}", "_"c, 28))
        defaultTitles = String.Concat(defaultTitles, String.Concat("^FD", msCertOfCompTitle1))

        ' Rows start at 70 and advance by their height minus 2. Trace: 70, 112, 146, 184, 222,
        ' then 256, 290, 324, 358, 392. The last 36-dot row ends at 428, above the footer at 440.
        yOffset = 70
        For idx = 0 To miCertOfCompFontSizes.Length - 1
            Select Case miCertOfCompFontSizes(idx)
                Case 16
                    lineHeight = 36
                Case 17
                    lineHeight = 40
                Case Else
                    lineHeight = 44
            End Select
            titleXOffset = 20
            ' The title cell spans 20 to 220 and the value cell spans 218 to 552. The 2-dot
            ' overlap makes adjacent borders share one line.
            textXOffset = 218
            lineYOffset = yOffset
            defaultTitles = String.Concat(defaultTitles, CertOfComplianceSubFormat(titleXOffset, lineYOffset, 200, lineHeight, miCertOfCompFontSizes(idx), 28, 2, "R"c, msCertOfCompLineTitles(idx)))
            defaultTitles = String.Concat(defaultTitles, CertOfComplianceSubFormat(textXOffset, lineYOffset, 334, lineHeight, miCertOfCompFontSizes(idx), 28, 2, "L"c, DescriptionLines(idx)))
            ' Subtracting 2 overlaps each row's top border with the previous row's bottom border.
            yOffset = yOffset + (lineHeight - 2)
        Next

        upcLine = "^FS^FO20,440^A0N,20,20^FD"
        productNameLine = "^FS^FO300,440^A0N,20,20^FD"
        defaultTitles = String.Concat(defaultTitles, String.Concat(upcLine, ProductUPC))
        defaultTitles = String.Concat(defaultTitles, String.Concat(productNameLine, ProductName))
        defaultTitles = String.Concat(defaultTitles, "^XZ")
        Return defaultTitles
    End Function

    ''' <summary>
    ''' Emits one cell: a 2-dot bordered box, then, if text is given, that text in a field block
    ''' inset by 4 dots on each side.
    ''' </summary>
    Private Shared Function CertOfComplianceSubFormat(ByVal xOffset As Integer, ByVal yOffset As Integer, ByVal fieldWidth As Integer, ByVal lineHeight As Integer, ByVal fontSize As Integer, ByVal characterSet As Integer, ByVal maxLines As Integer, ByVal justification As Char, ByVal text As String) As String
        Dim subFormat As String = ""
        subFormat = String.Concat(subFormat, String.Format("^FS^FO{0},{1}", xOffset, yOffset))
        subFormat = String.Concat(subFormat, String.Format("^GB{0},{1},{2}", fieldWidth, lineHeight, 2))
        ' When text is Nothing, only the empty box is drawn.
        If text IsNot Nothing Then
            ' Insetting 4 dots on each side leaves 8 dots less. Trace: title cells get 196 dots
            ' and value cells 326.
            Dim textWidth As Integer = fieldWidth - 8
            subFormat = String.Concat(subFormat, String.Format("^FS^FO{0},{1}", xOffset + 4, yOffset + 4))
            subFormat = String.Concat(subFormat, String.Format("^A0N,{1},{1}^FB{0},{2},0,{3},0", New Object() {textWidth, fontSize, maxLines, justification}))
            ' Within the cell text, a backslash starts a hex escape, so any backslash in row data
            ' is read as an escape rather than printed.
            subFormat = String.Concat(subFormat, String.Format("^FH{0}^CI{1}", "\"c, characterSet))
            subFormat = String.Concat(subFormat, String.Concat("^FD", text))
        End If
        Return subFormat
    End Function

End Class
