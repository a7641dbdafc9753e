''' <summary>
''' Gives the application one static entry point per document type for posting a document, or for
''' undoing that posting. Each entry runs a stored procedure named after the type and action, keyed
''' by the document number. Each method builds a SmartCommand with fixed command text, binds the
''' number as a parameter and executes it without reading any result. Exceptions raised inside the
''' Try are caught and their messages appended to the caller's SmartAccErrMsgList, so callers learn
''' of failure only by inspecting that list after each call. The methods share no fields, and no
''' method here calls another, so any required order between posting and deleting a document rests
''' with the caller. Two methods break the pattern: cash sales deletion runs two procedures in
''' sequence, and customer balance recalculation is keyed by a customer ID.
''' </summary>
Public Class SmartDocumentPosting
    ''' <summary>
    ''' Posts an opening-stock document through pfPostStockOpening. For example,
    ''' PostStockOpening("OB001", errs) executes that procedure with DocumentNumber bound to
    ''' "OB001". Being a Sub, it returns nothing, so an unchanged eRsc after the call is the only
    ''' sign of success it gives.
    ''' </summary>
    Public Shared Sub PostStockOpening(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            ' The command text is the same string for every document: the number is never
            ' concatenated into it but supplied separately through SetParameter, under the name
            ' that follows @ in the text.
            Dim oCmd As New SmartCommand("exec pfPostStockOpening @DocumentNumber#s")
            ' The name given here equals the token in the command text without its @ and #s marks.
            ' Every method in the class keeps that pairing, so renaming one side means renaming
            ' the other. The value is not checked here, so an empty document number is handed on
            ' unchanged.
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            ' eRsc is passed to the command too, so the command can add to the same list that the
            ' Catch below appends to.
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            ' Only the exception message is kept; its type and stack trace are dropped. eRsc must
            ' not be Nothing, or this line itself throws a NullReferenceException that escapes the
            ' method.
            eRsc.Add(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Undo counterpart of PostStockOpening: it takes the same document number and runs
    ''' pfPostStockOpeningDelete. Neither method calls the other, so calling this for a number that
    ''' was never posted is passed straight to the procedure without any check here.
    ''' </summary>
    Public Shared Sub PostStockOpeningDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockOpeningDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a stock-take document through pfPostStockTake; its error handling is the same as in
    ''' PostStockOpening.
    ''' </summary>
    Public Shared Sub PostStockTake(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockTake @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses a stock-take posting via pfPostStockTakeDelete, keyed by the same document number
    ''' given to PostStockTake.
    ''' </summary>
    Public Shared Sub PostStockTakeDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockTakeDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a stock adjustment through pfPostStockAdjustment. Any exception ends the method at
    ''' once, with its message added to eRsc.
    ''' </summary>
    Public Shared Sub PostStockAdjustment(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockAdjustment @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Reverses a stock adjustment via pfPostStockAdjustmentDelete. The procedure name is the
    ''' posting name with Delete appended, which is the naming rule for every undo method except the
    ''' supplier matching ones.
    ''' </summary>
    Public Shared Sub PostStockAdjustmentDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockAdjustmentDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a stock receive document through pfPostStockReceive, keyed only by the document
    ''' number.
    ''' </summary>
    Public Shared Sub PostStockReceive(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockReceive @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a stock receive posting via pfPostStockReceiveDelete.
    ''' </summary>
    Public Shared Sub PostStockReceiveDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockReceiveDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a stock issue document through pfPostStockIssue. For example, "SI-7" is bound as
    ''' DocumentNumber and the procedure runs once.
    ''' </summary>
    Public Shared Sub PostStockIssue(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockIssue @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a stock issue posting via pfPostStockIssueDelete.
    ''' </summary>
    Public Shared Sub PostStockIssueDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockIssueDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a stock write-off through pfPostStockWriteOff.
    ''' </summary>
    Public Shared Sub PostStockWriteOff(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockWriteOff @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a stock write-off posting via pfPostStockWriteOffDelete.
    ''' </summary>
    Public Shared Sub PostStockWriteOffDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockWriteOffDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a stock transit document through pfPostStockTransit; transit and transfer are separate
    ''' entries, each with its own procedure.
    ''' </summary>
    Public Shared Sub PostStockTransit(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockTransit @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a stock transit posting via pfPostStockTransitDelete.
    ''' </summary>
    Public Shared Sub PostStockTransitDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockTransitDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a stock transfer through pfPostStockTransfer, not through the transit procedure above.
    ''' </summary>
    Public Shared Sub PostStockTransfer(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockTransfer @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a stock transfer posting via pfPostStockTransferDelete.
    ''' </summary>
    Public Shared Sub PostStockTransferDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockTransferDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a stock assembly document through pfPostStockAssembly, the last of the stock document
    ''' types in the class.
    ''' </summary>
    Public Shared Sub PostStockAssembly(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockAssembly @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a stock assembly posting via pfPostStockAssemblyDelete.
    ''' </summary>
    Public Shared Sub PostStockAssemblyDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostStockAssemblyDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' The procedure name differs from the method name: this runs pfPostSupPurchasePlanMatching, so
    ''' look for the Matching procedure rather than one named after the method.
    ''' </summary>
    Public Shared Sub PostSupplierPurchasePlan(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupPurchasePlanMatching @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Undo side of the purchase plan; it runs pfPostSupPurchasePlanMatchingDelete, where Delete
    ''' follows the Matching suffix.
    ''' </summary>
    Public Shared Sub PostSupplierPurchasePlanDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupPurchasePlanMatchingDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Word order differs between method and procedure: the method says RequestQuotation, while the
    ''' procedure it runs is pfPostSupQuotationReqMatching.
    ''' </summary>
    Public Shared Sub PostSupplierRequestQuotation(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupQuotationReqMatching @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undo side of the quotation request; it runs pfPostSupQuotationReqMatchingDelete.
    ''' </summary>
    Public Shared Sub PostSupplierRequestQuotationDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupQuotationReqMatchingDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Like the purchase plan, the purchase order posts through a Matching procedure,
    ''' pfPostSupPurchaseOrderMatching.
    ''' </summary>
    Public Shared Sub PostSupplierPurchaseOrder(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupPurchaseOrderMatching @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undo side of the purchase order; it runs pfPostSupPurchaseOrderMatchingDelete.
    ''' </summary>
    Public Shared Sub PostSupplierPurchaseOrderDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupPurchaseOrderMatchingDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' From the goods receive note on, supplier procedures drop the Matching suffix: this runs
    ''' pfPostSupGoodsReceiveNote.
    ''' </summary>
    Public Shared Sub PostSupplierGoodsReceiveNote(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupGoodsReceiveNote @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a goods receive note posting via pfPostSupGoodsReceiveNoteDelete.
    ''' </summary>
    Public Shared Sub PostSupplierGoodsReceiveNoteDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupGoodsReceiveNoteDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a supplier goods return note through pfPostSupGoodsReturnNote, which is distinct from
    ''' the receive note procedure despite the similar name.
    ''' </summary>
    Public Shared Sub PostSupplierGoodsReturnNote(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupGoodsReturnNote @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a goods return note posting via pfPostSupGoodsReturnNoteDelete.
    ''' </summary>
    Public Shared Sub PostSupplierGoodsReturnNoteDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupGoodsReturnNoteDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a supplier invoice through pfPostSupInvoice.
    ''' </summary>
    Public Shared Sub PostSupplierInvoice(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupInvoice @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a supplier invoice posting via pfPostSupInvoiceDelete.
    ''' </summary>
    Public Shared Sub PostSupplierInvoiceDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupInvoiceDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a supplier cash purchase through pfPostSupCashPurchase. Unlike customer cash sales
    ''' deletion further down, its undo below runs a single procedure.
    ''' </summary>
    Public Shared Sub PostSupplierCashPurchase(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupCashPurchase @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a supplier cash purchase posting via pfPostSupCashPurchaseDelete, in one command.
    ''' </summary>
    Public Shared Sub PostSupplierCashPurchaseDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupCashPurchaseDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a supplier credit note through pfPostSupCreditNote.
    ''' </summary>
    Public Shared Sub PostSupplierCreditNote(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupCreditNote @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a supplier credit note posting via pfPostSupCreditNoteDelete.
    ''' </summary>
    Public Shared Sub PostSupplierCreditNoteDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupCreditNoteDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Posts a supplier payment voucher through pfPostSupPaymentVoucher.
    ''' </summary>
    Public Shared Sub PostSupplierPaymentVoucher(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupPaymentVoucher @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Undoes a supplier payment voucher posting via pfPostSupPaymentVoucherDelete, the last
    ''' supplier entry.
    ''' </summary>
    Public Shared Sub PostSupplierPaymentVoucherDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostSupPaymentVoucherDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Customer procedures use the Cus prefix; this runs pfPostCusQuotationDelete. Unlike the other
    ''' customer documents, quotations have only this delete entry in the class.
    ''' </summary>
    Public Shared Sub PostCustomerQuotationDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusQuotationDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a customer sales order through pfPostCusSalesOrder.
    ''' </summary>
    Public Shared Sub PostCustomerSalesOrder(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusSalesOrder @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a sales order posting via pfPostCusSalesOrderDelete.
    ''' </summary>
    Public Shared Sub PostCustomerSalesOrderDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusSalesOrderDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a customer delivery order through pfPostCusDeliveryOrder.
    ''' </summary>
    Public Shared Sub PostCustomerDeliveryOrder(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusDeliveryOrder @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a delivery order posting via pfPostCusDeliveryOrderDelete.
    ''' </summary>
    Public Shared Sub PostCustomerDeliveryOrderDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusDeliveryOrderDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a customer delivery return through pfPostCusDeliveryReturn.
    ''' </summary>
    Public Shared Sub PostCustomerDeliveryReturn(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusDeliveryReturn @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a delivery return posting via pfPostCusDeliveryReturnDelete.
    ''' </summary>
    Public Shared Sub PostCustomerDeliveryReturnDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusDeliveryReturnDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a customer cash sale through pfPostCusCashSales. Its undo, below, needs two procedures
    ''' rather than one.
    ''' </summary>
    Public Shared Sub PostCustomerCashSales(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusCashSales @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Removing a cash sale takes two commands run one after the other against the same document
    ''' number: pfAcCashSalesDelete first, then the usual posting undo.
    ''' </summary>
    Public Shared Sub PostCustomerCashSalesDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try

            ' This command runs first, and binds its value under DocumentNo rather than
            ' DocumentNumber, matching its own token. Keep that name if this line is edited, since
            ' copying the pattern from the other methods would mismatch the token.
            Dim oCmdAcCashSalesDelete As New SmartCommand("Exec pfAcCashSalesDelete @DocumentNo#s")
            oCmdAcCashSalesDelete.SetParameter("DocumentNo", strDocumentNumber, True)
            oCmdAcCashSalesDelete.ExecuteNonQueryCommand(eRsc)
            ' Reached only if the first command did not throw. Because eRsc is not checked between
            ' the two, an error the first command records in the list without throwing does not
            ' stop this one. This method does nothing to reverse the first procedure if this one
            ' fails.
            Dim oCmd As New SmartCommand("exec pfPostCusCashSalesDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a customer invoice through pfPostCusInvoice.
    ''' </summary>
    Public Shared Sub PostCustomerInvoice(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusInvoice @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a customer invoice posting via pfPostCusInvoiceDelete.
    ''' </summary>
    Public Shared Sub PostCustomerInvoiceDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusInvoiceDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a customer credit note through pfPostCusCreditNote.
    ''' </summary>
    Public Shared Sub PostCustomerCreditNote(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusCreditNote @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a customer credit note posting via pfPostCusCreditNoteDelete.
    ''' </summary>
    Public Shared Sub PostCustomerCreditNoteDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusCreditNoteDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Posts a customer receipt through pfPostCusReceipt.
    ''' </summary>
    Public Shared Sub PostCustomerReceipt(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusReceipt @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Undoes a customer receipt posting via pfPostCusReceiptDelete. Like the other methods, it
    ''' leaves any balance refresh to RecalculateCustomerBalance, which it does not call.
    ''' </summary>
    Public Shared Sub PostCustomerReceiptDelete(strDocumentNumber As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfPostCusReceiptDelete @DocumentNumber#s")
            oCmd.SetParameter("DocumentNumber", strDocumentNumber, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Unlike the rest, this is keyed by a customer ID rather than a document number, bound as
    ''' AcCustomerID for pfRecalculateCustomerBalanceByID. No posting method here calls it, so
    ''' balances are recomputed only when a caller invokes it. Its error handling matches the other
    ''' methods.
    ''' </summary>
    Public Shared Sub RecalculateCustomerBalance(strAcCustomerID As String, ByRef eRsc As SmartAccErrMsgList)
        Try
            Dim oCmd As New SmartCommand("exec pfRecalculateCustomerBalanceByID @AcCustomerID#s")
            oCmd.SetParameter("AcCustomerID", strAcCustomerID, True)
            oCmd.ExecuteNonQueryCommand(eRsc)
        Catch ex As Exception
            eRsc.Add(ex.Message)
        End Try
    End Sub

End Class
