Option Strict On
Option Explicit On


Namespace My.Resources
    
    Partial Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("ZaltaVan.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property BASEPRICE4() As String
            Get
                Return ResourceManager.GetString("BASEPRICE4", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BATCHLINE() As String
            Get
                Return ResourceManager.GetString("BATCHLINE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BATCHNO() As String
            Get
                Return ResourceManager.GetString("BATCHNO", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BC() As String
            Get
                Return ResourceManager.GetString("BC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BCHECK_VALUE() As String
            Get
                Return ResourceManager.GetString("BCHECK_VALUE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BCUI() As String
            Get
                Return ResourceManager.GetString("BCUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BD() As String
            Get
                Return ResourceManager.GetString("BD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BDIC() As String
            Get
                Return ResourceManager.GetString("BDIC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BDPI() As String
            Get
                Return ResourceManager.GetString("BDPI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BDUI() As String
            Get
                Return ResourceManager.GetString("BDUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BEHAVIORS() As String
            Get
                Return ResourceManager.GetString("BEHAVIORS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BEHAVIOURS() As String
            Get
                Return ResourceManager.GetString("BEHAVIOURS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BEN_ACC() As String
            Get
                Return ResourceManager.GetString("BEN_ACC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BEN_NAME() As String
            Get
                Return ResourceManager.GetString("BEN_NAME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BENEFICIARY_ACC() As String
            Get
                Return ResourceManager.GetString("BENEFICIARY_ACC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BH() As String
            Get
                Return ResourceManager.GetString("BH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BHELD() As String
            Get
                Return ResourceManager.GetString("BHELD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BINNAME() As String
            Get
                Return ResourceManager.GetString("BINNAME", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BK() As String
            Get
                Return ResourceManager.GetString("BK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BKUI() As String
            Get
                Return ResourceManager.GetString("BKUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BPOSTED() As String
            Get
                Return ResourceManager.GetString("BPOSTED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BRANCH() As String
            Get
                Return ResourceManager.GetString("BRANCH", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BS() As String
            Get
                Return ResourceManager.GetString("BS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BSAC() As String
            Get
                Return ResourceManager.GetString("BSAC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnAddService() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnAddService", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnAmend() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnAmend", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnAmendAllocation() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnAmendAllocation", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnAmendDetails() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnAmendDetails", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnApproval() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnApproval", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnAQ() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnAQ", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnBackColor() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnBackColor", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnBullet() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnBullet", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnCalculateDepn() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnCalculateDepn", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnCashJournal() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnCashJournal", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnCenter() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnCenter", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnColor() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnColor", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnCopy() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnCopy", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnCreate() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnCreate", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnDatabase() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnDatabase", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnDelete() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnDelete", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnDown() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnDown", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnDrillDown() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnDrillDown", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnExamine() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnExamine", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnExcel() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnExcel", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnExplode() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnExplode", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnExtract() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnExtract", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnFirst() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnFirst", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnFont() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnFont", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnGenerate() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnGenerate", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnGenerateDebit() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnGenerateDebit", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnGeneratePayment() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnGeneratePayment", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnGenerateRevenue() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnGenerateRevenue", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnHold() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnHold", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnIndentLeft() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnIndentLeft", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnIndentRight() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnIndentRight", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnLast() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnLast", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnLeft() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnLeft", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnList() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnList", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnNext() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnNext", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnNoFilter() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnNoFilter", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnNumber() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnNumber", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnPost() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnPost", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnPostReversal() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnPostReversal", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnPostRevision() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnPostRevision", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnPrevious() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnPrevious", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnPrint() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnPrint", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnRecall() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnRecall", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnRefresh() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnRefresh", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnReload() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnReload", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnRemoveService() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnRemoveService", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnReport() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnReport", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnReset() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnReset", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnRight() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnRight", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnSave() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSave", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnSaveAsPdf() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSaveAsPdf", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnSaveQD() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSaveQD", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnSchoolYear() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSchoolYear", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnSearch() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSearch", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnSelect() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSelect", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnSendData() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSendData", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnSplit() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSplit", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnStudentCancel() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnStudentCancel", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnStudentIn() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnStudentIn", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnStudentMove() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnStudentMove", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnStudentOut() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnStudentOut", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnSubtotal() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnSubtotal", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnTransferIn() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnTransferIn", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnTransferOut() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnTransferOut", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnUp() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnUp", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnUpdate() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnUpdate", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnUpdateStartDate() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnUpdateStartDate", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnValue() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnValue", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Bitmap similar to System.Drawing.Bitmap.
        '''</summary>
        Friend ReadOnly Property btnWrap() As System.Drawing.Bitmap
            Get
                Dim ob As Object = ResourceManager.GetObject("btnWrap", resourceCulture)
                Return CType(ob,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnZoomIn() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnZoomIn", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btnZoomOut() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btnZoomOut", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized System.Drawing.Icon similar to (Icon).
        '''</summary>
        Friend ReadOnly Property btsHold() As System.Drawing.Icon
            Get
                Dim ob As Object = ResourceManager.GetObject("btsHold", resourceCulture)
                Return CType(ob,System.Drawing.Icon)
            End Get
        End Property
        
        Friend ReadOnly Property BTSSELECT() As String
            Get
                Return ResourceManager.GetString("BTSSELECT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BTSSelect1() As String
            Get
                Return ResourceManager.GetString("BTSSelect1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BUDACCNT() As String
            Get
                Return ResourceManager.GetString("BUDACCNT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BUDGET() As String
            Get
                Return ResourceManager.GetString("BUDGET", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BUDGETACCOUNT() As String
            Get
                Return ResourceManager.GetString("BUDGETACCOUNT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BUDGETCHECK() As String
            Get
                Return ResourceManager.GetString("BUDGETCHECK", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BUDGETCODE() As String
            Get
                Return ResourceManager.GetString("BUDGETCODE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BUDGETRECORD() As String
            Get
                Return ResourceManager.GetString("BUDGETRECORD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BUDGETSTOP() As String
            Get
                Return ResourceManager.GetString("BUDGETSTOP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BUDGETTYPE() As String
            Get
                Return ResourceManager.GetString("BUDGETTYPE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CA() As String
            Get
                Return ResourceManager.GetString("CA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL01() As String
            Get
                Return ResourceManager.GetString("CAL01", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL02() As String
            Get
                Return ResourceManager.GetString("CAL02", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL03() As String
            Get
                Return ResourceManager.GetString("CAL03", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL04() As String
            Get
                Return ResourceManager.GetString("CAL04", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL05() As String
            Get
                Return ResourceManager.GetString("CAL05", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL06() As String
            Get
                Return ResourceManager.GetString("CAL06", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL07() As String
            Get
                Return ResourceManager.GetString("CAL07", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL08() As String
            Get
                Return ResourceManager.GetString("CAL08", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL09() As String
            Get
                Return ResourceManager.GetString("CAL09", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL10() As String
            Get
                Return ResourceManager.GetString("CAL10", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL11() As String
            Get
                Return ResourceManager.GetString("CAL11", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL12() As String
            Get
                Return ResourceManager.GetString("CAL12", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL13() As String
            Get
                Return ResourceManager.GetString("CAL13", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL14() As String
            Get
                Return ResourceManager.GetString("CAL14", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL15() As String
            Get
                Return ResourceManager.GetString("CAL15", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL16() As String
            Get
                Return ResourceManager.GetString("CAL16", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL17() As String
            Get
                Return ResourceManager.GetString("CAL17", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL18() As String
            Get
                Return ResourceManager.GetString("CAL18", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL19() As String
            Get
                Return ResourceManager.GetString("CAL19", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAL20() As String
            Get
                Return ResourceManager.GetString("CAL20", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CALCODE() As String
            Get
                Return ResourceManager.GetString("CALCODE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CALCULATEDEPN() As String
            Get
                Return ResourceManager.GetString("CALCULATEDEPN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CALCULATION() As String
            Get
                Return ResourceManager.GetString("CALCULATION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CALDEF() As String
            Get
                Return ResourceManager.GetString("CALDEF", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANCEL() As String
            Get
                Return ResourceManager.GetString("CANCEL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANCELBUTTON() As String
            Get
                Return ResourceManager.GetString("CANCELBUTTON", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTCHANGEJT() As String
            Get
                Return ResourceManager.GetString("CANNOTCHANGEJT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTCHANGEPERIOD() As String
            Get
                Return ResourceManager.GetString("CANNOTCHANGEPERIOD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTCONNECTTOSERVER() As String
            Get
                Return ResourceManager.GetString("CANNOTCONNECTTOSERVER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTCREATEJ() As String
            Get
                Return ResourceManager.GetString("CANNOTCREATEJ", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTCREATEJOURNAL() As String
            Get
                Return ResourceManager.GetString("CANNOTCREATEJOURNAL", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTEDITHOLDJ() As String
            Get
                Return ResourceManager.GetString("CANNOTEDITHOLDJ", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTLOGIN() As String
            Get
                Return ResourceManager.GetString("CANNOTLOGIN", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTPOSTREVISION() As String
            Get
                Return ResourceManager.GetString("CANNOTPOSTREVISION", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTRECALLHARDPOSTED() As String
            Get
                Return ResourceManager.GetString("CANNOTRECALLHARDPOSTED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANNOTREVERSEALLOCATED() As String
            Get
                Return ResourceManager.GetString("CANNOTREVERSEALLOCATED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CANOTFOUND() As String
            Get
                Return ResourceManager.GetString("CANOTFOUND", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CASHCOLLECTIONMODULE() As String
            Get
                Return ResourceManager.GetString("CASHCOLLECTIONMODULE", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CashJournalReversal() As String
            Get
                Return ResourceManager.GetString("CashJournalReversal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CashListingSelection() As String
            Get
                Return ResourceManager.GetString("CashListingSelection", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CASHRECEIPT() As String
            Get
                Return ResourceManager.GetString("CASHRECEIPT", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CashReceiptListing() As String
            Get
                Return ResourceManager.GetString("CashReceiptListing", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CATEGORY() As String
            Get
                Return ResourceManager.GetString("CATEGORY", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CAUI() As String
            Get
                Return ResourceManager.GetString("CAUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBUI() As String
            Get
                Return ResourceManager.GetString("CBUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBUIChanged() As String
            Get
                Return ResourceManager.GetString("CBUIChanged", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CC() As String
            Get
                Return ResourceManager.GetString("CC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CD() As String
            Get
                Return ResourceManager.GetString("CD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CDFA() As String
            Get
                Return ResourceManager.GetString("CDFA", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CDUI() As String
            Get
                Return ResourceManager.GetString("CDUI", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CDUIInvalidDTB() As String
            Get
                Return ResourceManager.GetString("CDUIInvalidDTB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CHANGEDTB() As String
            Get
                Return ResourceManager.GetString("CHANGEDTB", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CHANGEDTB1() As String
            Get
                Return ResourceManager.GetString("CHANGEDTB1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CHANGELDG() As String
            Get
                Return ResourceManager.GetString("CHANGELDG", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CHANGELEDGER() As String
            Get
                Return ResourceManager.GetString("CHANGELEDGER", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CHANGEPASSWORD() As String
            Get
                Return ResourceManager.GetString("CHANGEPASSWORD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CHANGEPERIODNOTALLOWED() As String
            Get
                Return ResourceManager.GetString("CHANGEPERIODNOTALLOWED", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CHILDITEMS() As String
            Get
                Return ResourceManager.GetString("CHILDITEMS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CITY() As String
            Get
                Return ResourceManager.GetString("CITY", resourceCulture)
            End Get
        End Property
        
    End Module
End Namespace
