' Represents a student movement record as an editable CSLA business object that can stand alone or
' sit as a child of SMMOVINGList. The record holds a student code, a single-letter movement type,
' and registration and start dates. Factory methods create, fetch, clone and delete it through the
' data portal. Root operations open their own connection, while the Friend Insert, Update and
' DeleteSelf methods reuse the connection the list passes in. Every stored procedure name has _DTB
' substituted for its {XXX} placeholder, fetch and delete also filter by the current school from
' psmContext, and both the root fetch and the list's child loader read rows through FetchObject.
Imports Csla
Imports velvatix.BO
Imports velvatix.Helper
Imports velvatix.Security

<Serializable()> _
Public Class SMMOV
    Inherits BusinessBase(Of SMMOV)

    ''' <summary>
    ''' Text substituted for {XXX} in each stored procedure name, set from the global context in the
    ''' constructor; a value of "A" turns psm_STMOV{XXX}_Select into psm_STMOVA_Select.
    ''' </summary>
    Private _DTB As String = String.Empty
    Private _lineNo As Integer = 0
    Private _schoolID As String = String.Empty
    Private _stcode As String = String.Empty
    Private _mvmntType As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _regDate As SmartDate = New SmartDate
    Private _startDate As SmartDate = New SmartDate
    Private _qty As Integer = 0
    Private _newSt As Boolean = False
    Private _mvmntRef As String = String.Empty
    ''' <summary>
    ''' Loaded from the row and written back unchanged; no setter exists, so the object never
    ''' changes it itself.
    ''' </summary>
    Private _status As String = String.Empty
    ''' <summary>
    ''' Marked as the identity field for data binding; it has no setter because ExecuteInsert reads
    ''' it from the database's output parameter.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, True)> _
    Public ReadOnly Property LineNo() As Integer
        Get
            CanReadProperty("LineNo", True)
            Return _lineNo
        End Get
    End Property

    Public Property SchoolID() As String
        Get
            CanReadProperty("SchoolID", True)
            Return _schoolID
        End Get
        Set(ByVal value As String)
            ' No CanWriteProperty or PropertyHasChanged call here, so changing the school neither
            ' checks write permission nor marks the object dirty, and a school change alone makes
            ' Save raise NOTDIRTY.
            value = Nz(value, String.Empty)
            _schoolID = value
        End Set
    End Property

    Public ReadOnly Property Stcode() As String
        Get
            CanReadProperty("Stcode", True)
            Return _stcode
        End Get
    End Property

    ''' <summary>
    ''' Each read calls STInfoList.GetSTInfo again with no caching, and StudentName,
    ''' StudentFirstName and ClassID each repeat that lookup.
    ''' </summary>
    Public ReadOnly Property StudentInfo() As STInfo
        Get
            Return STInfoList.GetSTInfo(_stcode)
        End Get
    End Property
    Public ReadOnly Property StudentName() As String
        Get
            Return StudentInfo.StudentName
        End Get
    End Property
    Public ReadOnly Property StudentFirstName() As String
        Get
            Return StudentInfo.StudentFirstName
        End Get
    End Property
    Public ReadOnly Property ClassID() As String
        Get
            Return StudentInfo.CurrentClassId
        End Get
    End Property


    Public ReadOnly Property MvmntType() As String
        Get
            CanReadProperty("MvmntType", True)
            Return _mvmntType
        End Get
    End Property

    Public ReadOnly Property MvmntRef() As String
        Get
            CanReadProperty("MvmntRef")
            Return _mvmntRef
        End Get
    End Property

    Public ReadOnly Property Status() As String
        Get
            Return _status
        End Get
    End Property


    Public Property Descriptn() As String
        Get
            CanReadProperty("Descriptn", True)
            Return _descriptn
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Descriptn", True)
            ' Null is stored as an empty string, and PropertyHasChanged runs only for a different
            ' value, so reassigning the same text leaves the object clean.
            If value Is Nothing Then value = String.Empty
            If Not _descriptn.Equals(value) Then
                _descriptn = value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Exposes the date as text for binding; SRegDate gives Friend code the SmartDate itself, which
    ''' SMMOVINGList uses to compare the month.
    ''' </summary>
    Public ReadOnly Property RegDate() As String
        Get
            CanReadProperty("RegDate", True)
            Return _regDate.Text
        End Get
    End Property

    Friend ReadOnly Property SRegDate() As SmartDate
        Get
            Return _regDate
        End Get
    End Property

    Public ReadOnly Property RegWeek() As Integer
        Get
            CanReadProperty("RegWeek", True)
            Return Date2Week.Convert(_regDate.Date)
        End Get
    End Property

    Public ReadOnly Property StartDate() As String
        Get
            CanReadProperty("StartDate", True)
            Return _startDate.Text
        End Get
    End Property

    Public ReadOnly Property SStartDate() As SmartDate
        Get
            Return _startDate
        End Get
    End Property

    Public ReadOnly Property StartWeek() As Integer
        Get
            CanReadProperty("StartWeek", True)
            Return Date2Week.Convert(_startDate.Date)
        End Get
    End Property

    Public Property Qty() As Integer
        Get
            CanReadProperty("Qty", True)
            Return _qty
        End Get
        Set(ByVal value As Integer)
            CanWriteProperty("Qty", True)
            If Not _qty.Equals(value) Then
                _qty = value
                PropertyHasChanged("Qty")
            End If
        End Set
    End Property

    Public Property isNewStudent() As Boolean
        Get
            ' Permission is checked under the name NewSt but the change is raised as isNewStudent,
            ' so rules or bindings must use whichever name the call in question expects.
            CanReadProperty("NewSt", True)
            Return _newSt
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("NewSt", True)
            If Not _newSt.Equals(value) Then
                _newSt = value
                PropertyHasChanged("isNewStudent")
            End If
        End Set
    End Property

#Region " Profile logic "

    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}", _lineNo, _schoolID)
    End Function

    ''' <summary>
    ''' ID goes through CDbl, so non-numeric text throws InvalidCastException; with _lineNo 7, ID
    ''' "5" returns 1 and "7" returns 0.
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer
        'return 1 if this object comes after the value of ID
        '       0 if this object is the same as the value of ID
        '       -1 if this object comes before the value of ID
        If _lineNo < CDbl(ID) Then Return -1
        If _lineNo > CDbl(ID) Then Return 1
        Return 0
    End Function

    Public Sub Approved()
        ' Runs the SQL built for this student code directly, outside the data portal; the object's
        ' fields and dirty state are left as they were.
        Dim sql As String = QDFactory.Student.StudentMovingApproved(Stcode)
        SQLCommander.RunInsertUpdate(sql, "")
    End Sub
#End Region

#Region " Validation Rules "


    Private Sub AddSharedCommonRules()
        ' add common rules that are shared between editable root object (SMMOVING) and child objects
        ValidationRules.AddRule(AddressOf Validation.CommonRules.StringRequired, "Stcode")
        ' Besides being non-empty, Stcode must be a code that STInfoList accepts.
        ValidationRules.AddRule(AddressOf STInfoList.ContainsCode, "Stcode")
        ' MvmntType must be exactly one character from the bracket set, so a two-letter value such
        ' as "IO" breaks the rule.
        ValidationRules.AddRule(AddressOf Validation.CommonRules.RegExMatch, New Validation.CommonRules.RegExRuleArgs("MvmntType", "^[I,O,i,o]$"))
        ValidationRules.AddRule(AddressOf Validation.CommonRules.StringRequired, "RegDate")
        ' The constructor sets RegDate to today, so the RegDate rule passes on a new object, but
        ' StartDate starts empty and stays broken until a start date is loaded.
        ValidationRules.AddRule(AddressOf Validation.CommonRules.StringRequired, "StartDate")
    End Sub


    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub
#End Region
#Region " Authorization Rules "

    Protected Overrides Sub AddAuthorizationRules()
    End Sub

    Public Shared Function CanGetObject() As Boolean
        Return Permission.isPermited(GetType(SM).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        ' Permission keys are the full type name of SM, a dot and the upper-cased action, giving a
        ' key that ends in ".CREATE"; CanGetObject uses the bare type name.
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(SM).ToString, "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(SM).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(SM).ToString, "Delete".ToUpper))
    End Function
#End Region

#Region " Factory Methods "

    Private Sub New()
        ' Runs for every instance, children and fetched objects included: the procedure suffix
        ' comes from the global context, the school from psmContext, the reference from the
        ' current user, and RegDate from today, until a fetch overwrites them.
        _DTB = CStr(Csla.ApplicationContext.GlobalContext("DTB"))
        _schoolID = psmContext.SchoolID
        _mvmntRef = Context.velvatixContext.CurrentUserCode
        _regDate.Date = Today
    End Sub

    Public Shared Function BlankSMMOVING() As Object
        Return New SMMOV
    End Function

    Public Shared Function NewSMMOVING() As SMMOV

        ' Add permission is checked before the data portal call, whose DataPortal_Create only
        ' evaluates the validation rules.
        If Not CanAddObject() Then _
          Throw New System.Security.SecurityException(String.Format(SatResourceProxy.ResStr("NOADDING"), SatResourceProxy.ResStr("SMMOVING")))

        Return DataPortal.Create(Of SMMOV)()
    End Function

    Public Shared Function NewBO() As SMMOV
        Return NewSMMOVING()
    End Function

    Public Shared Function GetSMMOVING(ByVal lineNo As Integer) As SMMOV
        Return DataPortal.Fetch(Of SMMOV)(New Criteria(lineNo))
    End Function
    ''' <summary>
    ''' The pattern is anchored, so only an ID made entirely of digits passes; "12a" is rejected
    ''' with the validation message.
    ''' </summary>
    Public Shared Function GetBO(ByVal ID As String) As SMMOV
        Dim patt As String = "^[0-9]+$"
        If Not System.Text.RegularExpressions.Regex.IsMatch(Nz(ID, CStr(0)), patt) Then _
            Throw New Exception("Line number is not valid")
        ' A digit string beyond the Integer range still passes the pattern but makes CInt throw
        ' OverflowException.
        Return GetSMMOVING(CInt(ID))
    End Function
    Public Shared Sub DeleteSMMOVING(ByVal lineNo As Integer)
        ' Deletes by line number alone; ExecuteDelete adds the current school from psmContext.
        DataPortal.Delete(New Criteria(lineNo))
    End Sub

    Public Overrides Function Save() As SMMOV
        ' An unchanged object raises NOTDIRTY instead of returning itself, and an object with
        ' broken rules raises INVALID before the data portal is reached.
        If Not IsDirty Then Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        If Not IsSavable Then Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("SM")))
        Return MyBase.Save()
    End Function

    Public Function CloneSMMOVING() As SMMOV
        ' The clone keeps every field, line number included, but takes the current school and is
        ' marked new, so saving it inserts a row and the output parameter replaces the line
        ' number.
        Dim newclone As SMMOV = MyBase.Clone
        newclone._schoolID = psmContext.SchoolID
        newclone.MarkNew()
        newclone.ValidationRules.CheckRules()
        Return newclone
    End Function

    Friend Shared Function NewSMMOVINGChild() As SMMOV
        Dim sm As SMMOV = CType(BlankSMMOVING(), SMMOV)
        ' Marked as a child so it is saved through SMMOVINGList.DataPortal_Update; rules are
        ' checked at once so a blank row shows its broken rules straight away.
        sm.MarkAsChild()
        sm.ValidationRules.CheckRules()
        Return sm
    End Function

    Friend Shared Function GetSMMOV(ByVal dr As Csla.Data.SafeDataReader) As SMMOV

        Dim sm As New SMMOV
        ' Fetch loads the row, marks the object old so the list later updates it rather than
        ' inserting it, and then checks the rules.
        sm.MarkAsChild()
        sm.Fetch(dr)
        Return sm

    End Function
#End Region

#Region " Data Access Portal "
    ' This region contains the methods that implement the server-side persistence
    ' and data access functionality.  The CSLA framework calls these methods as
    ' needed to fetch, update and delete objects.

    <Serializable()> _
    Private Class Criteria
        ''' <summary>
        ''' Carries only the line number; the school filter is read from psmContext when each
        ''' command is built.
        ''' </summary>
        Public _LineNo As Integer
        Public Sub New(ByVal lineNo As Integer)
            _LineNo = lineNo
        End Sub
    End Class

#Region " Data Portal methods "
    ''' <summary>
    ''' RunLocal keeps creation on the client, since nothing is read from the database and only the
    ''' rules are evaluated.
    ''' </summary>
    <RunLocal()> _
    Protected Sub DataPortal_Create(ByVal criteria As Object)
        ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlClient.SqlConnection, ByVal criteria As Criteria)
        Dim cm As SqlClient.SqlCommand = cn.CreateCommand
        Try
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_STMOV{XXX}_Select"
            cm.CommandText = cm.CommandText.Replace("{XXX}", _DTB)
            cm.Parameters.AddWithValue("@LINE_NO", criteria._LineNo)
            cm.Parameters.AddWithValue("@SchoolID", psmContext.SchoolID)
            Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
                ' A missing row raises an error rather than giving an empty object; rules are
                ' rechecked after loading so the broken-rule state matches the fetched data.
                If Not dr.Read() Then Throw New Exception("Line number not found")
                FetchObject(dr)
                ValidationRules.CheckRules()
            End Using
        Finally
            If Not cm Is Nothing Then cm.Dispose()
        End Try
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using
    End Sub


    Protected Overrides Sub DataPortal_Update()
        Dim cn As New SqlClient.SqlConnection(Database.LanletecConnection)
        Try
            cn.Open()
            ' The update command runs only when the object has changed; the connection is disposed
            ' in the Finally block either way.
            If MyBase.IsDirty Then
                ExecuteUpdate(cn)
            End If
        Finally
            If Not cn Is Nothing Then cn.Dispose()
        End Try
    End Sub

    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Uses the object's own line number, while the school again comes from psmContext rather
        ' than _schoolID.
        DataPortal_Delete(New Criteria(_lineNo))
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using
    End Sub
#End Region

#Region " Data Manipulation methods "

    Private Sub ExecuteDelete(ByVal cn As SqlClient.SqlConnection, ByVal criteria As Criteria)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_STMOV{XXX}_Delete"
            cm.CommandText = cm.CommandText.Replace("{XXX}", _DTB)
            cm.Parameters.AddWithValue("@LINE_NO", criteria._LineNo)
            cm.Parameters.AddWithValue("@SchoolID", psmContext.SchoolID)
            cm.ExecuteNonQuery()
        End Using
    End Sub

#End Region

#Region " DataReader Method "

    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
        ' Value properties
        FetchObject(dr)
        ' set object as old
        MarkOld()
        ValidationRules.CheckRules()
    End Sub

    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        _lineNo = dr.GetInt32("LINE_NO")
        ' String columns are trimmed on load, except START_DATE, which goes to SmartDate.Text as
        ' read.
        _schoolID = dr.GetString("SchoolID").Trim
        _stcode = dr.GetString("STCODE").Trim
        _mvmntType = dr.GetString("MVMNT_TYPE").Trim
        _descriptn = dr.GetString("DESCRIPTN").Trim
        _regDate.Text = dr.GetString("REG_DATE").Trim
        _startDate.Text = dr.GetString("START_DATE")
        _qty = dr.GetInt32("QTY")
        _newSt = dr.GetBoolean("NEW_ST")
        _status = dr.GetString("STATUS").Trim
        _mvmntRef = dr.GetString("MVMNT_REF").Trim
    End Sub

    Friend Sub Insert(ByVal cn As SqlClient.SqlConnection)
        ' Clean children are skipped; after the insert, MarkOld makes the next save an update.
        If Not IsDirty Then Return

        ExecuteInsert(cn)
        MarkOld()
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_STMOV{XXX}_Insert"
            cm.CommandText = cm.CommandText.Replace("{XXX}", _DTB)
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()

            ' The key the procedure assigned comes back through the output parameter; CInt throws
            ' if it is left as DBNull.
            _lineNo = CInt(cm.Parameters("@LINE_NO").Value)
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand)
        cm.Parameters.AddWithValue("@SchoolID", _schoolID)
        cm.Parameters.AddWithValue("@STCODE", _stcode)
        cm.Parameters.AddWithValue("@MVMNT_TYPE", _mvmntType)
        cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
        cm.Parameters.AddWithValue("@REG_DATE", _regDate.DBValue)
        cm.Parameters.AddWithValue("@START_DATE", _startDate.DBValue)
        ' Quantity is derived rather than taken from _qty: a type of "o" trims and upper-cases to
        ' "O" and sends -1, and any other type sends 1.
        cm.Parameters.AddWithValue("@QTY", IIf(_mvmntType.Trim.ToUpper = "O", -1, 1))
        cm.Parameters.AddWithValue("@NEW_ST", _newSt)
        cm.Parameters.AddWithValue("@STATUS", _status)
        cm.Parameters.AddWithValue("@MVMNT_REF", _mvmntRef)
        ' Added with the current value, 0 on a new object, and then switched to Output so
        ' ExecuteInsert can read the key back.
        cm.Parameters.AddWithValue("@LINE_NO", _lineNo)
        cm.Parameters("@LINE_NO").Direction = ParameterDirection.Output
    End Sub

    Friend Sub Update(ByVal cn As SqlClient.SqlConnection)

        If Not IsDirty Then Return

        If MyBase.IsDirty Then
            ExecuteUpdate(cn)
            MarkOld()
        End If
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_STMOV{XXX}_Update"
            cm.CommandText = cm.CommandText.Replace("{XXX}", _DTB)
            AddUpdateParameters(cm)
            cm.ExecuteNonQuery()
        End Using

    End Sub

    Private Sub AddUpdateParameters(ByVal cm As SqlClient.SqlCommand)
        cm.Parameters.AddWithValue("@SchoolID", _schoolID)
        cm.Parameters.AddWithValue("@STCODE", _stcode)
        cm.Parameters.AddWithValue("@MVMNT_TYPE", _mvmntType)
        cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn)
        cm.Parameters.AddWithValue("@REG_DATE", _regDate.DBValue)
        cm.Parameters.AddWithValue("@START_DATE", _startDate.DBValue)
        cm.Parameters.AddWithValue("@QTY", IIf(_mvmntType.Trim.ToUpper = "O", -1, 1))
        cm.Parameters.AddWithValue("@NEW_ST", _newSt)
        ' Here @LINE_NO is an input that selects the row to update.
        cm.Parameters.AddWithValue("@LINE_NO", _lineNo)
        cm.Parameters.AddWithValue("@STATUS", _status)
        cm.Parameters.AddWithValue("@MVMNT_REF", _mvmntRef)
    End Sub

    Friend Sub DeleteSelf(ByVal cn As SqlClient.SqlConnection)
        If Not IsDirty Then Return
        ' A new item never reached the database, so there is nothing to delete; MarkNew afterwards
        ' means a later save would insert a fresh row.
        If Me.IsNew Then Return

        ExecuteDelete(cn, New Criteria(_lineNo))
        MarkNew()
    End Sub
#End Region

#End Region

End Class
