''' <summary>
''' Each sync panel's Download All and Update, run by the panel's own timer as the buttons ask,
''' copying headquarters rows into the branch and logging each step on headquarters.
''' </summary>
Public Class PanelTests

    ''' <summary>Clicks the button and pumps messages until the panel's timer has run the process.</summary>
    Friend Shared Sub RunProcess(panel As SmartSyncControlBase, button As DevExpress.XtraEditors.SimpleButton)
        button.PerformClick()
        Dim deadline As DateTime = Now.AddSeconds(60)
        ' The button only asks for a run; the panel's own timer performs it, and
        ' ProcessTriggerMethod being Auto again marks the run as over. DoEvents lets that timer
        ' tick on this thread, for up to 60 seconds.
        Do While panel.ProcessTriggerMethod <> SmartSyncControl.ProcessTriggerMethodEnum.Auto AndAlso Now < deadline
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
        ' If the deadline passes first, the loop just ends and these checks fail instead. An empty
        ' log together with Success means the run had no error.
        Assert.Equal("", panel.ProcessLog.Text)
        Assert.Equal(SmartSyncControl.ProcessStatusEnum.Success, panel.ProcessStatus)
    End Sub

    Private Shared Function BranchHas(sTable As String, sKeyColumn As String, sID As String) As Boolean
        ' IDs go straight into the SQL text. NewID gives the prefix plus eight uppercase hex
        ' digits, so prefix A with 1B2C3D4E gives A1B2C3D4E. Returns True when any row matches.
        Return BranchTable(String.Format("Select 1 From {0} Where {1} = '{2}'", sTable, sKeyColumn, sID)).Rows.Count > 0
    End Function

    ''' <summary>
    ''' Download All copies a row edited long ago; then Update copies a row edited after that run
    ''' and leaves another old one behind. sInsert takes {0} the ID and {1} the edit date.
    ''' </summary>
    Private Shared Function AssertDownloadAllThenUpdate(panel As SmartSyncControlBase, btnDownloadAll As DevExpress.XtraEditors.SimpleButton,
                                                   btnUpdate As DevExpress.XtraEditors.SimpleButton, sInsert As String, sTable As String, sKeyColumn As String) As String
        ' sAll is inserted before Download All. sNew and sOld are inserted only after it, one with
        ' the current time and one with the old date.
        Dim sAll As String = NewID("A"), sNew As String = NewID("N"), sOld As String = NewID("O")
        HqExecute(String.Format(sInsert, sAll, "'2001-01-01'"))
        ' Download All copies sAll even though its edit date is old, so it does not filter by
        ' date.
        RunProcess(panel, btnDownloadAll)
        Assert.True(BranchHas(sTable, sKeyColumn, sAll))
        ' The pause puts sNew's edit time clearly after the Download All run, so Update treats it
        ' as edited since then.
        Threading.Thread.Sleep(1100)
        HqExecute(String.Format(sInsert, sNew, "GetDate()"))
        HqExecute(String.Format(sInsert, sOld, "'2001-01-01'"))
        RunProcess(panel, btnUpdate)
        Assert.True(BranchHas(sTable, sKeyColumn, sNew))
        ' sOld was never on the branch, yet Update still leaves it out, because Update goes by
        ' edit date rather than by what the branch lacks.
        Assert.False(BranchHas(sTable, sKeyColumn, sOld))
        Return sAll
    End Function

    <Fact>
    Public Sub StockPanelCopiesStockWithItsGroupsBarcodesAndFixedCost()
        Dim sSocketID As String = UseRegisteredSocket()
        Dim sBrand As String = NewID("B")
        ' The brand is inserted on its own and is only referenced by the stock row. The check
        ' after the run shows the stock panel copies it too.
        HqExecute(String.Format("Insert Into AcStockBrand (AcStockBrandID, AcStockBrandDesc) Values ('{0}', 'Brand')", sBrand))
        Using panel As New ics80010SyncSubCompStock
            ' Each ID gets one batch: a stock with fixed-cost costing, a barcode whose value is
            ' the stock ID, and a fixed cost row that has no EditDate column of its own.
            Dim sStock As String = AssertDownloadAllThenUpdate(panel, panel.btnDownloadAll, panel.btnUpdate,
                "Insert Into AcStockCompany (AcStockCompanyID, AcCompanyID, AcStockID, AcStockUOMID, StockDescription1, AcCostingMethodID, AcStockBrandID, StockCost, EditDate) Values ('{0}', 'HQ', '{0}', 'UNIT', 'Stock', 'FIXED COST', '" & sBrand & "', 7.5, {1})" & vbCrLf &
                "Insert Into AcStockBarcode (AcStockBarcodeID, AcCompanyID, AcStockID, AcStockUOMID, Barcode, EditDate) Values ('{0}', 'HQ', '{0}', 'UNIT', '{0}', {1})" & vbCrLf &
                "Insert Into AcStockFixedCostAs (AcStockFixedCostAsID, AcStockFixedCostAsDesc, AcCompanyID, AcStockID, AcStockUOMID, EffectiveDate, EffectiveStockCost) Values (NEWID(), 'Fixed', 'HQ', '{0}', 'UNIT', GetDate(), 7.5)",
                "AcStockCompany", "AcStockID")
            Assert.True(BranchHas("AcStockBrand", "AcStockBrandID", sBrand))
            Assert.True(BranchHas("AcStockBarcode", "Barcode", sStock))
            Assert.True(BranchHas("AcStockFixedCostAs", "AcStockID", sStock))
        End Using
        ' The stock panel's run also logs a StockBarcode step for this socket, and that step must
        ' report Success.
        Assert.Equal("Success", HqTable(String.Format("Select SyncStatus From AcClientSocketSubCompSyncAsProcessLog Where AcClientSocketSubCompID = '{0}' And AcClientSocketSubCompSyncID = 'StockBarcode'", sSocketID)).Rows(0)(0))
    End Sub

    ''' <summary>
    ''' The wizard's copy options: a new stock takes only the cost and prices chosen for new stocks
    ''' (0 for the rest), a held stock changes only those chosen for changes.
    ''' </summary>
    <Fact>
    Public Sub StockPanelCopiesOnlyTheCostAndPricesTheCopyOptionsChoose()
        UseRegisteredSocket()
        ' New stocks take cost and Price1, and changed stocks take Price2. Every option left unset
        ' reads as N, as SettingsTests shows.
        SmartClientEmbeddedDB.Instance.WritePropertySubCompSyncStockSetting(New AcSubCompSyncStockSetting With {
            .CopyIfNewStockCost = "Y", .CopyIfNewStockPrice1 = "Y", .CopyIfChangeStockPrice2 = "Y"})
        SmartClientEmbeddedDB.Instance.RefreshProperty()
        Dim sStock As String = NewID("S")
        HqExecute(String.Format("Insert Into AcStockCompany (AcStockCompanyID, AcCompanyID, AcStockID, AcStockUOMID, StockCost, StockPrice1, StockPrice2, EditDate) Values ('{0}', 'HQ', '{0}', 'UNIT', 5, 6, 7, '2001-01-01')", sStock))
        ' Re-reads the branch row on each call, as Decimals so they compare with the D literals.
        Dim branchAmounts = Function() BranchTable(String.Format("Select StockCost, StockPrice1, StockPrice2 From AcStockCompany Where AcStockID = '{0}'", sStock)).Rows(0).ItemArray.Select(Function(v) CDec(v)).ToArray()
        Using panel As New ics80010SyncSubCompStock
            RunProcess(panel, panel.btnDownloadAll)
            ' For the new stock, cost 5 and Price1 6 are copied, and Price2 arrives as 0 because
            ' it is not chosen for new stocks.
            Assert.Equal({5D, 6D, 0D}, branchAmounts())
            Threading.Thread.Sleep(1100)
            ' The pause puts this edit after the Download All run, so Update sees all three
            ' amounts as changed.
            HqExecute(String.Format("Update AcStockCompany Set StockCost = 15, StockPrice1 = 16, StockPrice2 = 17, EditDate = GetDate() Where AcStockID = '{0}'", sStock))
            RunProcess(panel, panel.btnUpdate)
        End Using
        ' Only Price2 follows the change to 17. Cost stays 5 and Price1 stays 6 because only
        ' Price2 is chosen for changes.
        Assert.Equal({5D, 6D, 17D}, branchAmounts())
    End Sub

    <Fact>
    Public Sub CustomerPanelCopiesCustomersAndTheirLists()
        UseRegisteredSocket()
        Dim sArea As String = NewID("R")
        ' Each inserted customer references this area, and its arrival on the branch shows the
        ' customer panel copies areas too.
        HqExecute(String.Format("Insert Into AcArea (AcAreaID, AcAreaDesc) Values ('{0}', 'Area')", sArea))
        Using panel As New ics80020SyncSubCompCustomer
            AssertDownloadAllThenUpdate(panel, panel.btnDownloadAll, panel.btnUpdate,
                "Insert Into AcCustomer (AcCustomerID, AcCustomerName, AcAreaID, EditDate) Values ('{0}', 'Customer', '" & sArea & "', {1})", "AcCustomer", "AcCustomerID")
        End Using
        Assert.True(BranchHas("AcArea", "AcAreaID", sArea))
    End Sub

    <Fact>
    Public Sub CustomerUDGroupAndSupplierUDGroupStepsCopyTheirOwnTables()
        UseRegisteredSocket()
        Dim sCusUD As String = NewID("C"), sSupUD As String = NewID("S")
        ' No inserted customer or supplier refers to these groups, so their arrival shows that
        ' each panel's Download All copies its UD group table as a whole.
        HqExecute(String.Format("Insert Into AcCusUDGroup (AcCusUDGroupID, AcCusUDGroupDesc) Values ('{0}', 'UD')", sCusUD))
        HqExecute(String.Format("Insert Into AcSupUDGroup (AcSupUDGroupID, AcSupUDGroupDesc) Values ('{0}', 'UD')", sSupUD))
        ' Both panels are disposed before the branch checks. The runs have finished by then
        ' because RunProcess waits for each one.
        Using customers As New ics80020SyncSubCompCustomer, suppliers As New ics80040SyncSubCompSupplier
            RunProcess(customers, customers.btnDownloadAll)
            RunProcess(suppliers, suppliers.btnDownloadAll)
        End Using
        Assert.True(BranchHas("AcCusUDGroup", "AcCusUDGroupID", sCusUD))
        Assert.True(BranchHas("AcSupUDGroup", "AcSupUDGroupID", sSupUD))
    End Sub

    <Fact>
    Public Sub StockImagePanelCopiesImages()
        UseRegisteredSocket()
        Using panel As New ics80030SyncSubCompStockImage
            ' Each ID gets a stock and image for company HQ, plus a stock {0}X of company OTHER
            ' with the same barcode and its own image. BranchHas checks by AcStockID, so only the
            ' HQ image is expected.
            Dim sStock As String = AssertDownloadAllThenUpdate(panel, panel.btnDownloadAll, panel.btnUpdate,
                "Insert Into AcStockCompany (AcStockCompanyID, AcCompanyID, AcStockID, AcStockUOMID, StockBarcode) Values ('{0}', 'HQ', '{0}', 'UNIT', '{0}')" & vbCrLf &
                "Insert Into AcStockPOSImage (AcCompanyID, AcStockID, AcStockUOMID, ImageDisplay, EditDate) Values ('HQ', '{0}', 'UNIT', 0x89504E47, {1})" & vbCrLf &
                "Insert Into AcStockCompany (AcStockCompanyID, AcCompanyID, AcStockID, AcStockUOMID, StockBarcode) Values ('{0}X', 'OTHER', '{0}X', 'UNIT', '{0}')" & vbCrLf &
                "Insert Into AcStockPOSImage (AcCompanyID, AcStockID, AcStockUOMID, ImageDisplay, EditDate) Values ('OTHER', '{0}X', 'UNIT', 0x89504E47, {1})", "AcStockPOSImage", "AcStockID")
            ' Another company's stock with the same barcode is not copied.
            Assert.False(BranchHas("AcStockPOSImage", "AcStockID", sStock & "X"))
        End Using
    End Sub

    <Fact>
    Public Sub SupplierPanelCopiesSuppliers()
        UseRegisteredSocket()
        Using panel As New ics80040SyncSubCompSupplier
            AssertDownloadAllThenUpdate(panel, panel.btnDownloadAll, panel.btnUpdate,
                "Insert Into AcSupplier (AcSupplierID, AcSupplierName, EditDate) Values ('{0}', 'Supplier', {1})", "AcSupplier", "AcSupplierID")
        End Using
    End Sub

    <Fact>
    Public Sub NullDatesAndRatesGoAsNullAndEditTimesKeepTheirMilliseconds()
        UseRegisteredSocket()
        Dim sCurrency As String = NewID("C"), sGroup As String = NewID("G")
        ' Creation date, edit date and rate are all NULL, and the branch row must keep EditDate as
        ' NULL rather than some default date.
        HqExecute(String.Format("Insert Into AcCurrency (AcCurrencyID, AcCurrencyDesc, CreateDate, EditDate, CurrencyRate) Values ('{0}', 'Never edited', NULL, NULL, NULL)", sCurrency))
        ' This edit time has 789 milliseconds and is compared exactly after the copy.
        HqExecute(String.Format("Insert Into AcSupGroup (AcSupGroupID, AcSupGroupDesc, EditDate) Values ('{0}', 'Group', '2001-02-03 04:05:06.789')", sGroup))
        Using panel As New ics80040SyncSubCompSupplier
            RunProcess(panel, panel.btnDownloadAll)
        End Using
        Assert.True(IsDBNull(BranchTable(String.Format("Select EditDate From AcCurrency Where AcCurrencyID = '{0}'", sCurrency)).Rows(0)(0)))
        Assert.Equal(New DateTime(2001, 2, 3, 4, 5, 6, 789), BranchTable(String.Format("Select EditDate From AcSupGroup Where AcSupGroupID = '{0}'", sGroup)).Rows(0)(0))
    End Sub

    <Fact>
    Public Sub AFailedRunKeepsItsErrorForTheStatusDialogAndTheServerLog()
        Dim sSocketID As String = NewID("U")
        ' Not registered on headquarters, so the company lookup of the run finds no row and throws.
        UseStandIn(sSocketID)
        LogInBoth()
        Using panel As New ics80050SyncSubCompStockBOM
            ' The button is clicked directly rather than through RunProcess, which would assert
            ' success. WaitFor only waits for the run to end.
            panel.btnDownloadAll.PerformClick()
            WaitFor(Function() panel.ProcessTriggerMethod = SmartSyncControl.ProcessTriggerMethodEnum.Auto)
            ' The panel keeps the failure: a Failed status and a non-empty log, which the status
            ' dialog shows.
            Assert.Equal(SmartSyncControl.ProcessStatusEnum.Failed, panel.ProcessStatus)
            Assert.NotEqual("", panel.ProcessLog.Text)
        End Using
        ' The same run also leaves a non-empty SyncLog on headquarters under this socket ID.
        ' Rows(0) throws if no log row was written.
        Assert.NotEqual("", HqTable(String.Format("Select SyncLog From AcClientSocketSubCompSyncAsProcessLog Where AcClientSocketSubCompID = '{0}'", sSocketID)).Rows(0)(0).ToString)
    End Sub

    <Fact>
    Public Sub StockBOMPanelCopiesBillsOfMaterials()
        UseRegisteredSocket()
        Using panel As New ics80050SyncSubCompStockBOM
            ' Each BOM row uses its ID as the stock and a fixed PART component with quantity 2.
            AssertDownloadAllThenUpdate(panel, panel.btnDownloadAll, panel.btnUpdate,
                "Insert Into AcStockBOM (AcStockBOMID, AcCompanyID, AcStockID, AcStockUOMID, BOMAcStockID, BOMAcStockUOMID, BOMQuantity, EditDate) Values ('{0}', 'HQ', '{0}', 'UNIT', 'PART', 'UNIT', 2, {1})", "AcStockBOM", "AcStockID")
        End Using
    End Sub

    <Fact>
    Public Sub StockMatrixPanelCopiesMatrices()
        UseRegisteredSocket()
        Using panel As New ics80060SyncSubCompStockMatrix
            ' Master and detail share one ID, and BranchHas looks the detail up by its master ID.
            AssertDownloadAllThenUpdate(panel, panel.btnDownloadAll, panel.btnUpdate,
                "Insert Into AcStockMatrixM (AcStockMatrixMID, DocumentDate, AcCompanyID, StockArticleNo, EditDate) Values ('{0}', GetDate(), 'HQ', '{0}', {1})" & vbCrLf &
                "Insert Into AcStockMatrixD (AcStockMatrixDID, AcStockMatrixMID, AcCompanyID, AcStockID, AcStockUOMID, EditDate) Values ('{0}', '{0}', 'HQ', '{0}', 'UNIT', {1})",
                "AcStockMatrixD", "AcStockMatrixMID")
        End Using
    End Sub

    <Fact>
    Public Sub POSPurchaseHistorySourcePanelCopiesSources()
        Dim sSocketID As String = UseRegisteredSocket()
        Dim sSource As String
        Using panel As New ics80070SyncSubCompPOSPurchaseHistorySource
            ' sSource is the Download All row, checked again after the Using block ends.
            sSource = AssertDownloadAllThenUpdate(panel, panel.btnDownloadAll, panel.btnUpdate,
                "Insert Into AcPOSPurchaseHistorySource (AcPOSPurchaseHistorySourceID, AcPOSPurchaseHistorySourceDesc, DatabaseName, EditDate) Values ('{0}', 'Source', 'db', {1})",
                "AcPOSPurchaseHistorySource", "AcPOSPurchaseHistorySourceID")
        End Using
        ' The update keeps the rows that did not change.
        Assert.True(BranchHas("AcPOSPurchaseHistorySource", "AcPOSPurchaseHistorySourceID", sSource))
        ' Every log row of this socket must carry this panel's step ID, so the panel logs under no
        ' other step.
        Dim dtLog As DataTable = HqTable(String.Format("Select AcClientSocketSubCompSyncID From AcClientSocketSubCompSyncAsProcessLog Where AcClientSocketSubCompID = '{0}'", sSocketID))
        Assert.All(dtLog.Rows.Cast(Of DataRow), Sub(dr) Assert.Equal("POSPurHistorySource", dr(0)))
    End Sub
End Class
