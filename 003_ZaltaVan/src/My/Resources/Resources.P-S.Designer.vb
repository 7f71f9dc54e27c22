Namespace My.Resources

    Partial Friend Module Resources

        '''<summary>
        '''  Looks up a localized string similar to P&amp;S.
        '''</summary>
        Friend ReadOnly Property PS() As String
            Get
                Return ResourceManager.GetString("PS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Purchase Price.
        '''</summary>
        Friend ReadOnly Property PUCHASEPRICE() As String
            Get
                Return ResourceManager.GetString("PUCHASEPRICE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to P. Quantity.
        '''</summary>
        Friend ReadOnly Property PURCH_QTY() As String
            Get
                Return ResourceManager.GetString("PURCH_QTY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Purchase Unit.
        '''</summary>
        Friend ReadOnly Property PURCH_UNIT() As String
            Get
                Return ResourceManager.GetString("PURCH_UNIT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Purchase Account.
        '''</summary>
        Friend ReadOnly Property PURCHACC() As String
            Get
                Return ResourceManager.GetString("PURCHACC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Purchase Date.
        '''</summary>
        Friend ReadOnly Property PURCHASEDATE() As String
            Get
                Return ResourceManager.GetString("PURCHASEDATE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Purchase Price.
        '''</summary>
        Friend ReadOnly Property PURCHASEPRICE() As String
            Get
                Return ResourceManager.GetString("PURCHASEPRICE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Line.
        '''</summary>
        Friend ReadOnly Property QCODE() As String
            Get
                Return ResourceManager.GetString("QCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select by Full Document.
        '''</summary>
        Friend ReadOnly Property QD() As String
            Get
                Return ResourceManager.GetString("QD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Exclude Selected Document.
        '''</summary>
        Friend ReadOnly Property QDEX() As String
            Get
                Return ResourceManager.GetString("QDEX", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity Received.
        '''</summary>
        Friend ReadOnly Property QDID() As String
            Get
                Return ResourceManager.GetString("QDID", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select by Document Range.
        '''</summary>
        Friend ReadOnly Property QDR() As String
            Get
                Return ResourceManager.GetString("QDR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quotation.
        '''</summary>
        Friend ReadOnly Property QDTAB() As String
            Get
                Return ResourceManager.GetString("QDTAB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity.
        '''</summary>
        Friend ReadOnly Property QFIELD() As String
            Get
                Return ResourceManager.GetString("QFIELD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Item..
        '''</summary>
        Friend ReadOnly Property QOPERATOR() As String
            Get
                Return ResourceManager.GetString("QOPERATOR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Item..
        '''</summary>
        Friend ReadOnly Property QOPERATOR1() As String
            Get
                Return ResourceManager.GetString("QOPERATOR1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quotation Report.
        '''</summary>
        Friend ReadOnly Property QR() As String
            Get
                Return ResourceManager.GetString("QR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Qty Received Unit Code.
        '''</summary>
        Friend ReadOnly Property QRUI() As String
            Get
                Return ResourceManager.GetString("QRUI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity.
        '''</summary>
        Friend ReadOnly Property QTY() As String
            Get
                Return ResourceManager.GetString("QTY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity Required.
        '''</summary>
        Friend ReadOnly Property QTYREQUIRED() As String
            Get
                Return ResourceManager.GetString("QTYREQUIRED", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to &lt; 0!!!.
        '''</summary>
        Friend ReadOnly Property QTYZERO() As String
            Get
                Return ResourceManager.GetString("QTYZERO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity.
        '''</summary>
        Friend ReadOnly Property QUANTITY() As String
            Get
                Return ResourceManager.GetString("QUANTITY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L1.
        '''</summary>
        Friend ReadOnly Property QUANTITYL1() As String
            Get
                Return ResourceManager.GetString("QUANTITYL1", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L2.
        '''</summary>
        Friend ReadOnly Property QUANTITYL2() As String
            Get
                Return ResourceManager.GetString("QUANTITYL2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L3.
        '''</summary>
        Friend ReadOnly Property QUANTITYL3() As String
            Get
                Return ResourceManager.GetString("QUANTITYL3", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L4.
        '''</summary>
        Friend ReadOnly Property QUANTITYL4() As String
            Get
                Return ResourceManager.GetString("QUANTITYL4", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L5.
        '''</summary>
        Friend ReadOnly Property QUANTITYL5() As String
            Get
                Return ResourceManager.GetString("QUANTITYL5", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L6.
        '''</summary>
        Friend ReadOnly Property QUANTITYL6() As String
            Get
                Return ResourceManager.GetString("QUANTITYL6", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L7.
        '''</summary>
        Friend ReadOnly Property QUANTITYL7() As String
            Get
                Return ResourceManager.GetString("QUANTITYL7", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L8.
        '''</summary>
        Friend ReadOnly Property QUANTITYL8() As String
            Get
                Return ResourceManager.GetString("QUANTITYL8", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quantity L9.
        '''</summary>
        Friend ReadOnly Property QUANTITYL9() As String
            Get
                Return ResourceManager.GetString("QUANTITYL9", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quotation Ref.
        '''</summary>
        Friend ReadOnly Property QUOTATION_REF() As String
            Get
                Return ResourceManager.GetString("QUOTATION_REF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quotation Expiry Days.
        '''</summary>
        Friend ReadOnly Property QUOTATIONEXPIRYDAYS() As String
            Get
                Return ResourceManager.GetString("QUOTATIONEXPIRYDAYS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Quotation to Order.
        '''</summary>
        Friend ReadOnly Property QUOTE_CONVERT() As String
            Get
                Return ResourceManager.GetString("QUOTE_CONVERT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Expiry Date.
        '''</summary>
        Friend ReadOnly Property QUOTE_EXPIRY_DATE() As String
            Get
                Return ResourceManager.GetString("QUOTE_EXPIRY_DATE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Print Quotation.
        '''</summary>
        Friend ReadOnly Property QUOTE_PRINT() As String
            Get
                Return ResourceManager.GetString("QUOTE_PRINT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Average Value.
        '''</summary>
        Friend ReadOnly Property R_AVE_VALUE() As String
            Get
                Return ResourceManager.GetString("R_AVE_VALUE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Lastest Value.
        '''</summary>
        Friend ReadOnly Property R_LAT_VALUE() As String
            Get
                Return ResourceManager.GetString("R_LAT_VALUE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Standard Value.
        '''</summary>
        Friend ReadOnly Property R_STD_VALUE() As String
            Get
                Return ResourceManager.GetString("R_STD_VALUE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Revenue Accounts.
        '''</summary>
        Friend ReadOnly Property RACCOUNTS() As String
            Get
                Return ResourceManager.GetString("RACCOUNTS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set of Exchange Rate.
        '''</summary>
        Friend ReadOnly Property RATEHEADER() As String
            Get
                Return ResourceManager.GetString("RATEHEADER", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Tolerance level for Rate.
        '''</summary>
        Friend ReadOnly Property RATEOVERTOLERANCE() As String
            Get
                Return ResourceManager.GetString("RATEOVERTOLERANCE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ratio.
        '''</summary>
        Friend ReadOnly Property RATIO() As String
            Get
                Return ResourceManager.GetString("RATIO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ratio base on.
        '''</summary>
        Friend ReadOnly Property RATIOBASE() As String
            Get
                Return ResourceManager.GetString("RATIOBASE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ratio Code.
        '''</summary>
        Friend ReadOnly Property RATIOCODE() As String
            Get
                Return ResourceManager.GetString("RATIOCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ratio Name.
        '''</summary>
        Friend ReadOnly Property RATIONAME() As String
            Get
                Return ResourceManager.GetString("RATIONAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ratio Query.
        '''</summary>
        Friend ReadOnly Property RATIOQUERY() As String
            Get
                Return ResourceManager.GetString("RATIOQUERY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Requisition Detail.
        '''</summary>
        Friend ReadOnly Property RD() As String
            Get
                Return ResourceManager.GetString("RD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Ready.
        '''</summary>
        Friend ReadOnly Property READY() As String
            Get
                Return ResourceManager.GetString("READY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Recalculate.
        '''</summary>
        Friend ReadOnly Property RECALCULATE() As String
            Get
                Return ResourceManager.GetString("RECALCULATE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Recall.
        '''</summary>
        Friend ReadOnly Property RECALL() As String
            Get
                Return ResourceManager.GetString("RECALL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Receipt.
        '''</summary>
        Friend ReadOnly Property RECEIPT() As String
            Get
                Return ResourceManager.GetString("RECEIPT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Receipt No.
        '''</summary>
        Friend ReadOnly Property RECEIPTPERLINE() As String
            Get
                Return ResourceManager.GetString("RECEIPTPERLINE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Receipt No.
        '''</summary>
        Friend ReadOnly Property RECEIPTREF() As String
            Get
                Return ResourceManager.GetString("RECEIPTREF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Receipt.
        '''</summary>
        Friend ReadOnly Property RECEIVED() As String
            Get
                Return ResourceManager.GetString("RECEIVED", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Record Number.
        '''</summary>
        Friend ReadOnly Property RECORDNUMBER() As String
            Get
                Return ResourceManager.GetString("RECORDNUMBER", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Rec Ref.
        '''</summary>
        Friend ReadOnly Property RECPTREF() As String
            Get
                Return ResourceManager.GetString("RECPTREF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reference Data.
        '''</summary>
        Friend ReadOnly Property REFDATA() As String
            Get
                Return ResourceManager.GetString("REFDATA", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reference Data.
        '''</summary>
        Friend ReadOnly Property REFDESC() As String
            Get
                Return ResourceManager.GetString("REFDESC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reference.
        '''</summary>
        Friend ReadOnly Property REFERENCE() As String
            Get
                Return ResourceManager.GetString("REFERENCE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reference existed.
        '''</summary>
        Friend ReadOnly Property REFERENCE_EXISTED() As String
            Get
                Return ResourceManager.GetString("REFERENCE_EXISTED", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reference Data Setup.
        '''</summary>
        Friend ReadOnly Property REFERENCEDATASETUP() As String
            Get
                Return ResourceManager.GetString("REFERENCEDATASETUP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reference Link.
        '''</summary>
        Friend ReadOnly Property REFLINK() As String
            Get
                Return ResourceManager.GetString("REFLINK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Refresh.
        '''</summary>
        Friend ReadOnly Property REFRESH() As String
            Get
                Return ResourceManager.GetString("REFRESH", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Students Classes.
        '''</summary>
        Friend ReadOnly Property REGCLASS() As String
            Get
                Return ResourceManager.GetString("REGCLASS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Registration Date.
        '''</summary>
        Friend ReadOnly Property REGDATE() As String
            Get
                Return ResourceManager.GetString("REGDATE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Register.
        '''</summary>
        Friend ReadOnly Property REGISTERDB() As String
            Get
                Return ResourceManager.GetString("REGISTERDB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Register Week.
        '''</summary>
        Friend ReadOnly Property REGWEEK() As String
            Get
                Return ResourceManager.GetString("REGWEEK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Release.
        '''</summary>
        Friend ReadOnly Property RELEASE() As String
            Get
                Return ResourceManager.GetString("RELEASE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reload.
        '''</summary>
        Friend ReadOnly Property RELOAD() As String
            Get
                Return ResourceManager.GetString("RELOAD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove.
        '''</summary>
        Friend ReadOnly Property REMOVE() As String
            Get
                Return ResourceManager.GetString("REMOVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove Conditional Formating.
        '''</summary>
        Friend ReadOnly Property REMOVECONDITIONALFORMATING() As String
            Get
                Return ResourceManager.GetString("REMOVECONDITIONALFORMATING", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove Filter.
        '''</summary>
        Friend ReadOnly Property REMOVEFILTER() As String
            Get
                Return ResourceManager.GetString("REMOVEFILTER", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Remove Service.
        '''</summary>
        Friend ReadOnly Property REMOVESERVICE() As String
            Get
                Return ResourceManager.GetString("REMOVESERVICE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Report.
        '''</summary>
        Friend ReadOnly Property REPORT() As String
            Get
                Return ResourceManager.GetString("REPORT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Report Cost.
        '''</summary>
        Friend ReadOnly Property REPORTCOST() As String
            Get
                Return ResourceManager.GetString("REPORTCOST", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Report Definition.
        '''</summary>
        Friend ReadOnly Property REPORTDEFINITION() As String
            Get
                Return ResourceManager.GetString("REPORTDEFINITION", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Transaction current line is not completed!.
        '''</summary>
        Friend ReadOnly Property RequireFinishCurrentLine() As String
            Get
                Return ResourceManager.GetString("RequireFinishCurrentLine", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reset.
        '''</summary>
        Friend ReadOnly Property RESET() As String
            Get
                Return ResourceManager.GetString("RESET", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reset Layout.
        '''</summary>
        Friend ReadOnly Property RESETLAYOUT() As String
            Get
                Return ResourceManager.GetString("RESETLAYOUT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Back per line.
        '''</summary>
        Friend ReadOnly Property ResultChangeDTB() As String
            Get
                Return ResourceManager.GetString("ResultChangeDTB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to copied current record.
        '''</summary>
        Friend ReadOnly Property ResultCopy() As String
            Get
                Return ResourceManager.GetString("ResultCopy", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to created new record.
        '''</summary>
        Friend ReadOnly Property ResultCreated() As String
            Get
                Return ResourceManager.GetString("ResultCreated", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to deleted current record.
        '''</summary>
        Friend ReadOnly Property ResultDeleted() As String
            Get
                Return ResourceManager.GetString("ResultDeleted", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to deleted Held Journal.
        '''</summary>
        Friend ReadOnly Property ResultDeletedHoldJournal() As String
            Get
                Return ResourceManager.GetString("ResultDeletedHoldJournal", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Deleted range of Temp Orders.
        '''</summary>
        Friend ReadOnly Property ResultDeleteRange() As String
            Get
                Return ResourceManager.GetString("ResultDeleteRange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to esc the changes.
        '''</summary>
        Friend ReadOnly Property ResultESC() As String
            Get
                Return ResourceManager.GetString("ResultESC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Examined the journal.
        '''</summary>
        Friend ReadOnly Property ResultExamine() As String
            Get
                Return ResourceManager.GetString("ResultExamine", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Posted revision.
        '''</summary>
        Friend ReadOnly Property ResultPostRevision() As String
            Get
                Return ResourceManager.GetString("ResultPostRevision", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to saved current record.
        '''</summary>
        Friend ReadOnly Property ResultSaved() As String
            Get
                Return ResourceManager.GetString("ResultSaved", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Transfered in.
        '''</summary>
        Friend ReadOnly Property ResultTransferIn() As String
            Get
                Return ResourceManager.GetString("ResultTransferIn", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Back Out.
        '''</summary>
        Friend ReadOnly Property ResultTransferOut() As String
            Get
                Return ResourceManager.GetString("ResultTransferOut", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Revenue Period.
        '''</summary>
        Friend ReadOnly Property REVENUEPERIOD() As String
            Get
                Return ResourceManager.GetString("REVENUEPERIOD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Revenue Planning.
        '''</summary>
        Friend ReadOnly Property REVENUEPLANNING() As String
            Get
                Return ResourceManager.GetString("REVENUEPLANNING", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Reverse.
        '''</summary>
        Friend ReadOnly Property REVERSE() As String
            Get
                Return ResourceManager.GetString("REVERSE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Receipt Flexibility.
        '''</summary>
        Friend ReadOnly Property RF() As String
            Get
                Return ResourceManager.GetString("RF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Receipt Qty Unit.
        '''</summary>
        Friend ReadOnly Property RGUI() As String
            Get
                Return ResourceManager.GetString("RGUI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Check in Balance.
        '''</summary>
        Friend ReadOnly Property RIIND() As String
            Get
                Return ResourceManager.GetString("RIIND", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Receipt Text.
        '''</summary>
        Friend ReadOnly Property RIT() As String
            Get
                Return ResourceManager.GetString("RIT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Role Code.
        '''</summary>
        Friend ReadOnly Property ROLEID() As String
            Get
                Return ResourceManager.GetString("ROLEID", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Role Name.
        '''</summary>
        Friend ReadOnly Property ROLENAME() As String
            Get
                Return ResourceManager.GetString("ROLENAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to List of Roles and Permissions enable for this company.
        '''</summary>
        Friend ReadOnly Property RolePermissionInfoListDesc() As String
            Get
                Return ResourceManager.GetString("RolePermissionInfoListDesc", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Rough Flag.
        '''</summary>
        Friend ReadOnly Property ROUGHFLAG() As String
            Get
                Return ResourceManager.GetString("ROUGHFLAG", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to S0001.
        '''</summary>
        Friend ReadOnly Property S0001() As String
            Get
                Return ResourceManager.GetString("S0001", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to S0002.
        '''</summary>
        Friend ReadOnly Property S0002() As String
            Get
                Return ResourceManager.GetString("S0002", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Value.
        '''</summary>
        Friend ReadOnly Property SALE_QTY_VALUE() As String
            Get
                Return ResourceManager.GetString("SALE_QTY_VALUE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sales Accounts.
        '''</summary>
        Friend ReadOnly Property SALESACC() As String
            Get
                Return ResourceManager.GetString("SALESACC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sales Qty Code.
        '''</summary>
        Friend ReadOnly Property SALESQTYCODE() As String
            Get
                Return ResourceManager.GetString("SALESQTYCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sales Quantity Code.
        '''</summary>
        Friend ReadOnly Property SALESQTYCODE2() As String
            Get
                Return ResourceManager.GetString("SALESQTYCODE2", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sales Unit Code.
        '''</summary>
        Friend ReadOnly Property SALESUNITCODE() As String
            Get
                Return ResourceManager.GetString("SALESUNITCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Save.
        '''</summary>
        Friend ReadOnly Property SAVE() As String
            Get
                Return ResourceManager.GetString("SAVE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Save error.
        '''</summary>
        Friend ReadOnly Property SaveError() As String
            Get
                Return ResourceManager.GetString("SaveError", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Save Layout.
        '''</summary>
        Friend ReadOnly Property SAVELAYOUT() As String
            Get
                Return ResourceManager.GetString("SAVELAYOUT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No data changes to save!.
        '''</summary>
        Friend ReadOnly Property SaveNoDataChange() As String
            Get
                Return ResourceManager.GetString("SaveNoDataChange", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Not savable!.
        '''</summary>
        Friend ReadOnly Property SaveNotSavable() As String
            Get
                Return ResourceManager.GetString("SaveNotSavable", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sch.
        '''</summary>
        Friend ReadOnly Property SCH() As String
            Get
                Return ResourceManager.GetString("SCH", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to School.
        '''</summary>
        Friend ReadOnly Property SCHOOL() As String
            Get
                Return ResourceManager.GetString("SCHOOL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to School Number.
        '''</summary>
        Friend ReadOnly Property SCHOOLID() As String
            Get
                Return ResourceManager.GetString("SCHOOLID", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to School Code.
        '''</summary>
        Friend ReadOnly Property SCHOOLNO() As String
            Get
                Return ResourceManager.GetString("SCHOOLNO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to School Year.
        '''</summary>
        Friend ReadOnly Property SCHOOLYEAR() As String
            Get
                Return ResourceManager.GetString("SCHOOLYEAR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sale Discount.
        '''</summary>
        Friend ReadOnly Property SD() As String
            Get
                Return ResourceManager.GetString("SD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Data Index.
        '''</summary>
        Friend ReadOnly Property SDI() As String
            Get
                Return ResourceManager.GetString("SDI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Data Unit Code.
        '''</summary>
        Friend ReadOnly Property SDUI() As String
            Get
                Return ResourceManager.GetString("SDUI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Security.
        '''</summary>
        Friend ReadOnly Property SECURITY() As String
            Get
                Return ResourceManager.GetString("SECURITY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Selected Assets.
        '''</summary>
        Friend ReadOnly Property SELECTEDASSETS() As String
            Get
                Return ResourceManager.GetString("SELECTEDASSETS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Selection List.
        '''</summary>
        Friend ReadOnly Property SELECTIONLIST() As String
            Get
                Return ResourceManager.GetString("SELECTIONLIST", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Selector.
        '''</summary>
        Friend ReadOnly Property SELECTOR() As String
            Get
                Return ResourceManager.GetString("SELECTOR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No Item want to process.
        '''</summary>
        Friend ReadOnly Property SelectPromtItem() As String
            Get
                Return ResourceManager.GetString("SelectPromtItem", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sequence Number.
        '''</summary>
        Friend ReadOnly Property SEQNO() As String
            Get
                Return ResourceManager.GetString("SEQNO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sequence Code.
        '''</summary>
        Friend ReadOnly Property SEQUENCECODE() As String
            Get
                Return ResourceManager.GetString("SEQUENCECODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sequence End.
        '''</summary>
        Friend ReadOnly Property SEQUENCEND() As String
            Get
                Return ResourceManager.GetString("SEQUENCEND", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Serial No.
        '''</summary>
        Friend ReadOnly Property SERIALNO() As String
            Get
                Return ResourceManager.GetString("SERIALNO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to server.
        '''</summary>
        Friend ReadOnly Property SERVER() As String
            Get
                Return ResourceManager.GetString("SERVER", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Service Layer.
        '''</summary>
        Friend ReadOnly Property SERVICE() As String
            Get
                Return ResourceManager.GetString("SERVICE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Subscriptions.
        '''</summary>
        Friend ReadOnly Property Service_Subscription() As String
            Get
                Return ResourceManager.GetString("Service_Subscription", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set LAT Cost.
        '''</summary>
        Friend ReadOnly Property SetLATCost() As String
            Get
                Return ResourceManager.GetString("SetLATCost", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set Purchase  Price.
        '''</summary>
        Friend ReadOnly Property SETPURCHPRICE() As String
            Get
                Return ResourceManager.GetString("SETPURCHPRICE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set STD Cost.
        '''</summary>
        Friend ReadOnly Property SetSTDCost() As String
            Get
                Return ResourceManager.GetString("SetSTDCost", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Settings.
        '''</summary>
        Friend ReadOnly Property SETTINGS() As String
            Get
                Return ResourceManager.GetString("SETTINGS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Set VAE Cost.
        '''</summary>
        Friend ReadOnly Property SetVAECost() As String
            Get
                Return ResourceManager.GetString("SetVAECost", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Subsidy Fees Request.
        '''</summary>
        Friend ReadOnly Property SFR() As String
            Get
                Return ResourceManager.GetString("SFR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Shared.
        '''</summary>
        Friend ReadOnly Property SHARE() As String
            Get
                Return ResourceManager.GetString("SHARE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Short Description.
        '''</summary>
        Friend ReadOnly Property SHORTDESC() As String
            Get
                Return ResourceManager.GetString("SHORTDESC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Short Description.
        '''</summary>
        Friend ReadOnly Property SHORTDESCRIPTN() As String
            Get
                Return ResourceManager.GetString("SHORTDESCRIPTN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Show hidden column.
        '''</summary>
        Friend ReadOnly Property SHOWHIDDENCOLUMN() As String
            Get
                Return ResourceManager.GetString("SHOWHIDDENCOLUMN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property SignPdfDocument() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SignPdfDocument", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin.
        '''</summary>
        Friend ReadOnly Property SKIN() As String
            Get
                Return ResourceManager.GetString("SKIN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin 2003.
        '''</summary>
        Friend ReadOnly Property SKIN2003() As String
            Get
                Return ResourceManager.GetString("SKIN2003", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin 2007.
        '''</summary>
        Friend ReadOnly Property SKIN2007() As String
            Get
                Return ResourceManager.GetString("SKIN2007", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin 2007 Black.
        '''</summary>
        Friend ReadOnly Property SKIN2007BLACK() As String
            Get
                Return ResourceManager.GetString("SKIN2007BLACK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin 2007 Blue.
        '''</summary>
        Friend ReadOnly Property SKIN2007BLUE() As String
            Get
                Return ResourceManager.GetString("SKIN2007BLUE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin 2007 Silver.
        '''</summary>
        Friend ReadOnly Property SKIN2007SILVER() As String
            Get
                Return ResourceManager.GetString("SKIN2007SILVER", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin Custom.
        '''</summary>
        Friend ReadOnly Property SKINCUSTOM() As String
            Get
                Return ResourceManager.GetString("SKINCUSTOM", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin Designer.
        '''</summary>
        Friend ReadOnly Property SKINDESIGNER() As String
            Get
                Return ResourceManager.GetString("SKINDESIGNER", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Â¡No se pudo aplicar el Skin.
        '''</summary>
        Friend ReadOnly Property SKINFAIL() As String
            Get
                Return ResourceManager.GetString("SKINFAIL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Skin System.
        '''</summary>
        Friend ReadOnly Property SKINSYSTEM() As String
            Get
                Return ResourceManager.GetString("SKINSYSTEM", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Last Revision Period.
        '''</summary>
        Friend ReadOnly Property SLASTREVPERIOD() As String
            Get
                Return ResourceManager.GetString("SLASTREVPERIOD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Movements List.
        '''</summary>
        Friend ReadOnly Property SMList() As String
            Get
                Return ResourceManager.GetString("SMList", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sn Movement Query.
        '''</summary>
        Friend ReadOnly Property SMQ() As String
            Get
                Return ResourceManager.GetString("SMQ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Serial Number.
        '''</summary>
        Friend ReadOnly Property SN() As String
            Get
                Return ResourceManager.GetString("SN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Serials numbers watch list.
        '''</summary>
        Friend ReadOnly Property SNUI() As String
            Get
                Return ResourceManager.GetString("SNUI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sales Order.
        '''</summary>
        Friend ReadOnly Property SO() As String
            Get
                Return ResourceManager.GetString("SO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sales Order Detail.
        '''</summary>
        Friend ReadOnly Property SOD() As String
            Get
                Return ResourceManager.GetString("SOD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Extended Description.
        '''</summary>
        Friend ReadOnly Property SOPEXTDESC() As String
            Get
                Return ResourceManager.GetString("SOPEXTDESC", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sort.
        '''</summary>
        Friend ReadOnly Property SORT() As String
            Get
                Return ResourceManager.GetString("SORT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Source.
        '''</summary>
        Friend ReadOnly Property SOURCE() As String
            Get
                Return ResourceManager.GetString("SOURCE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to No source code selected.
        '''</summary>
        Friend ReadOnly Property SOURCECODEISEMPTY() As String
            Get
                Return ResourceManager.GetString("SOURCECODEISEMPTY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Split.
        '''</summary>
        Friend ReadOnly Property SPLIT() As String
            Get
                Return ResourceManager.GetString("SPLIT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Split is abort.
        '''</summary>
        Friend ReadOnly Property SplitAbort() As String
            Get
                Return ResourceManager.GetString("SplitAbort", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Result splited.
        '''</summary>
        Friend ReadOnly Property SplitResult() As String
            Get
                Return ResourceManager.GetString("SplitResult", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Supplier Quotation.
        '''</summary>
        Friend ReadOnly Property SQ() As String
            Get
                Return ResourceManager.GetString("SQ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Hardware Format.
        '''</summary>
        Friend ReadOnly Property SQFORMAT() As String
            Get
                Return ResourceManager.GetString("SQFORMAT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to SQL Query Builder.
        '''</summary>
        Friend ReadOnly Property SQLBUILDER() As String
            Get
                Return ResourceManager.GetString("SQLBUILDER", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to SQL Query.
        '''</summary>
        Friend ReadOnly Property SQLQUERY() As String
            Get
                Return ResourceManager.GetString("SQLQUERY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to SQL Query Name.
        '''</summary>
        Friend ReadOnly Property SQN() As String
            Get
                Return ResourceManager.GetString("SQN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sales Receipt.
        '''</summary>
        Friend ReadOnly Property SR() As String
            Get
                Return ResourceManager.GetString("SR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select by Report Query.
        '''</summary>
        Friend ReadOnly Property SRQ() As String
            Get
                Return ResourceManager.GetString("SRQ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Select by Report Query Summary.
        '''</summary>
        Friend ReadOnly Property SRQS() As String
            Get
                Return ResourceManager.GetString("SRQS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sales Receipt Unit code.
        '''</summary>
        Friend ReadOnly Property SRUI() As String
            Get
                Return ResourceManager.GetString("SRUI", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Surplus / Shortfall.
        '''</summary>
        Friend ReadOnly Property SS() As String
            Get
                Return ResourceManager.GetString("SS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Submodel Update.
        '''</summary>
        Friend ReadOnly Property SSANALCAT() As String
            Get
                Return ResourceManager.GetString("SSANALCAT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Start Journal Number.
        '''</summary>
        Friend ReadOnly Property SSJOURNALNO() As String
            Get
                Return ResourceManager.GetString("SSJOURNALNO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock short Last Revision Period.
        '''</summary>
        Friend ReadOnly Property SSTARTREVPERIOD() As String
            Get
                Return ResourceManager.GetString("SSTARTREVPERIOD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Student.
        '''</summary>
        Friend ReadOnly Property ST() As String
            Get
                Return ResourceManager.GetString("ST", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Starting Date.
        '''</summary>
        Friend ReadOnly Property STARTINGDATE() As String
            Get
                Return ResourceManager.GetString("STARTINGDATE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Starting Week.
        '''</summary>
        Friend ReadOnly Property STARTINGWEEK() As String
            Get
                Return ResourceManager.GetString("STARTINGWEEK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Start.
        '''</summary>
        Friend ReadOnly Property STARTJOURNAL() As String
            Get
                Return ResourceManager.GetString("STARTJOURNAL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Start Movement Number.
        '''</summary>
        Friend ReadOnly Property STARTMOVEMENT() As String
            Get
                Return ResourceManager.GetString("STARTMOVEMENT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Start.
        '''</summary>
        Friend ReadOnly Property STARTPERD() As String
            Get
                Return ResourceManager.GetString("STARTPERD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Start Period.
        '''</summary>
        Friend ReadOnly Property StartPeriod() As String
            Get
                Return ResourceManager.GetString("StartPeriod", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Starting Revision Period.
        '''</summary>
        Friend ReadOnly Property STARTREVPERIOD() As String
            Get
                Return ResourceManager.GetString("STARTREVPERIOD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Start Revision Period for Stock Revaluation.
        '''</summary>
        Friend ReadOnly Property STARTREVPERIODSTR() As String
            Get
                Return ResourceManager.GetString("STARTREVPERIODSTR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Starting Week Number.
        '''</summary>
        Friend ReadOnly Property STARTWEEK() As String
            Get
                Return ResourceManager.GetString("STARTWEEK", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Status.
        '''</summary>
        Friend ReadOnly Property STATUS() As String
            Get
                Return ResourceManager.GetString("STATUS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to St:.
        '''</summary>
        Friend ReadOnly Property STATUSLAB() As String
            Get
                Return ResourceManager.GetString("STATUSLAB", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Take By Pricing.
        '''</summary>
        Friend ReadOnly Property STBP() As String
            Get
                Return ResourceManager.GetString("STBP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Code.
        '''</summary>
        Friend ReadOnly Property STCODE() As String
            Get
                Return ResourceManager.GetString("STCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Current No.
        '''</summary>
        Friend ReadOnly Property STCURNO() As String
            Get
                Return ResourceManager.GetString("STCURNO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Current date.
        '''</summary>
        Friend ReadOnly Property STCURRDT() As String
            Get
                Return ResourceManager.GetString("STCURRDT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Current No.
        '''</summary>
        Friend ReadOnly Property STCURRNO() As String
            Get
                Return ResourceManager.GetString("STCURRNO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to STD Cost.
        '''</summary>
        Friend ReadOnly Property STDCOST() As String
            Get
                Return ResourceManager.GetString("STDCOST", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Value.
        '''</summary>
        Friend ReadOnly Property STDVALUE() As String
            Get
                Return ResourceManager.GetString("STDVALUE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Taking Freq.
        '''</summary>
        Friend ReadOnly Property STFREQ() As String
            Get
                Return ResourceManager.GetString("STFREQ", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to students in.
        '''</summary>
        Friend ReadOnly Property STIN() As String
            Get
                Return ResourceManager.GetString("STIN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Info.
        '''</summary>
        Friend ReadOnly Property STINFO() As String
            Get
                Return ResourceManager.GetString("STINFO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock In.
        '''</summary>
        Friend ReadOnly Property STK_QTY_VALUE() As String
            Get
                Return ResourceManager.GetString("STK_QTY_VALUE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Connect to Stock Interface.
        '''</summary>
        Friend ReadOnly Property STKINTERFACE() As String
            Get
                Return ResourceManager.GetString("STKINTERFACE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Qty Code.
        '''</summary>
        Friend ReadOnly Property STKQTYCODE() As String
            Get
                Return ResourceManager.GetString("STKQTYCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Take Approval.
        '''</summary>
        Friend ReadOnly Property STKTAKEAPPROVAL() As String
            Get
                Return ResourceManager.GetString("STKTAKEAPPROVAL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Allow stock take per year.
        '''</summary>
        Friend ReadOnly Property STKTAKEPERYEAR() As String
            Get
                Return ResourceManager.GetString("STKTAKEPERYEAR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Take Tolerance.
        '''</summary>
        Friend ReadOnly Property STKTAKETOLERANCE() As String
            Get
                Return ResourceManager.GetString("STKTAKETOLERANCE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Last date.
        '''</summary>
        Friend ReadOnly Property STLASTDT() As String
            Get
                Return ResourceManager.GetString("STLASTDT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Last No.
        '''</summary>
        Friend ReadOnly Property STLASTNO() As String
            Get
                Return ResourceManager.GetString("STLASTNO", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Location List.
        '''</summary>
        Friend ReadOnly Property STLP() As String
            Get
                Return ResourceManager.GetString("STLP", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Name.
        '''</summary>
        Friend ReadOnly Property STNAME() As String
            Get
                Return ResourceManager.GetString("STNAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Qty.
        '''</summary>
        Friend ReadOnly Property STOCK_QTY() As String
            Get
                Return ResourceManager.GetString("STOCK_QTY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Update Summary.
        '''</summary>
        Friend ReadOnly Property STOCK_UPD() As String
            Get
                Return ResourceManager.GetString("STOCK_UPD", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Stock Balance.
        '''</summary>
        Friend ReadOnly Property STOCKBALANCE() As String
            Get
                Return ResourceManager.GetString("STOCKBALANCE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to students out.
        '''</summary>
        Friend ReadOnly Property STOUT() As String
            Get
                Return ResourceManager.GetString("STOUT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Status.
        '''</summary>
        Friend ReadOnly Property STSTATUS() As String
            Get
                Return ResourceManager.GetString("STSTATUS", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Student.
        '''</summary>
        Friend ReadOnly Property STUDENT() As String
            Get
                Return ResourceManager.GetString("STUDENT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Student has cancel.
        '''</summary>
        Friend ReadOnly Property StudentCancel() As String
            Get
                Return ResourceManager.GetString("StudentCancel", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Student Diary.
        '''</summary>
        Friend ReadOnly Property STUDENTDIARY() As String
            Get
                Return ResourceManager.GetString("STUDENTDIARY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Student First Name.
        '''</summary>
        Friend ReadOnly Property STUDENTFIRSTNAME() As String
            Get
                Return ResourceManager.GetString("STUDENTFIRSTNAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Students in.
        '''</summary>
        Friend ReadOnly Property STUDENTIN() As String
            Get
                Return ResourceManager.GetString("STUDENTIN", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Students List.
        '''</summary>
        Friend ReadOnly Property STUDENTLIST() As String
            Get
                Return ResourceManager.GetString("STUDENTLIST", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Student List at This Month End.
        '''</summary>
        Friend ReadOnly Property STUDENTLISTATTHISMONTHEND() As String
            Get
                Return ResourceManager.GetString("STUDENTLISTATTHISMONTHEND", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Student Name.
        '''</summary>
        Friend ReadOnly Property STUDENTNAME() As String
            Get
                Return ResourceManager.GetString("STUDENTNAME", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to students out.
        '''</summary>
        Friend ReadOnly Property STUDENTOUT() As String
            Get
                Return ResourceManager.GetString("STUDENTOUT", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Student Receivable Inquiry.
        '''</summary>
        Friend ReadOnly Property STUDENTRECEIVABLEINQUIRY() As String
            Get
                Return ResourceManager.GetString("STUDENTRECEIVABLEINQUIRY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Style Designer.
        '''</summary>
        Friend ReadOnly Property STYLEDESIGNER() As String
            Get
                Return ResourceManager.GetString("STYLEDESIGNER", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Subcategory.
        '''</summary>
        Friend ReadOnly Property SUBCATEGORY() As String
            Get
                Return ResourceManager.GetString("SUBCATEGORY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sub Code.
        '''</summary>
        Friend ReadOnly Property SUBCODE() As String
            Get
                Return ResourceManager.GetString("SUBCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Subscription.
        '''</summary>
        Friend ReadOnly Property SUBSCRIPTION() As String
            Get
                Return ResourceManager.GetString("SUBSCRIPTION", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Subscription Date.
        '''</summary>
        Friend ReadOnly Property SUBSCRIPTIONDATE() As String
            Get
                Return ResourceManager.GetString("SUBSCRIPTIONDATE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Summary.
        '''</summary>
        Friend ReadOnly Property SUMMARY() As String
            Get
                Return ResourceManager.GetString("SUMMARY", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Description.
        '''</summary>
        Friend ReadOnly Property SUPP_DESCR() As String
            Get
                Return ResourceManager.GetString("SUPP_DESCR", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Control Account.
        '''</summary>
        Friend ReadOnly Property SUPPCNTRL() As String
            Get
                Return ResourceManager.GetString("SUPPCNTRL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Sup Code.
        '''</summary>
        Friend ReadOnly Property SUPPCODE() As String
            Get
                Return ResourceManager.GetString("SUPPCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Invoice Reference.
        '''</summary>
        Friend ReadOnly Property SUPPINVREF() As String
            Get
                Return ResourceManager.GetString("SUPPINVREF", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Supplier Item Code.
        '''</summary>
        Friend ReadOnly Property SUPPITEMCODE() As String
            Get
                Return ResourceManager.GetString("SUPPITEMCODE", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Supress Stock Taking.
        '''</summary>
        Friend ReadOnly Property SUPPRESSSTOCKTAKING() As String
            Get
                Return ResourceManager.GetString("SUPPRESSSTOCKTAKING", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Supress Revaluation2.
        '''</summary>
        Friend ReadOnly Property SUPPREVAL() As String
            Get
                Return ResourceManager.GetString("SUPPREVAL", resourceCulture)
            End Get
        End Property

        '''<summary>
        '''  Looks up a localized string similar to Supress Stock taking.
        '''</summary>
        Friend ReadOnly Property SUPSTKTAKE() As String
            Get
                Return ResourceManager.GetString("SUPSTKTAKE", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
