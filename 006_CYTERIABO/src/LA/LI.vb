Imports Csla
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports QDBO.ConstantTable.REF_DATA
Imports velvatix.Helper.Action
Imports velvatix.BO

Namespace LA
''' <summary>
''' LI - LINK INTERFACE object
''' </summary>
<Serializable()>
Public Class LI
    Inherits BusinessBase(Of LI)
    Implements IGenPartObject, IComparable
    Private _DTB As String = String.Empty

#Region " Business Methods "

    ' The data objects.
    Private Const _SUNTB As String = "PLI"
    Private _liCode As String = String.Empty
    Private _lookUp As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _updated As SmartDate

    ''' <summary>
    ''' Returns Nothing for any lookup without a matching case, so callers must handle a Nothing
    ''' source.
    ''' </summary>
    Public Function MyInterfaceableSource() As System.Collections.IEnumerable
        Select Case _lookUp
            Case "_ME"
                Return BO.PI.MInfoList.GetInterfaceableMovements()
            Case "CJH"
                Return CJInfoList.GetInterfaceableCJ()
            Case "POD"

        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' Builds a journal for the key range KeyFrom..KeyTo without saving it, so an interface
    ''' definition can be tried out before use.
    ''' </summary>
    Public Function Test(ByVal KeyFrom As String, ByVal KeyTo As String) As JI
        Dim _ji As JI = JI.NewJI

        Dim _LIList As LILineInfoList = LILineInfoList.Get_LI_Set_ByCode(_liCode)
        _LIList.FillLedgerJournal(_ji, KeyFrom, KeyTo)
        ' Multi-currency is applied before the rule check, so the rules see the final amounts.
        _ji.Apply_Multi_Currency()
        _ji.CheckRules()
        Return _ji

    End Function

#Region "Inventory Transaction Importing from TD to IA"

    ''' <summary>
    ''' ByRef lets a caller pass Nothing and get back the journal created here; the bulk overloads
    ''' pass one shared journal so every key adds to it.
    ''' </summary>
    Private Shared Function IC2LA(ByRef _ji As JI, ByVal key As String) As Integer
        Dim icl As PI.IAList = BO.PI.IAList.GetIAListByImportKey(key)


        If _ji Is Nothing Then
            _ji = JI.NewJI
        End If

        If icl.Count > 0 Then
            ' The interface code comes from the first record's movement type only, so all records
            ' under one import key are expected to share the same GL interface.
            Dim LIcode As String = icl(0).MvmntTypeInfo.GlInterface
            Dim _LIList As LILineInfoList = LILineInfoList.Get_LI_Set_ByCode(LIcode)
            _LIList.FillLedgerJournal(_ji, key, "")
        End If
        ' Returns the total line count of the shared journal, not the number of lines added for
        ' this key.
        Return _ji.Count
    End Function

    ''' <summary>
    ''' Trich nhap du lieu cho 1 batch ic
    ''' </summary>
    ''' <param name="batchNo"></param>
    ''' <remarks></remarks>
    Public Shared Function IC2LA(ByVal batchNo As String) As JI
        Dim _ji As JI = JI.NewJI
        IC2LA(_ji, batchNo)
        _ji.Apply_Multi_Currency()
        _ji.CheckRules()
        Return _ji
    End Function

    ''' <summary>
    ''' [ket chuyen tat ca du lieu IC chua ket chuyen vao so nhat ky - IA]
    ''' </summary>
    ''' <param name="KeyList"></param>
    ''' <returns>JI</returns>
    ''' <remarks>
    ''' [theo gia dinh ET da he thong chi thuc hien o HO]
    ''' [Hien tai ET tao ra (so luong) IA co so Chung tu theo ma chung tu IC]
    ''' [GL tao ra MOT Chung tu IA co so chung tu theo so BATCH]
    ''' </remarks>
    Public Shared Function IC2LA(ByVal KeyList As IEnumerable(Of String)) As JI
        Dim _ji As JI = JI.NewJI

        ' An empty list returns an empty journal with no cache invalidation or rule check. A
        ' Nothing list throws here.
        If KeyList.Count = 0 Then Return _ji

        ' The caches are cleared first so definitions edited since the last load are used for
        ' every key in this run.
        LIInfoList.InvalidateCache()
        LILineInfoList.InvalidateCache()
        BO.PI.MDInfoList.InvalidateCache()
        ' Keys are sorted, then made distinct, so each key is filled exactly once, in ascending
        ' order, and duplicates cannot double journal lines.
        For Each key In _
            (From no In KeyList _
             Order By no _
             Select no).Distinct
            IC2LA(_ji, key)
            Next

        _ji.Apply_Multi_Currency()
        _ji.CheckRules()
        Return _ji
    End Function


    ''' <summary>
    ''' Danh dau da trich du lieu sang so nhat ky
    ''' </summary>
    ''' <param name="KeyList"></param>
    ''' <remarks>
    ''' [hien tai: Dau danh dau luu o cot [TEXT_LINK] trong bang [SMMFMOV]]
    ''' [chuc nang nay chi thuc hien o HO]
    ''' [theo gia dinh ET da he thong chi thuc hien o HO]
    ''' [Hien tai ET tao ra (so luong) IA co so Chung tu theo ma chung tu IC]
    ''' [GL tao ra MOT Chung tu IA co so chung tu theo so BATCH]
    ''' </remarks>
    Public Shared Sub MarkICAsInterfaced(ByVal KeyList As IEnumerable(Of String))
        ' Defaults to one empty literal so the IN list is never empty, because an empty IN () is a
        ' SQL syntax error.
        Dim s As String = "''"
        If Not KeyList Is Nothing AndAlso KeyList.Count > 0 Then
            ' Each key becomes one quoted literal with embedded quotes doubled. Nothing entries
            ' become ''.
            s = String.Join(",", (From b As String In KeyList Select String.Format("'{0}'", If(b, String.Empty).Replace("'", "''"))).ToArray())
        End If
        '[GL tao ra MOT Chung tu IA co so chung tu theo so BATCH]
        Dim strSQL As String
        ' A row is marked when ANAL_M0 + ':' + BATCH_NO equals a key, so keys must use that exact
        ' form.
        strSQL = <Script> UPDATE SMMFMOV<%= CurrentBECode() %> SET [LINKED_TEXT] = 'Y' WHERE ANAL_M0 + ':' + BATCH_NO IN (<%= s %>)</Script>.Value
        SQLCommander.RunInsertUpdate(strSQL, "")

        'nhat ky chi tiet
        ALOG.Log("IC2LA", s, "Inventory transactions", "MarkedAsInt")
    End Sub


#End Region

#Region "Cash Journal Importing from TD to IA"

    Private Shared Function CJ2LA(ByRef _ji As JI, ByVal key As String) As Integer

        Dim cjil As CJInfoList = CJInfoList.GetCJInfoListByImportKey(key)
        If _ji Is Nothing Then
            _ji = JI.NewJI
        End If

        If cjil.Count > 0 Then
            Dim LIcode As String = cjil(0).GetJSInfo.GlInterface
            Dim _LIList As LILineInfoList = LILineInfoList.Get_LI_Set_ByCode(LIcode)
            _LIList.FillLedgerJournal(_ji, key, "")
        End If
        Return _ji.Count
    End Function

    Public Shared Function CJ2LA(ByVal KeyList As IEnumerable(Of String)) As JI
        Dim _ji As JI = JI.NewJI
        ' Same rules as IC2LA: an empty list returns an empty journal, and a Nothing list throws.
        If KeyList.Count = 0 Then Return _ji

        LIInfoList.InvalidateCache()
        LILineInfoList.InvalidateCache()
        JSInfoList.InvalidateCache()
        For Each key In _
            (From no In KeyList _
             Order By no _
             Select no).Distinct
            CJ2LA(_ji, key)
        Next
        _ji.Apply_Multi_Currency()
        _ji.CheckRules()
        Return _ji
    End Function

    ''' <summary>
    ''' Danh dau da trich du lieu sang so nhat ky
    ''' </summary>
    ''' <param name="KeyList"></param>
    ''' <remarks></remarks>
    Public Shared Sub MarkCJAsInterfaced(ByVal KeyList As IEnumerable(Of String), Optional ByVal pActivity As String = "MarkedAsInt", Optional pmsg As String = "Cash transactions")
        Dim s As String = "''"
        If Not KeyList Is Nothing AndAlso KeyList.Count > 0 Then
            s = String.Join(",", (From b As String In KeyList Select String.Format("'{0}'", If(b, String.Empty).Replace("'", "''"))).ToArray())
        End If

        Dim strSQL As String
        ' ENTRY_BY keeps its first 4 characters and gets 'Y' as the fifth; anything after the
        ' fifth is dropped. Keys must be ANAL_T0 + ':' + JRNAL_NO left-padded with zeros to 10
        ' digits. For example, ANAL_T0 "AB" with JRNAL_NO 42 must be passed as "AB:0000000042".
        strSQL = <Script>
                  UPDATE psmCJH<%= CurrentBECode() %> 
                     SET [ENTRY_BY] = SUBSTRING(ENTRY_BY,1,4) + 'Y'
                     WHERE ANAL_T0 + ':' + right('0000000000' + (CONVERT(varchar, JRNAL_NO)),10) IN (<%= s %>)
                 </Script>.Value
        SQLCommander.RunInsertUpdate(strSQL, "")

        'nhat ky chi tiet
        ALOG.Log("CJ2LA", KeyList, pmsg, pActivity)
    End Sub

#End Region

    Public Shared Sub CheckWorkingSiteMustBeAtHO()
        ' Throws unless SchoolID is exactly "00".
        If cyteriaContext.SchoolID <> "00" Then
            ExceptionThower.BusinessRuleStop("Chức năng này chỉ thực hiện ở Trung tâm")
        End If

    End Sub

    <System.ComponentModel.DataObjectField(True, False)>
    Public ReadOnly Property LiCode() As String
        Get
            Return _liCode
        End Get
    End Property

    Public Property LookUp() As String
        Get
            Return _lookUp
        End Get
        Set(ByVal value As String)
            CanWriteProperty("LookUp", True)
            ' Nothing is stored as an empty string, so the Equals call never sees Nothing and
            ' change notification fires only on a real change.
            If value Is Nothing Then value = String.Empty
            If Not _lookUp.Equals(value) Then
                _lookUp = value
                PropertyHasChanged("LookUp")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Ma cua module
    ''' </summary>
    ''' <returns></returns>
    Public Function LinkSourceCode() As String
        'lay du lieu danh muc cua module
        Dim value As String = String.Empty
        ' Takes the first module whose Code matches case-insensitively. Returns an empty string
        ' when none matches.
        For Each code As String In
            (From info In SimpleInfoLists.GetModules
             Where info.Code.Equals(_lookUp, StringComparison.OrdinalIgnoreCase)
             Select info.LookUp)

            value = code
            Exit For
        Next

        Return value
    End Function

    Public Property Descriptn() As String
        Get
            Return _descriptn
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Descriptn", True)
            If value Is Nothing Then value = String.Empty
            If Not _descriptn.Equals(value) Then
                _descriptn = value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property

    Public ReadOnly Property Updated() As String
        Get
            Return _updated.Text
        End Get
    End Property

#End Region

#Region " Business Methods "

    Protected Overrides Function GetIdValue() As Object
        Return _liCode
    End Function


    ''' <summary>
    ''' phuong thuc xac dinh vi tri dung cho bo tieu chi khi thuc hien sap xep
    ''' </summary>
    ''' <param name="IDObject"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
        ' A Nothing argument throws. Both sides are trimmed and compared with VB string operators,
        ' which follow the project's Option Compare setting.
        Dim ID As String = IDObject.ToString()
        Dim Id_a As String = ID.ToString().Trim()
        If _liCode.Trim() < Id_a Then
            Return -1
        ElseIf _liCode.Trim() > Id_a Then
            Return 1
        Else
            Return 0
        End If
    End Function

    Public ReadOnly Property Lines() As List(Of LILineInfo)
        Get
            ' Re-queries on every access and returns a new list, so changes to that list are not
            ' saved.
            Return LILineInfoList.Get_LI_Set_ByCode(_liCode).ToList
        End Get
    End Property

#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' Bat buoc ma module phai duoc dinh nghia
    ''' </summary>
    ''' <typeparam name="T"></typeparam>
    ''' <param name="target"></param>
    ''' <param name="e"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Shared Function ModuleDictionary(Of T As LI)(ByVal target As T, ByVal e As RuleArgs) As Boolean

        Dim moduleLki As String = target.LookUp

        ' Contains here uses the default case-sensitive comparison, unlike the case-insensitive
        ' lookup in LinkSourceCode.
        If Not SimpleInfoLists.GetModules.Select(Function(info) _
                                                     info.Code).Contains(moduleLki) Then
            e.Description = String.Format(ResStr("Interface Dictionary {0} is not exists"), moduleLki)
            Return False
        End If

        Return True
    End Function

    Private Sub AddSharedCommonRules()
        'use common rules here

        ValidationRules.AddRule(Of LI)(AddressOf ModuleDictionary(Of LI), "LookUp", 1)
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()

        'default Mandatory and Regextpattern rules
        For Each field As ClassField In ClassSchema(Of LI)._fieldList
            If field.Required Then
                ' Required checks get priority 0, so they run before the priority-1 module and
                ' regex rules.
                ValidationRules.AddRule(AddressOf CommonRules.StringRequired, field.FieldName, 0)
            End If
            If Not String.IsNullOrEmpty(field.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(field.FieldName, field.RegexPattern), 1)
            End If
        Next
        MyBase.AddBusinessRules()
    End Sub


#End Region

#Region " Constructors "

    Private Sub New()
        _DTB = velvatixContext.CurrentBECode
        ' require use of Factory methods
    End Sub

#End Region

#Region " Factory Methods "

    Public Shared Function BlankLI() As LI
        Return New LI
    End Function

    Public Shared Function NewLI(ByVal pLiCode As String) As LI
        ' This checks the database through ExistsCommand, not the cached list that Exists reads.
        If KeyDuplicated(pLiCode) Then
            ExceptionThower.BusinessRuleStop(ResStr("NOACCESS"), ResStr("LI"))
        End If
        Return DataPortal.Create(Of LI)(New Criteria(pLiCode))
    End Function
    Public Overloads Shared Function NewBO(ByVal ID As String) As LI
        ' A Nothing ID throws. The key is trimmed before use, as in GetBO.
        Dim Id_a As String = ID.ToString().Trim()
        Return NewLI(Id_a)
    End Function

    Public Shared Function GetLI(ByVal pLiCode As String) As LI
        Return DataPortal.Fetch(Of LI)(New Criteria(pLiCode))

    End Function
    Public Overloads Shared Function GetBO(ByVal ID As String) As LI
        Dim Id_a As String = ID.ToString().Trim()
        Return GetLI(Id_a)
    End Function


    ''' <summary>
    ''' Lines are deleted together with the header, so the line cache is cleared as well.
    ''' </summary>
    Public Shared Sub DeleteLI(ByVal pLiCode As String)
        DataPortal.Delete(New Criteria(pLiCode))
        LILineInfoList.InvalidateCache()
    End Sub

    Public Overrides Function Save() As LI
        ' Saving an unchanged object throws rather than doing nothing.
        If Not IsDirty Then Throw New ValidationException(ResStr("NOTDIRTY"))
        If Not IsSavable Then Throw New ValidationException(String.Format(ResStr("INVALID"), ResStr("LI")))

        ApplyEdit()
        ' The list cache is cleared before saving so the next list load rereads it.
        LIInfoList.InvalidateCache()

        Return MyBase.Save()
    End Function

    Public Function CloneLI(ByVal ID As String) As LI
        ' initialize a Business Object clone 
        Dim cloneBO As LI = MyBase.Clone()
        ' assign the KEY_FIELDS property with a new ID value
        Dim Id_a As String = ID.ToString().Trim()
        ' Only the header gets the new key. Lines reads rows by code, so the clone has no lines
        ' until they are stored under the new code.
        cloneBO._liCode = Id_a
        ' mark the clone as a new object, meaning will use insert and not update  to add a new BO into the database
        cloneBO.MarkNew()
        ' should be called to ensure column properties validation rules are 
        ' re-run when a control is bound to a property, value assigned to columns for cloned object.
        cloneBO.ApplyEdit()
        Return cloneBO
    End Function


#End Region


#Region " Data Access "
#Region "Stored Procedures "

#End Region

    ' used to pass multiple criteria parameters to data access layer    
    <Serializable()> _
    Private Class Criteria
        Public _liCode As String = String.Empty
        Public Sub New(ByVal pLiCode As String)
            _liCode = pLiCode
        End Sub
    End Class

    <Serializable()>
    Private Class ExistsCommand
        Inherits CommandBase
        Public _DTB As String = String.Empty
        Public _liCode As String = String.Empty
        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal pLiCode As String)
            _DTB = velvatixContext.CurrentBECode
            _liCode = pLiCode
        End Sub

        ''' <summary>
        ''' Always goes to the database and is scoped by business entity, the "PLI" table tag and
        ''' the exact key.
        ''' </summary>
        Protected Overrides Sub DataPortal_Execute()
            Using dbContext = ContextManager(Of REF_DATADataContext).GetDataContext()
                With dbContext.DataContext
                    Dim q = From _row In .velvatix_RFMSCs _
                    Where _row.VELVATIX_DB = _DTB _
                      AndAlso _row.VELVATIX_TB = _SUNTB _
                      AndAlso _row.KEY_FIELDS = _liCode _
                    Select _row
                    mExists = q.Count > 0
                End With
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' can cu vao tham so da nhap vao de truy van du lieu
    ''' </summary>
    ''' <param name="criteria"></param>
    ''' <remarks></remarks>

    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        ' Rules are checked at creation so a new object shows missing fields at once.
        _liCode = criteria._liCode
        ValidationRules.CheckRules()
    End Sub

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using dbContext = ContextManager(Of REF_DATADataContext).GetDataContext()
            With dbContext.DataContext
                Dim q = From _LI In .velvatix_RFMSCs _
                        Where _LI.VELVATIX_DB = _DTB _
                          AndAlso _LI.VELVATIX_TB = _SUNTB _
                          AndAlso _LI.KEY_FIELDS = criteria._liCode _
                        Select _LI

                ' If several rows match, the last one wins. If none match, the fields stay empty.
                For Each objLI As velvatix_RFMSC In q
                    _liCode = objLI.KEY_FIELDS.Trim
                    _lookUp = objLI.LOOKUP.Trim
                    _descriptn = objLI.PSM_DATA.Trim
                    _updated.Text = objLI.UPDATED.Trim
                Next

            End With
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        Using dbContext = ContextManager(Of REF_DATADataContext).GetDataContext()
            ' One insert-update call serves both insert and update, so DataPortal_Update delegates
            ' here. The updated date is stamped with today's date.
            dbContext.DataContext.velvatix_RFMSC_InsertUpdate(_DTB, _
                                                         _SUNTB, _
                                                         _liCode, _
                                                         _lookUp, _
                                                         Today.ToSunDate, _
                                                         _descriptn)

        End Using
    End Sub

    Protected Overrides Sub DataPortal_Update()
        DataPortal_Insert()
    End Sub

    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_liCode))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using dbContext = ContextManager(Of REF_DATADataContext).GetDataContext()
            With dbContext.DataContext
                'Ap dung co che lang nghe!
                'doan nay de xoa. cho du trong hay ngoai transaction

                Dim q = From _LI In .velvatix_RFMSCs _
                       Where _LI.VELVATIX_DB = _DTB _
                          AndAlso _LI.VELVATIX_TB = _SUNTB _
                          AndAlso _LI.KEY_FIELDS = criteria._liCode _
                       Select _LI

                ' The header is committed before the lines are removed, so a failure in the line
                ' step leaves lines without a header.
                .velvatix_RFMSCs.DeleteAllOnSubmit(q)
                .SubmitChanges()

                'xu ly d@ng chi tiet
                Dim q2 = From _LILine In .velvatix_RFMSCs _
                       Where _LILine.VELVATIX_DB = _DTB _
                       AndAlso _LILine.VELVATIX_TB = "LIL" _
                       Select _LILine

                ' Every "LIL" row for this business entity is loaded and filtered in memory,
                ' because the Str.FitRight test cannot run as SQL.
                For Each objLine In q2
                    If Str.FitRight(objLine.KEY_FIELDS, 5, " "c).Trim = criteria._liCode Then
                        .velvatix_RFMSCs.DeleteOnSubmit(objLine)
                    End If
                Next

                .SubmitChanges()

            End With
        End Using
    End Sub


    ''' <summary>
    ''' Thuc hien sau khi ket thuc giao dich CSDL
    ''' </summary>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
        ' The list cache is cleared only when the data portal ran on the server.
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            LIInfoList.InvalidateCache()
        End If
    End Sub

    ''' <summary>
    ''' phuong thuc chi kiem tra su ton tai
    ''' </summary>
    ''' <param name="pLiCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function Exists(ByVal pLiCode As String) As Boolean
        Dim _Id As String = pLiCode
        Dim objInfo As LIInfo = Nothing
        ' Answers from the cached list, so it can lag the database until the cache is cleared.
        ' KeyDuplicated reads the database directly.
        If LIInfoList.ContainsCode(_Id, objInfo) Then Return True
        Return False
    End Function


    ''' <summary>
    ''' phuong thuc chi kiem tra su ton tai theo key
    ''' </summary>
    ''' <param name="pLiCode"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function KeyDuplicated(ByVal pLiCode As String) As Boolean
        Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pLiCode))
        Return cmd.Exists

    End Function

#End Region

#Region " IGenPartObject Members "

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function GetBOObject(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return GetBO(id)
    End Function

    Public Overloads Function myCommands() As String() Implements IGenPartObject.myCommands
        Dim cmds As New List(Of String)
        cmds.AddRange(StandardReferenceCommands)
        cmds.Add("|")
        cmds.Add("Test")

        Return cmds.ToArray
    End Function

    Public Overloads Function myFullName() As String Implements IGenPartObject.myFullName
        Return GetType(LI).ToString
    End Function

    Public Overloads Function myName() As String Implements IGenPartObject.myName
        Return GetType(LI).ToString.Leaf
    End Function

    Public Overloads Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return LIInfoList.GetLIInfoList
    End Function

#End Region

End Class
End Namespace
