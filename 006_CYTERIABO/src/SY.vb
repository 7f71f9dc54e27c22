' Represents one editable record stored as a row of the shared psm_RFMSCs table. The row is found
' by three values: the database name taken from the global context "DTB", the table tag "PSY" and
' the code held in KEY_FIELDS. Factory methods send a Criteria through the CSLA data portal. Fetch
' unpacks the description, periods and closed flag from the row's PSM_DATA string through
' TableSchema, and insert or update first runs MergerFields and then calls psm_RFMSC_InsertUpdate.
' Validation rules come from the SCHEMASY table schema, and saving or deleting invalidates the
' SYInfoList cache.
Imports Csla, System, Csla.Data.DataMapper
Imports Csla.Security
Imports Csla.Validation
Imports System.Linq
Imports System.Data.Linq
Imports velvatix.Helper

<Serializable()>  _
Public Class SY
    Inherits BusinessBase(Of SY)
    Implements IGenPartObject

    ''' <summary>
    ''' Schema name passed to every TableSchema call, both for building validation rules and for
    ''' locating sub-fields inside PSM_DATA.
    ''' </summary>
    Public Const RES_SchemaSY As String = "SCHEMASY"

#Region " Business Methods "

    ''' <summary>
    ''' Database name read from the global context in the constructor; it filters every query and is
    ''' written with every insert or update.
    ''' </summary>
    Private _DTB As String = String.Empty

    ''' <summary>
    ''' Table tag stored in PSM_TB; it separates these records from other kinds of rows kept in
    ''' psm_RFMSCs.
    ''' </summary>
    Friend Const _TBL As String = "PSY"
    Private _code As String = String.Empty
    ''' <summary>
    ''' Marked as the data-object key and read-only; the code is set only by create, fetch or
    ''' CloneSY.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Code() As String
        Get
            Return _code
        End Get
    End Property
    Private _descriptn As String = String.Empty
    Public Property Descriptn() As String
        Get
            Return _descriptn
        End Get
        Set(ByVal value As String)
            ' Nothing becomes an empty string, so Equals can be called on the stored value and
            ' switching between Nothing and empty raises no change.
            If value Is Nothing Then value = String.Empty
            If Not _descriptn.Equals(value) Then
                _descriptn = value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Held as a SmartPeriod: the property reads and writes its Text, while MergerFields stores its
    ''' DBValue.
    ''' </summary>
    Private _startPeriod As New velvatix.Helper.SmartPeriod
    Public Property StartPeriod As String
        Get
            Return _startPeriod.Text
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _startPeriod.Equals(value) Then
                _startPeriod.Text = value
                PropertyHasChanged("StartPeriod")
            End If
        End Set
    End Property

    Private _endPeriod As New velvatix.Helper.SmartPeriod
    Public Property EndPeriod As String
        Get
            Return _endPeriod.Text
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _endPeriod.Equals(value) Then
                _endPeriod.Text = value
                PropertyHasChanged("EndPeriod")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Raw flag string: "Y" when closed, empty otherwise; any value that trims and lowercases to
    ''' "y" reads as True.
    ''' </summary>
    Private _closed As String = String.Empty
    Public Property Closed As Boolean
        Get
            Return _closed.Trim.ToLower = "y"
        End Get
        Set(ByVal value As Boolean)
            ' Only a real change in the Boolean state rewrites the flag and marks the object
            ' dirty; a fetched " y" set to True is left untouched.
            If (_closed.Trim.ToLower = "y") <> value Then
                If value Then
                    _closed = "Y"
                Else
                    _closed = String.Empty
                End If
                PropertyHasChanged("Closed")
            End If
        End Set
    End Property

    Private _lookup As String = String.Empty
    Public Property Lookup As String
        Get
            Return _lookup
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _lookup.Equals(value) Then
                _lookup = value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Whole PSM_DATA string as fetched; MergerFields passes it to TableSchema.SetSubData with each
    ''' mapped field, and insert or update sends it back.
    ''' </summary>
    Private _psmData As String = String.Empty

    Protected Overrides Function GetIdValue() As Object
        Return _code
    End Function
    ''' <summary>
    ''' Orders by code using VB string comparison: -1, 1 or 0 when the code sorts before, after or
    ''' equal to ID.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal ID As String) As Integer
        If _code < ID Then Return -1
        If _code > ID Then Return 1
        Return 0
    End Function

#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' Each schema field whose Required is "y" in any case gets a required-string rule, and each
    ''' field with a regex pattern gets a pattern rule. Both rules are keyed by the schema's field
    ''' name, so that name must match a property name for the rule to run on change.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        For Each f As Field In TableSchema.GetTableSchema(RES_SchemaSY)
            If f.Required.ToUpper() = "Y" Then
                ValidationRules.AddRule(AddressOf CommonRules.StringRequired, f.FieldName)
            End If

            If Not String.IsNullOrEmpty(f.RegexPattern) Then '' CAI nay chi la check format theo schema thoi
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, _
                    New CommonRules.RegExRuleArgs(f.FieldName, f.RegexPattern))
            End If
        Next

    End Sub

    Protected Overrides Sub AddBusinessRules()

        AddSharedCommonRules()

        MyBase.AddBusinessRules()
    End Sub


#End Region

    ''' <summary>
    ''' Private, so instances come from the factories; every path, including BlankSY and data portal
    ''' creation, reads DTB here.
    ''' </summary>
    Private Sub New()
        _DTB = CStr(ApplicationContext.GlobalContext("DTB"))
    End Sub

#Region " Factory Methods "

    ''' <summary>
    ''' Builds the instance without the data portal, so DataPortal_Create does not run and no rules
    ''' are checked.
    ''' </summary>
    Public Shared Function BlankSY() As Object
        Return New SY
    End Function

    ''' <summary>
    ''' Goes to DataPortal_Create, which stays on the client because of RunLocal.
    ''' </summary>
    Public Shared Function NewSY(ByVal courseID As String) As SY
        Return DataPortal.Create(Of SY)(New Criteria(courseID))
    End Function

    Public Shared Function NewBO(ByVal ID As String) As SY
        Return NewSY(ID)
    End Function

    Public Shared Function GetSY(ByVal Code As String) As SY
        Return DataPortal.Fetch(Of SY)(New Criteria(Code))
    End Function
    Public Shared Function GetBO(ByVal ID As String) As SY
        Return GetSY(ID)
    End Function


    ''' <summary>
    ''' Deletes by code through DataPortal_Delete and then also drops the cached list on the
    ''' caller's side.
    ''' </summary>
    Public Shared Sub DeleteSY(ByVal courseID As String)
        DataPortal.Delete(New Criteria(courseID))
        SYInfoList.InvalidateCache()
    End Sub

    ''' <summary>
    ''' Copies this object under a new key and marks the copy new, so saving it inserts; rules are
    ''' rechecked because the key changed.
    ''' </summary>
    Public Function CloneSY(ByVal pCode As String) As SY
        Dim child As SY = Clone()
        child._code = pCode 'key
        child.MarkNew()
        child.ValidationRules.CheckRules()

        Return child
    End Function
    ''' <summary>
    ''' Rejects an unchanged object and an invalid one with resource messages, commits pending edits
    ''' with ApplyEdit, saves, then invalidates the cached list; the object returned is the one from
    ''' the base save.
    ''' </summary>
    Public Overrides Function Save() As SY
        If Not IsDirty Then
            Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If

        If Not IsSavable Then
            Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("SY")))
        End If

        ApplyEdit()
        Save = MyBase.Save()

        SYInfoList.InvalidateCache()
    End Function

#End Region

#Region " Data Access "

    '' tam de cho Module run tren moi Cache Client (chua biet la co chay duoc tren web server hay chua welll see)
    <RunLocal()> Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        ' Only the code is set here; all other fields keep their empty defaults.
        With criteria
            _code = ._cCode
        End With
        '' vi la tren client nen can goi ValidateRule neu can
        ValidationRules.CheckRules()
    End Sub

    ''' <summary>
    ''' Only the first row matching database, table tag and code is used, and if none matches the
    ''' fields keep their defaults. Each sub-field is cut from PSM_DATA by its schema name and
    ''' trimmed.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using dataCtx = ContextManager(Of SchoolDataContext).GetDataContext
            With dataCtx.DataContext
                Dim oData = From _sy In .psm_RFMSCs _
                            Where _sy.PSM_DB = _DTB AndAlso _
                            _sy.PSM_TB = _TBL AndAlso _
                            _sy.KEY_FIELDS = criteria._cCode

                For Each psySY As psm_RFMSC In oData
                    ' End-trimmed so trailing blanks in the stored key do not reach Code.
                    _code = psySY.KEY_FIELDS.TrimEnd()
                    _lookup = psySY.LOOKUP
                    _descriptn = TableSchema.GetSubData(RES_SchemaSY, "_descriptn", psySY.PSM_DATA).Trim()
                    _startPeriod.Text = TableSchema.GetSubData(RES_SchemaSY, "_startPeriod", psySY.PSM_DATA).Trim()
                    _endPeriod.Text = TableSchema.GetSubData(RES_SchemaSY, "_endPeriod", psySY.PSM_DATA).Trim()
                    _closed = TableSchema.GetSubData(RES_SchemaSY, "_closed", psySY.PSM_DATA).Trim()
                    _psmData = psySY.PSM_DATA.TrimEnd()
                    Exit For
                Next
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Hands each editable field to TableSchema.SetSubData with its schema name and _psmData;
    ''' periods go in as DBValue, not Text. Both insert and update call this before writing
    ''' _psmData.
    ''' </summary>
    Private Sub MergerFields()
        TableSchema.SetSubData(RES_SchemaSY, "_descriptn", _descriptn, _psmData)
        TableSchema.SetSubData(RES_SchemaSY, "_startPeriod", _startPeriod.DBValue, _psmData)
        TableSchema.SetSubData(RES_SchemaSY, "_endPeriod", _endPeriod.DBValue, _psmData)
        TableSchema.SetSubData(RES_SchemaSY, "_closed", _closed, _psmData)
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        ' Insert differs from update only by this key check, which queries the database through
        ' ExistsCommand instead of the cached list that Exists reads.
        If KeyDuplicated(_code) Then
            Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("Create_AlreadyExists"), _code))
        End If
        MergerFields()
        Using dataCtx = ContextManager(Of SchoolDataContext).GetDataContext()
            With dataCtx.DataContext
                .psm_RFMSC_InsertUpdate(_DTB, _TBL, _code, _lookup, Now.ToSunDate(), _psmData)
            End With
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Update()
        MergerFields()
        Using dataCtx = ContextManager(Of SchoolDataContext).GetDataContext
            With dataCtx.DataContext
                .psm_RFMSC_InsertUpdate(_DTB, _TBL, _code, _lookup, Now.ToSunDate(), _psmData)
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Deletes by this object's own code through the same path DeleteSY uses.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_code))
    End Sub

    ''' <summary>
    ''' Queues every row matching database, table tag and code for deletion and commits them all in
    ''' one SubmitChanges; with no match nothing is deleted.
    ''' </summary>
    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using dataCtx = ContextManager(Of SchoolDataContext).GetDataContext
            With dataCtx.DataContext
                Dim tsc = From _sy In .psm_RFMSCs _
                         Where _sy.PSM_DB = _DTB AndAlso _
                         _sy.PSM_TB = _TBL AndAlso _
                         _sy.KEY_FIELDS = criteria._cCode

                For Each _sy In tsc
                    .psm_RFMSCs.DeleteOnSubmit(_sy)
                Next

                .SubmitChanges()
            End With
        End Using
    End Sub

    ''' <summary>
    ''' Invalidates the cached list after any data portal call that runs on the server; Save and
    ''' DeleteSY invalidate it again on the calling side.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
        If (ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server) Then
            SYInfoList.InvalidateCache()
        End If
    End Sub

    ''' <summary>
    ''' Answers from the cached SYInfoList rather than the database; the matching item returned
    ''' through dummy is ignored.
    ''' </summary>
    Public Shared Function Exists(ByVal pCode As String) As Boolean
        Dim pv_code = pCode '' it is key so pass CSLA check
        Dim dummy As SYInfo = Nothing
        Return SYInfoList.ContainsCode(pv_code, dummy)
    End Function
    ''' <summary>
    ''' Runs ExistsCommand through the data portal and reads the result from the command object that
    ''' comes back.
    ''' </summary>
    Private Shared Function KeyDuplicated(ByVal pCode As String) As Boolean
        Dim cmm = Csla.DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pCode))
        Return cmm.Exists
    End Function

#End Region

#Region " interface IGenPartObject Member "

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' Lets callers that hold only IGenPartObject load a record by code through GetSY.
    ''' </summary>
    Private Function IGenPartObject_getBO(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return GetSY(id)
    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        Return "SY"
    End Function

    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return SYInfoList.GetSYInfoList()
    End Function

#End Region

#Region " Nested Types "

    ''' <summary>
    ''' Serializable because it travels through the data portal; it carries only the code.
    ''' </summary>
    <Serializable()> Private Class Criteria
        Public _cCode As String
        Public Sub New(ByVal pCode As String)
            _cCode = pCode
        End Sub
    End Class


    ''' <summary>
    ''' Counts rows with this database, table tag and code where the data portal runs; DTB is
    ''' captured when the command is built and travels with it.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand : Inherits CommandBase
        Private _DTB As String = String.Empty
        Public _code As String '' input
        Private mExists As Boolean '' output
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property
        Public Sub New(ByVal pCode As String)
            MyBase.New()
            _DTB = CStr(ApplicationContext.GlobalContext("DTB"))
            _code = pCode
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using dataCtx = ContextManager(Of SchoolDataContext).GetDataContext
                With dataCtx.DataContext
                    '' vi truong hop nay field ma se duoc mo hinh hoa tu FIELD_DEFinition nhung ko co ben V_ nen chi dung table thoi
                    Dim csc = From _sy In .psm_RFMSCs _
                             Where _sy.PSM_DB = _DTB AndAlso _
                             _sy.PSM_TB = _TBL AndAlso _
                             _sy.KEY_FIELDS = _code

                    ' True for one or more matching rows.
                    mExists = csc.Count > 0
                End With
            End Using
        End Sub

    End Class

#End Region

End Class
