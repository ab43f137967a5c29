' Drives the product-selection, quantity-entry and printing steps of a label-printing wizard on
' the main form. PopulateProductList fills the product list view in the same order as _products,
' so LeaveSelectProductStep can map a selected row index straight back to a product and then load
' its certificate and production status. EnterQuantitiesStep turns that state into two label jobs
' and shows the tag ID range each quantity would cover, and EnterPrintStep sets up the progress
' bars from the same quantities. The steps share the selected product, certificate, production
' status, label jobs, quantities and _printMode fields, so they must run in wizard order.
Imports App.Holders
Imports DataTypes

Partial Public Class MainForm
    Inherits System.Windows.Forms.Form

    Private Sub PopulateProductList()

        ' load product list

        _products = DBUtils.GetProductInfo(_dbManager)

        ' Starting index for the selection; the loop overwrites it only when a previously chosen
        ' product is found again.
        Dim selectedIndex As Integer = ResourceReader.ReadInt32(5212)

        lsvProducts.Items.Clear()
        ' fill list view

        Dim item As ProductInfo
        For Each item In _products
            ' Rows are added in _products order, which is what lets LeaveSelectProductStep use a
            ' row index as an index into _products.
            lsvProducts.Items.Add(New ListViewItem(New String() {item.ProductId, item.Description}))
            If Not _selectedProduct Is Nothing Then
                ' The third String.Compare argument is the ignoreCase flag. If several products
                ' match, the last one found wins, because each match overwrites selectedIndex.
                If String.Compare(item.ProductId, _selectedProduct.ProductId, ResourceReader.ReadInt32(5228) <> 0) = ResourceReader.ReadInt32(5232) Then
                    selectedIndex = lsvProducts.Items.Count - ResourceReader.ReadInt32(5236)
                End If
            End If
        Next

        ' Only an index at or above the stored threshold is selected, so when no previous product
        ' matched, the starting value decides whether anything is selected.
        If selectedIndex >= ResourceReader.ReadInt32(5240) Then
            lsvProducts.Items(selectedIndex).Selected = ResourceReader.ReadInt32(5244) <> 0
        End If
        SetControlStates()

    End Sub
    Private Function LoadProductionStatus(ByVal product As ProductInfo) As ProductionStatusInfo
        ' Looks up the status record by production location and GTIN-14. An existing record is
        ' updated only when CanStartProduction allows it and is otherwise returned as it was read.
        ' A missing record is created by the insert.
        Dim resultInfo = DBUtils.GetProductionStatus(_dbManager, UserSettings.GetProductionLocation, product.GTIN14)
        If Not resultInfo Is Nothing Then
            If DBUtils.CanStartProduction(resultInfo) Then
                DBUtils.UpdateProductionStatus(resultInfo)
            End If
        Else
            resultInfo = DBUtils.InsertProductionStatus(UserSettings.GetProductionLocation, product)
        End If
        Return resultInfo
    End Function

    Private Sub ResetPlaceholder()

    End Sub
    Private Sub LeaveSelectModeStep()
        Me.pnlSelectMode.Visible = ResourceReader.ReadInt32(5248) <> 0
    End Sub

    Private Sub EnterSelectProductStep()

        Me.pnlSelectProduct.Visible = ResourceReader.ReadInt32(5252) <> 0
        ' The list stays disabled while the database is not connected.
        Me.lsvProducts.Enabled = DBUtils.IsConnected(_dbManager)
        SetControlStates()
    End Sub

    Private Sub LeaveSelectProductStep()
        Me.pnlSelectProduct.Visible = ResourceReader.ReadInt32(5256) <> 0
        ' Only the first selected row is used. With no selection, all three fields are reset to
        ' Nothing, which later steps do not expect.
        If Me.lsvProducts.SelectedIndices.Count > ResourceReader.ReadInt32(5260) Then
            Dim index As Integer = Me.lsvProducts.SelectedIndices.Item(ResourceReader.ReadInt32(5264))
            _selectedProduct = _products.Item(index)
            ' The certificate comes from GetCompanyInfo, keyed by product ID.
            _selectedCertificate = DBUtils.GetCompanyInfo(_dbManager, _selectedProduct.ProductId)
            _productionStatus = LoadProductionStatus(_selectedProduct)
        Else
            _selectedProduct = Nothing
            _selectedCertificate = Nothing
            _productionStatus = Nothing
        End If

    End Sub

    Private Sub EnterQuantitiesStep()
        Me.pnlEnterQuantities.Visible = ResourceReader.ReadInt32(5268) <> 0
        ' This must run before UpdateTagIdRanges, which reads _productLabelJob, _palletLabelJob,
        ' _maxProductLabelQty and _maxPalletLabelQty.
        BuildLabelJobs()
        ' A product must already be chosen through LeaveSelectProductStep; with nothing selected
        ' these reads throw a NullReferenceException.
        Me.lblProductId.Text = _selectedProduct.ProductId
        Me.lblProductDescription.Text = _selectedProduct.Description
        Me.txtProductionLineNum.Text = UserSettings.GetProductionLocation.ToString()
        ' The pallet quantity fields are editable only when _printMode matches the stored mode
        ' value.
        Me.txtPrintedPalletQty.Enabled = CInt(_printMode) = ResourceReader.ReadInt32(5272)
        Me.txtPrintedPalletQty.Text = _selectedProduct.MaxPerPallet.ToString()
        Me.txtProductLabelQty.Enabled = ResourceReader.ReadInt32(5276) <> 0
        Me.txtProductLabelQty.Text = _productLabelQty.ToString()
        Me.txtPalletLabelQty.Enabled = CInt(_printMode) = ResourceReader.ReadInt32(5280)
        Me.txtPalletLabelQty.Text = _palletLabelQty.ToString()
        Me.txtProductLabelQty.Focus()
        UpdateTagIdRanges()
        SetControlStates()
    End Sub

    Private Sub BuildLabelJobs()
        ' Each job gets the run date and base serial number from the production status, plus a
        ' label count from that status with a stored offset added.
        _productLabelJob = New LabelJob(CType(ResourceReader.ReadInt32(5284), LabelKind), _selectedProduct, _selectedCertificate, _
            _productionStatus.RunDate, _productionStatus.BaseSerialNumber, _
            _productionStatus.PalletLabelCount + ResourceReader.ReadInt32(5288))
        _palletLabelJob = New LabelJob(CType(ResourceReader.ReadInt32(5292), LabelKind), _selectedProduct, _selectedCertificate, _
            _productionStatus.RunDate, _productionStatus.BaseSerialNumber, _
            _productionStatus.ProductLabelCount + ResourceReader.ReadInt32(5296))
        ' Room left in the current serial block: a stored limit minus CurrentSerial's remainder by
        ' a stored divisor. With a limit and divisor of 1000 and CurrentSerial 12345, this gives
        ' 1000 - 345 = 655. A zero divisor would raise DivideByZeroException.
        _maxProductLabelQty = ResourceReader.ReadInt32(5300) - CInt(_productLabelJob.CurrentSerial Mod CULng(ResourceReader.ReadInt32(5304)))
        _maxPalletLabelQty = ResourceReader.ReadInt32(5308) - CInt(_palletLabelJob.CurrentSerial Mod CULng(ResourceReader.ReadInt32(5312)))
    End Sub

    Private Sub UpdateTagIdRanges()
        Me.lblProductTagIdRange.Text = FormatTagIdRange(_productLabelJob, _productLabelQty, _maxProductLabelQty)
        Me.lblPalletTagIdRange.Text = FormatTagIdRange(_palletLabelJob, _palletLabelQty, _maxPalletLabelQty)
        SetControlStates()
    End Sub

    Private Function FormatTagIdRange(ByVal job As LabelJob, ByVal count As Integer, ByVal remaining As Integer) As String
        Dim lastSerial As Integer
        ' Cases are tested in order. Counts below the threshold show the remaining capacity, two
        ' specific counts give a fixed text or just the starting tag, and any other count falls
        ' through to a full range.
        Select Case count
            Case Is < ResourceReader.ReadInt32(5316)
                Return StringResourceReader.ReadString(27854) & remaining.ToString()
            Case ResourceReader.ReadInt32(5320)
                Return StringResourceReader.ReadString(27903)
            Case ResourceReader.ReadInt32(5324)
                Return job.Tag.ToString()
        End Select
        ' The last serial is the block remainder plus count, minus an offset. With remainder 345,
        ' count 10 and offset 1, this gives 354.
        lastSerial = CInt(job.CurrentSerial Mod CULng(ResourceReader.ReadInt32(5328))) + count - ResourceReader.ReadInt32(5332)
        Return job.Tag.ToString() & StringResourceReader.ReadString(27916) & lastSerial.ToString(StringResourceReader.ReadString(27927))
    End Function

    Private Sub EnterPrintStep()
        Me.pnlPrintLabels.Visible = ResourceReader.ReadInt32(5336) <> 0
        If CInt(_printMode) = ResourceReader.ReadInt32(5340) Then
            ' The & operator converts the integer quantity to text before appending the
            ' mode-specific caption.
            Me.lblPrintingProductLabels.Text = _productLabelQty & StringResourceReader.ReadString(27932)
        Else
            Me.lblPrintingProductLabels.Text = _productLabelQty & StringResourceReader.ReadString(27991)
        End If
        Me.pgbProductLabels.Minimum = ResourceReader.ReadInt32(5344)
        ' Each bar runs from a stored minimum up to its label quantity, so a progress update can
        ' step once per printed label.
        Me.pgbProductLabels.Maximum = _productLabelQty
        Me.pgbProductLabels.Value = ResourceReader.ReadInt32(5348)
        ' The pallet bar and caption are shown only in one print mode; in every other mode they
        ' are hidden.
        If CInt(_printMode) = ResourceReader.ReadInt32(5352) Then
            Me.lblPrintingPalletLabels.Visible = ResourceReader.ReadInt32(5356) <> 0
            Me.lblPrintingPalletLabels.Text = _palletLabelQty & StringResourceReader.ReadString(28082)
            Me.pgbPalletLabels.Visible = ResourceReader.ReadInt32(5360) <> 0
            Me.pgbPalletLabels.Minimum = ResourceReader.ReadInt32(5364)
            Me.pgbPalletLabels.Maximum = _palletLabelQty
            Me.pgbPalletLabels.Value = ResourceReader.ReadInt32(5368)
        Else
            Me.lblPrintingPalletLabels.Visible = ResourceReader.ReadInt32(5372) <> 0
            Me.pgbPalletLabels.Visible = ResourceReader.ReadInt32(5376) <> 0
        End If
        Me.btnStart.Enabled = ResourceReader.ReadInt32(5380) <> 0
        Me.btnPause.Enabled = ResourceReader.ReadInt32(5384) <> 0
        Me.btnCancelPrinting.Enabled = ResourceReader.ReadInt32(5388) <> 0
        SetControlStates()
        Me.btnStart.Focus()
    End Sub

End Class
