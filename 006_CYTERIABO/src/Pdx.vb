' Represents one PDX slip as a CSLA editable business object. Each slip is keyed by slip number
' and school ID, within the business entity code held in _DTB. The shared factories go through the
' CSLA data portal to the private DataPortal_Create, DataPortal_Fetch and DataPortal_Delete
' handlers, while Save sends new and changed objects to DataPortal_Insert, which also serves
' updates. GetIdValue produces the composite ID string "pdxNo:schoolID", and CompareTo, NewBO and
' GetBO parse it back. Validation rules come from a table schema plus a student-school check, and
' each server-side portal call clears the PDXInfoList cache.
Imports Csla.Data
Imports Csla.Validation
Imports System.ComponentModel
Imports System.Security
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.Linq.Helper
<Serializable()> _
Public Class PDX
    Inherits Csla.BusinessBase(Of PDX)
    Implements IGenPartObject, IComparable

#Region " BO Properties and Methods "

    ''' <summary>
    ''' Schema key passed to TableSchema.GetTableSchema in AddBusinessRules to load per-field
    ''' required flags and regex patterns.
    ''' </summary>
    Public Const RES_SchemaPDX As String = "SCHEMAPDX"

    ''' <summary>
    ''' Business entity code taken from velvatixContext.CurrentBECode in the constructor; it filters
    ''' every fetch and delete query and is sent on insert, but no property exposes it.
    ''' </summary>
    Private _DTB As String
    Private _pdxNo As String
    Private _schoolID As String
    Private _stcode As String
    Private _amount As SmartFloat
    ''' <summary>
    ''' Stored title column; on save it is rebuilt from _pdxType padded to 30 characters followed by
    ''' _serviceType padded to 15, so a value assigned through Title is replaced at that point.
    ''' </summary>
    Private _title As String
    Private _descriptn As String
    Private _entry As String
    Private _entryDate As SmartDate
    ''' <summary>
    ''' Set only by the constructor, Approval, ClonePDX and DataPortal_Fetch; no property setter
    ''' changes it.
    ''' </summary>
    Private _status As PDXStatus
    Private _aprroved As String
    Private _apprDate As SmartDate
    Private _apprComments As String
    Private _reference As String
    Private _serviceType As String
    Private _schoolYear As String
    Private _pdxType As String
  
    ''' <summary>
    ''' Key fields are read-only and marked as the data key for binding; DataPortal_Create,
    ''' DataPortal_Fetch and ClonePDX are the only places that assign them.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property PdxNo() As String
        Get
            Return _pdxNo
        End Get
    End Property
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Schoolid() As String
        Get
            Return _schoolID
        End Get
    End Property
    Public Property Stcode() As String
        Get
            Return _stcode
        End Get
        Set(ByVal value As String)
            ' Writable setters share one pattern: check write permission, turn Nothing into an
            ' empty string so the field never holds Nothing for later Equals and Trim calls, and
            ' raise PropertyHasChanged only when the value differs, so reassigning the same text
            ' leaves the object clean.
            CanWriteProperty("Stcode", True)
            If value Is Nothing Then value = String.Empty
            If Not _stcode.Equals(value) Then
                _stcode = value
                PropertyHasChanged("Stcode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Looks up the student for the current Stcode; StCode_Validation uses the same lookup.
    ''' </summary>
    Public Function GetStInfo() As STInfo
        Return STInfoList.GetSTInfo(_stcode)
    End Function

    Public Property Amount() As String
        Get
            Return _amount.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Amount", True)
            If value Is Nothing Then value = String.Empty
            If Not _amount.Equals(value) Then
                _amount.Text = value
                PropertyHasChanged("Amount")
            End If
        End Set
    End Property
    Public Property Title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Title", True)
            If value Is Nothing Then value = String.Empty
            If Not _title.Equals(value) Then
                _title = value
                PropertyHasChanged("Title")
            End If
        End Set
    End Property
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
    Public Property Entry() As String
        Get
            Return _entry
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Entry", True)
            If value Is Nothing Then value = String.Empty
            If Not _entry.Equals(value) Then
                _entry = value
                PropertyHasChanged("Entry")
            End If
        End Set
    End Property
    Public ReadOnly Property EntryDate() As String
        Get
            Return _entryDate.Text
        End Get
    End Property
    Public ReadOnly Property Status() As PDXStatus
        Get
            Return _status
        End Get
    End Property
    ''' <summary>
    ''' Changes _status without PropertyHasChanged, so on its own it does not mark the object dirty
    ''' and Save would throw NOTDIRTY unless another property also changed.
    ''' </summary>
    Public Sub Approval()
        _status = PDXStatus.Approved
    End Sub

    Public Property Aprroved() As String
        Get
            Return _aprroved
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Aprroved", True)
            If value Is Nothing Then value = String.Empty
            If Not _aprroved.Equals(value) Then
                _aprroved = value
                PropertyHasChanged("Aprroved")
            End If
        End Set
    End Property
    Public Property ApprDate() As String
        Get
            Return _apprDate.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("ApprDate", True)
            If value Is Nothing Then value = String.Empty
            If Not _apprDate.Equals(value) Then
                _apprDate.Text = value
                PropertyHasChanged("ApprDate")
            End If
        End Set
    End Property
    Public Property ApprComments() As String
        Get
            Return _apprComments
        End Get
        Set(ByVal value As String)
            CanWriteProperty("ApprComments", True)
            If value Is Nothing Then value = String.Empty
            If Not _apprComments.Equals(value) Then
                _apprComments = value
                PropertyHasChanged("ApprComments")
            End If
        End Set
    End Property
    Public Property Reference() As String
        Get
            Return _reference
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Reference", True)
            If value Is Nothing Then value = String.Empty
            If Not _reference.Equals(value) Then
                _reference = value
                PropertyHasChanged("Reference")
            End If
        End Set
    End Property
    Protected Overrides Function GetIdValue() As Object
        ' Trimmed key pair joined by a colon, e.g. slip "P01 " and school "S1" give "P01:S1";
        ' CompareTo, NewBO and GetBO parse this format.
        Return String.Format("{0}:{1}", _pdxNo.Trim(), _schoolID.Trim())
    End Function
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
        Dim actualID As String = IDObject.ToString()

        ' The pattern matches the text before the first colon and each run after a colon, so
        ' "P01:S1" yields "P01" and "S1"; an ID with no colon gives a single match, so indexing
        ' the second one throws, and anything after a second colon is ignored.
        Dim ID As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(actualID, "(?<=[\:])[^\:]*|^[^\:]*")
        Dim ComparedPdxNo As String = ID(0).Value.Trim()
        Dim ComparedSchoolid As String = ID(1).Value.Trim()

        ' Orders by slip number first and uses school ID only to break ties, so "P01:S2" sorts
        ' after "P01:S1" but before "P02:S1".
        If _pdxNo.Trim() < ComparedPdxNo Then
            Return -1
        ElseIf _pdxNo.Trim() > ComparedPdxNo Then
            Return 1
        Else
            If _schoolID.Trim() < ComparedSchoolid Then
                Return -1
            ElseIf _schoolID.Trim() > ComparedSchoolid Then
                Return 1
            Else
                Return 0
            End If
        End If
    End Function
    Public Property ServiceType() As String
        Get
            Return _serviceType
        End Get
        Set(ByVal value As String)

            If value Is Nothing Then value = String.Empty

            If Not _serviceType.Equals(value) Then
                _serviceType = value
                PropertyHasChanged("ServiceType")
            End If
        End Set
    End Property
    Public Property SchoolYear() As String
        Get
            Return _schoolYear
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _schoolYear.Equals(value) Then
                _schoolYear = value
                PropertyHasChanged("SchoolYear")
            End If
        End Set
    End Property
    Public Property PdxType() As String
        Get
            Return _pdxType
        End Get
        Set(ByVal value As String)

            If value Is Nothing Then value = String.Empty
            If Not _pdxType.Equals(value) Then
                _pdxType = value
                PropertyHasChanged("PdxType")
            End If
        End Set
    End Property
    Public Overloads Shared Function StCode_Validation(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
        Dim obj As PDX = DirectCast(Target, PDX)
        ' Fails when the student's current school differs from this slip's school, and the message
        ' names the slip's school ID.
        If STInfoList.GetSTInfo(obj._stcode).CurrentSchoolId <> obj._schoolID Then
            e.Description = String.Format("Học sinh không học trường {0}", obj._schoolID)
            Return False
        End If
        Return True
    End Function
    Private Sub AddSharedCommonRules()
        ' Registered on Stcode at priority 1, the same priority as the schema regex rules, while
        ' schema required rules use priority 0.
        ValidationRules.AddRule(AddressOf StCode_Validation, "Stcode", 1)
    End Sub
    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        ' Rules come from schema rows: a Required value of "Y", in any case and with surrounding
        ' spaces allowed, adds a required-string rule, and a non-empty RegexPattern adds a regex
        ' match rule for that field.
        For Each F As Field In TableSchema.GetTableSchema(RES_SchemaPDX)
            If F.Required.ToUpper.Trim = "Y" Then ValidationRules.AddRule(AddressOf CommonRules.StringRequired, F.FieldName, 0)
            If Not String.IsNullOrEmpty(F.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(F.FieldName, F.RegexPattern), 1)
            End If
        Next
        MyBase.AddBusinessRules()
    End Sub
#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' A new slip of the current business entity, entered by the current user.
    ''' </summary>
    Private Sub New()
        _DTB = velvatixContext.CurrentBECode
        _pdxNo = String.Empty
        _schoolID = String.Empty
        _stcode = String.Empty
        _title = String.Empty
        _descriptn = String.Empty
        _entry = velvatixContext.CurrentUserCode
        ' New slips start in Create status, the same value ClonePDX resets copies to.
        _status = PDXStatus.Create
        _aprroved = String.Empty
        _apprComments = String.Empty
        _reference = String.Empty
        _serviceType = String.Empty
        _schoolYear = String.Empty
        _pdxType = String.Empty
    End Sub

    ''' <summary>
    ''' Builds an instance directly through the private constructor, bypassing the data portal, so
    ''' no key is set and the rule check in DataPortal_Create does not run.
    ''' </summary>
    Public Shared Function BlankPDX() As PDX
        Return New PDX()
    End Function

    Public Shared Function NewPDX(ByVal pPdxNo As String, ByVal pSchoolid As String) As PDX
        ' The duplicate check queries the database through ExistsCommand rather than the cached
        ' PDXInfoList, and a taken key is reported as a SecurityException built from the NOACCESS
        ' resource.
        If KeyDuplicated(pPdxNo, pSchoolid) Then
            Throw New SecurityException(String.Format(SatResourceProxy.ResStr("NOACCESS"), SatResourceProxy.ResStr("PDX")))
        End If
        Return Csla.DataPortal.Create(Of PDX)(New Criteria(pPdxNo, pSchoolid))
    End Function
    Public Shared Function NewBO(ByVal ID As String) As PDX
        ' Splits a composite ID such as "P01:S1" exactly as CompareTo does, then delegates to
        ' NewPDX, which still performs the duplicate check.
        Dim actualID As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
        Dim pdxNo As String = actualID(0).Value.Trim()
        Dim schoolid As String = actualID(1).Value.Trim()
        Return NewPDX(pdxNo, schoolid)
    End Function

    Public Shared Function GetPDX(ByVal pPdxNo As String, ByVal pSchoolid As String) As PDX
        Return Csla.DataPortal.Fetch(Of PDX)(New Criteria(pPdxNo, pSchoolid))
    End Function
    Public Shared Function GetBO(ByVal ID As String) As PDX
        Dim actualID As System.Text.RegularExpressions.MatchCollection = System.Text.RegularExpressions.Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
        Dim pdxNo As String = actualID(0).Value.Trim()
        Dim schoolid As String = actualID(1).Value.Trim()
        Return GetPDX(pdxNo, schoolid)
    End Function

    Public Shared Sub DeletePDX(ByVal pPdxNo As String, ByVal pSchoolid As String)
        Csla.DataPortal.Delete(New Criteria(pPdxNo, pSchoolid))
    End Sub

    Public Overrides Function Save() As PDX
        ' Refuses an unchanged object and one with broken rules, each with a resource-based
        ' ValidationException, before committing pending edits and letting CSLA choose insert,
        ' update or delete.
        If Not IsDirty Then Throw New Csla.Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        If Not IsSavable Then
            Throw New Csla.Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("PDX")))
        End If
        ApplyEdit()
        Return MyBase.Save()
    End Function
    Public Function ClonePDX(ByVal pPdxNo As String, ByVal pSchoolid As String) As PDX
        ' The copy keeps the student, amount, title parts, entry user and _DTB but receives the
        ' new key and loses its approval data; MarkNew makes its next Save run DataPortal_Insert.
        Dim B As PDX = MyBase.Clone()
        B._pdxNo = pPdxNo
        B._schoolID = pSchoolid
        B._status = PDXStatus.Create
        B._aprroved = String.Empty
        B._apprDate.Text = String.Empty
        B._apprComments = String.Empty
        B.MarkNew()
        B.ApplyEdit()
        Return B
    End Function

    <Csla.RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        _pdxNo = criteria._pdxNo
        ' An empty school ID in the criteria falls back to psmContext.SchoolID.
        If String.IsNullOrEmpty(criteria._schoolid) Then
            _schoolID = psmContext.SchoolID
        Else
            _schoolID = criteria._schoolid
        End If
        ' Checking rules at once marks a new slip invalid until its required fields and
        ' student-school match are satisfied.
        ValidationRules.CheckRules()
    End Sub

  
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Dim tr As Criteria = criteria
        Using db As ContextManager(Of SchoolDataContext) = ContextManager(Of SchoolDataContext).GetDataContext
            ' _DTB here still holds the constructor's value, so only rows of the current business
            ' entity are read; with no matching row the object keeps its constructor defaults, and
            ' with several rows the last one read wins.
            Dim result = From _PDX In db.DataContext.psmPDXes _
                            Where _PDX.DTB = _DTB AndAlso _PDX.PDX_NO = tr._pdxNo AndAlso _PDX.SchoolID = tr._schoolid


            For Each psmPDX In result
                _DTB = psmPDX.DTB.Trim
                _pdxNo = psmPDX.PDX_NO.Trim
                _schoolID = psmPDX.SchoolID.Trim
                _stcode = psmPDX.STCODE.Trim
                _amount.Float = psmPDX.AMOUNT
                _title = psmPDX.TITLE.Trim
                _descriptn = psmPDX.DESCRIPTN.Trim
                ' Splits the title with the same fixed layout that DataPortal_Insert builds: type
                ' in the first 30 characters, service type in the next 15.
                _pdxType = Str.FitRight(_title, 30, " "c).Trim
                ' Padding restores the 45-character layout even though titles are stored trimmed:
                ' "FEE", 27 spaces and "BUS" is stored as 33 characters, padded back to 45, and
                ' its last 15 characters trim to "BUS".
                _serviceType = Right(_title.PadRight(45), 15).Trim
                _entry = psmPDX.ENTRY.Trim
                _entryDate.Text = psmPDX.ENTRY_DATE
                ' The STATUS column holds the integer value of PDXStatus, and DataPortal_Insert
                ' writes it back with CInt.
                _status = CType(psmPDX.STATUS, PDXStatus)
                _aprroved = psmPDX.APRROVED.Trim
                _apprDate.Text = psmPDX.APPR_DATE
                _apprComments = psmPDX.APPR_COMMENTS.Trim
                _reference = psmPDX.REFERENCE.Trim
                ' SchoolYear is read from the REFERENCE column, the same column that fills
                ' Reference.
                _schoolYear = psmPDX.REFERENCE.Trim
            Next
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        Using db As ContextManager(Of SchoolDataContext) = ContextManager(Of SchoolDataContext).GetDataContext
            ' Rebuilds the title layout that DataPortal_Fetch splits apart, then sends trimmed
            ' values; the entry date sent is today's date, so each save restamps it.
            _title = _pdxType.PadRight(30) + _serviceType.PadRight(15)
            db.DataContext.psm_PDX_InsertUpdate(_DTB, _pdxNo.Trim, _schoolID.Trim, _stcode.Trim, _amount.Float, _title.Trim, _descriptn.Trim, _entry.Trim, Today().ToSunDate, CInt(_status), _aprroved.Trim, _apprDate.ToSunDate, _apprComments.Trim, _schoolYear.Trim)
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Update()
        ' Updates reuse the insert path, so new and existing slips go through the same stored
        ' call.
        DataPortal_Insert()
    End Sub

    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Deletes by the object's own key through the same handler the shared DeletePDX reaches.
        DataPortal_Delete(New Criteria(_pdxNo, _schoolID))
    End Sub
    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Dim ts As Criteria = criteria

        Using db As ContextManager(Of SchoolDataContext) = ContextManager(Of SchoolDataContext).GetDataContext
            ' Every row matching the current entity and key is removed in one SubmitChanges; if no
            ' row matches, nothing is deleted and no error is raised.
            Dim result = From _PDX In db.DataContext.psmPDXes _
                         Where _PDX.DTB = _DTB AndAlso _PDX.PDX_NO = ts._pdxNo AndAlso _PDX.SchoolID = ts._schoolid

            db.DataContext.psmPDXes.DeleteAllOnSubmit(result)
            db.DataContext.SubmitChanges()
        End Using
    End Sub
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)

        ' The cache is cleared only when the portal code actually ran on the server, after any
        ' create, fetch, save or delete.
        If Csla.ApplicationContext.ExecutionLocation = Csla.ApplicationContext.ExecutionLocations.Server Then
            PDXInfoList.InvalidateCache()
        End If

    End Sub

    ''' <summary>
    ''' Checks the cached PDXInfoList by composite ID, whereas KeyDuplicated asks the database
    ''' directly.
    ''' </summary>
    Public Shared Function Exists(ByVal ID As String) As Boolean
        Dim actualID As String = ID
        Dim T As PDXInfo = Nothing
        Return PDXInfoList.ContainsID(actualID, T)
    End Function

    ''' <summary>
    ''' Same cached lookup as above, but by the separate slip number and school ID.
    ''' </summary>
    Public Shared Function Exists(ByVal pPdxNo As String, ByVal pSchoolid As String) As Boolean
        Dim actualPdxNo As String = pPdxNo
        Dim actualSchoolid As String = pSchoolid
        Dim T As PDXInfo = Nothing
        Return PDXInfoList.ContainsCode(actualPdxNo, actualSchoolid, T)
    End Function

    Public Shared Function KeyDuplicated(ByVal pPdxNo As String, ByVal pSchoolid As String) As Boolean
        ' Runs ExistsCommand through the data portal so its count query executes wherever data
        ' access runs; the entity code is captured when the command is built.
        Dim cmd As ExistsCommand = Csla.DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pPdxNo, pSchoolid))
        Return cmd.Exists
    End Function

#End Region

#Region " IGenPartObject "

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' Routes to GetBO, so the ID must use the "pdxNo:schoolID" form.
    ''' </summary>
    Private Function getBOObject(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return GetBO(id)
    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        ' Command list is the standard reference commands, then a "|" entry, then Approval and
        ' Print.
        Dim cmds As List(Of String) = velvatix.Helper.Action.StandardReferenceCommands.ToList
        cmds.Add("|")
        cmds.Add("Approval")
        cmds.Add("Print")
        Return cmds.ToArray
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return GetType(PDX).ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        Return GetType(PDX).ToString.Leaf
    End Function

    Public Function myQueryList() As IList Implements IGenPartObject.myQueryList
        Return PDXInfoList.GetPDXInfoList
    End Function

#End Region

#Region " Private Business Classes "
    ''' <summary>
    ''' Carries the key pair to the data portal handlers and is serializable so it can reach a
    ''' remote portal; the school ID defaults to empty.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public _pdxNo As String = String.Empty
        Public _schoolid As String = String.Empty
        Public Sub New(ByVal pPdxNo As String, Optional ByVal pSchoolid As String = "")
            _pdxNo = pPdxNo
            _schoolid = pSchoolid
        End Sub
    End Class
    <Serializable()> _
    Private Class ExistsCommand
        Inherits Csla.CommandBase

        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        ' Criteria fields
        Public _DTB As String = String.Empty
        Public _pdxNo As String = String.Empty
        Public _schoolid As String = String.Empty

        Public Sub New(ByVal pPdxNo As String, ByVal pSchoolid As String)
            ' The entity code is read from the context here, before the data portal executes the
            ' command.
            _DTB = velvatixContext.CurrentBECode()
            _pdxNo = pPdxNo
            _schoolid = pSchoolid
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using db As ContextManager(Of SchoolDataContext) = ContextManager(Of SchoolDataContext).GetDataContext
                Dim result As IQueryable(Of psmPDX) = From _row In db.DataContext.psmPDXes Where _row.DTB = _DTB AndAlso _row.PDX_NO = _pdxNo AndAlso _row.SchoolID = _schoolid

                ' Exists is true when at least one row has this entity code, slip number and
                ' school ID.
                mExists = result.Count > 0
            End Using
        End Sub
    End Class
#End Region

End Class
