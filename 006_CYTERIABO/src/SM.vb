Imports velvatix.Helper
Imports System.Data.SqlClient
Imports Csla
Imports velvatix.Security
Imports Csla.Validation
Imports velvatix
Imports System.Xml.Linq
Imports System.Text.RegularExpressions

''' <summary>
''' Editable business object for one row of the movement table whose name ends in the `DTB` suffix.
''' Its shared helpers build and save "I" (in) and "O" (out) movements, and it also runs several
''' hand-built SQL statements. The stored DESCRIPTN column packs a 3-character EnterBy prefix in
''' front of the description text.
''' </summary>
<Serializable()> _
Public Class SM
    Inherits BusinessBase(Of SM)

    ''' <summary>
    ''' Applies only when the trimmed school ID is exactly four letters or digits, and then drops
    ''' its first two characters: "0712" gives "12". StudentMove stores the destination followed by
    ''' the current school, so for those rows the result is the school that made the request. The
    ''' replace runs on the untrimmed value.
    ''' </summary>
    Public ReadOnly Property TransferInFrom() As String
        Get
            If (Me._schoolID.Trim.MatchesRegExp("^[A-Za-z0-9]{4}$", False)) Then
                Return Regex.Replace(Me._schoolID, "^.{2}", String.Empty)
            Else
                Return String.Empty
            End If
        End Get
    End Property
    ''' <summary>
    ''' Records an incoming movement for the current school and saves it at once. An empty code
    ''' returns silently. A student whose quantities already sum above zero for this year is stopped
    ''' before any row is built.
    ''' </summary>
    Public Shared Sub StudentIn(ByVal StCode As String, ByVal RD As SmartDate, ByVal SD As SmartDate, ByVal SY As String, ByVal desc As String, ByVal qty As Integer)
        If StCode = String.Empty Then Exit Sub
        If SM.Exists(StCode, SY) Then
            ' The business-rule message is formatted with the current school ID from psmContext.
            ExceptionThower.BusinessRuleStop("Học sinh đang học trong trường {0}", psmContext.SchoolID)
        End If
        Dim mv As SM = BlankSM()
        mv.Stcode = StCode
        mv.MvmntType = "I"
        mv.RegDate = RD.DBValue
        mv.StartDate = SD.DBValue
        mv.EnterBy = Context.velvatixContext.CurrentUserCode()
        mv._mvmntRef = SY
        mv.Descriptn = desc
        ' Pass a positive count; AddInsertParameters takes the absolute value and picks the sign
        ' from MvmntType.
        mv.Qty = qty
        mv.ApplyEdit()
        mv.Save()
    End Sub
    ''' <summary>
    ''' Same steps as StudentIn but with type "O" and no existence check. Because of the "O", the
    ''' quantity is stored negative: qty 1 is saved as -1.
    ''' </summary>
    Public Shared Sub StudentOut(ByVal StCode As String, ByVal RD As SmartDate, ByVal SD As SmartDate, ByVal SY As String, ByVal desc As String, ByVal qty As Integer)
        If StCode = String.Empty Then Exit Sub
        Dim mv As SM = BlankSM()
        mv.Stcode = StCode
        mv.MvmntType = "O"
        mv.RegDate = RD.DBValue
        mv.StartDate = SD.DBValue
        mv.EnterBy = Context.velvatixContext.CurrentUserCode()
        mv._mvmntRef = SY
        mv.Descriptn = desc
        mv.Qty = qty
        mv.ApplyEdit()
        mv.Save()
    End Sub

    Public Shared Function StudentMove(ByVal StCode As String, ByVal DestinationSchoolId As String, ByVal SY As String, ByVal effectiveDate As SmartDate, ByVal Description As String) As SM
        If StCode = String.Empty Then Return Nothing
        Dim mv As SM = BlankSM()
        mv._schoolID = String.Format("{0}{1}", DestinationSchoolId, psmContext.SchoolID)
        mv.Descriptn = Description
        mv._status = "AWAIT_APPR"
        mv.Stcode = StCode
        mv.SchoolYear = SY
        mv.MvmntType = "I"
        mv.Qty = 1
        mv.RegDate = effectiveDate.DBValue
        mv.StartDate = effectiveDate.DBValue
        mv.ApplyEdit()
        ' Because the status is pending, ExecuteInsert then deletes any other pending rows for
        ' this student and year.
        Return mv.Save()
    End Function
    ''' <summary>
    ''' Same as the overload above, then saves the supplied finData as well, but only when it is not
    ''' empty.
    ''' </summary>
    Public Shared Function StudentMove(ByVal StCode As String, ByVal DestinationSchoolId As String, ByVal SY As String, ByVal effectiveDate As SmartDate, ByVal Description As String, ByVal finData As SM_FinData) As SM
        If StCode = String.Empty Then Return Nothing
        Dim mv As SM = BlankSM()
        mv._schoolID = String.Format("{0}{1}", DestinationSchoolId, psmContext.SchoolID)
        mv.Descriptn = Description
        mv._status = "AWAIT_APPR"
        mv.Stcode = StCode
        mv.SchoolYear = SY
        mv.MvmntType = "I"
        mv.Qty = 1
        mv.RegDate = effectiveDate.DBValue
        mv.StartDate = effectiveDate.DBValue
        mv.ApplyEdit()
        Dim result As SM = mv.Save()
        If Not finData.isEmpty Then
            ' finData is saved only after the movement insert, so the saved result already carries
            ' the line number GetNextLineNo assigned.
            finData.CloneIDFromSM(result)
            finData.ApplyEdit()
            finData.Save()
        End If
        Return result

    End Function
    ''' <summary>
    ''' Runs an UPDATE that sets MVMNT_TYPE to its own value on the row matching this line number
    ''' and school, and returns the result of RunInsertUpdate. School "00" may do this for any row.
    ''' Other schools only touch rows carrying their own school ID and get 0 otherwise.
    ''' </summary>
    Public Function SendData() As Integer
        If (psmContext.SchoolID = "00") Then
            ' XElement serves as a text builder here: each string added becomes text, and Value
            ' returns all of it joined.
            Dim builder As New XElement("script")
            builder.Add(vbLf & "UPDATE    psmSTMOV" & Context.velvatixContext.CurrentBECode)
            builder.Add(vbLf & "SET       MVMNT_TYPE = MVMNT_TYPE" & vbLf &
             "WHERE     (LINE_NO = " & Me._lineNo & ") AND (SchoolID = '" & SqlText(Me._schoolID) & "')" & vbLf &
                      "                      ")
            Dim sql As String = builder.Value
            Return velvatix.BO.SQLCommander.RunInsertUpdate(sql, "")
        End If
        If Not Me._schoolID = psmContext.SchoolID Then
            Return 0
        End If
        Dim builder2 As New XElement("script")
        builder2.Add(vbLf & "UPDATE    psmSTMOV" & Context.velvatixContext.CurrentBECode)
        builder2.Add(vbLf & "SET              MVMNT_TYPE = MVMNT_TYPE" & vbLf &
         "WHERE     (LINE_NO = " & Me._lineNo & ") AND (SchoolID = '" & SqlText(Me._schoolID) & "')" & vbLf &
                  "                      ")
        Dim reportsql As String = builder2.Value
        Return velvatix.BO.SQLCommander.RunInsertUpdate(reportsql, "")
    End Function
    ''' <summary>
    ''' Finds the newest row in psmSTMOVREV with a positive quantity for this student, year and
    ''' current school, ordering by REG_DATE and then LINE_NO, both descending. It then rewrites
    ''' that row's description and sets both of its dates to newRegDate.
    ''' </summary>
    Public Shared Sub UpdateNewStudentInInfo(ByVal SchoolYear As String, ByVal StCode As String, ByVal newDesc As String, ByVal newRegDate As String)

        Dim builder As New XElement("Script")
        builder.Add(vbLf & "SELECT TOP 1 LINE_NO FROM psmSTMOVREV WHERE STCODE='" & SqlText(StCode) & "' AND MVMNT_REF='" & SqlText(SchoolYear) & "' AND SchoolID='" & psmContext.SchoolID & "' AND QTY>0 " & vbLf &
"ORDER BY REG_DATE DESC, LINE_NO DESC" & vbLf &
                      "                      ")
        Dim sqlFindLineNo As String = builder.Value.Trim

        Dim LineNo As Integer = velvatix.BO.SQLCommander.GetScalarInteger(sqlFindLineNo, "")

        ' Assigned line numbers start at 1, so a result of 0 is taken to mean no matching row.
        If LineNo = 0 Then
            Exit Sub
        End If

        ' FetchObject reads the first 3 characters of DESCRIPTN as EnterBy, so the current user
        ' code goes in front here too. The result is handed to Str.FitRight with width 50 and
        ' space padding.
        Dim newDescReal As String = Str.FitRight(Context.velvatixContext.CurrentUserCode & newDesc.TrimEnd, 50, " "c)

        builder = New XElement("Script")
        builder.Add(vbLf & "UPDATE psmSTMOVREV SET DESCRIPTN='" & SqlText(newDescReal) & "' , REG_DATE='" & SqlText(newRegDate) & "', START_DATE='" & SqlText(newRegDate) & "' WHERE SchoolID='" & psmContext.SchoolID & "' AND LINE_NO=" & LineNo)
        Dim sql As String = builder.Value

        velvatix.BO.SQLCommander.RunInsertUpdate(sql, "")

    End Sub

    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal: O'Hara becomes
    ''' O''Hara.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

#Region " Business Properties and Methods "


    ''' <summary>
    ''' DataObjectField(True, True) marks this as the primary key and identity for data-bound tools.
    ''' </summary>
    <System.ComponentModel.DataObjectFieldAttribute(True, True)> _
 Public ReadOnly Property LineNo() As Integer
        Get
            ' With True as the second argument, the CSLA check throws if the current user may not
            ' read this property.
            CanReadProperty("LineNo", True)
            Return _lineNo
        End Get
    End Property
    Public ReadOnly Property SchoolID() As String
        Get
            CanReadProperty("SchoolID", True)
            Return _schoolID
        End Get
    End Property
    Public Property Stcode() As String
        Get
            CanReadProperty("Stcode", True)
            Return _stcode
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Stcode", True)
            ' Null is normalised to empty, so the field never holds Nothing. PropertyHasChanged
            ' only fires on a real change, which marks the object dirty and reruns the rules for
            ' Stcode.
            If value Is Nothing Then value = String.Empty
            If _stcode.Equals(value) = False Then
                _stcode = value
                PropertyHasChanged("Stcode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Looks the student up through STInfoList on every call; nothing is cached.
    ''' </summary>
    Public Function StudentInfo() As STInfo
        Return STInfoList.GetSTInfo(Me._stcode)
    End Function
    Public ReadOnly Property StudentName() As String
        Get
            ' The raw text from the reader is stored as is and converted with VNI2UniCode on each
            ' read.
            Return StrUtilities.VNI2UniCode(_studentName)
        End Get
    End Property
    Public ReadOnly Property StudentFirstName() As String
        Get
            Return StrUtilities.VNI2UniCode(_studentFirstName)
        End Get
    End Property
    Public ReadOnly Property CurrentSchoolId() As String
        Get
            Return _currentSchoolId
        End Get
    End Property
    Public ReadOnly Property CurrentClassId() As String
        Get
            Return _currentClassId
        End Get
    End Property
    Public ReadOnly Property CurrentClassGroup() As String
        Get
            ' Pads to at least two characters and keeps the first two: "10A1" gives "10" and "5"
            ' gives "5 ".
            Return Left(_currentClassId.PadRight(2), 2)
        End Get
    End Property
    Public Property MvmntType() As String
        Get
            CanReadProperty("MvmntType", True)
            Return _mvmntType
        End Get
        Set(ByVal value As String)

            CanWriteProperty("MvmntType", True)
            If value Is Nothing Then value = String.Empty
            If _mvmntType.Equals(value) = False Then
                _mvmntType = value
                PropertyHasChanged("MvmntType")
            End If

        End Set
    End Property
    Public ReadOnly Property MvmntType1() As String
        Get
            ' Only "I", in any case, gives the first label; "O", empty and any other value give
            ' the second.
            Return If(_mvmntType.Equals("I", StringComparison.OrdinalIgnoreCase), "Tăng", "Giảm")
        End Get
    End Property
    Public ReadOnly Property FromTo()
        Get
            ' Returns the two digits that follow "FROM:" or "TO:", case-insensitive, taking the
            ' first match: "to:34 xyz" gives "34". Returns an empty string when neither appears.
            Return Regex.Match(_descriptn, "(?<=FROM:)[0-9]{2}|(?<=TO:)[0-9]{2}", RegexOptions.IgnoreCase).Value
        End Get
    End Property
    Public Property EnterBy() As String
        Get
            CanReadProperty("EnterBy")
            Return _enterBy
        End Get
        Set(ByVal value As String)

            CanWriteProperty("EnterBy", True)
            If value Is Nothing Then value = String.Empty
            If _enterBy.Equals(value) = False Then
                _enterBy = value
                PropertyHasChanged("EnterBy")
            End If

        End Set
    End Property
    ''' <summary>
    ''' No authorization check and no PropertyHasChanged here, so changing Status alone does not
    ''' make the object dirty or savable.
    ''' </summary>
    Public Property Status() As String
        Get
            Return _status
        End Get
        Set(ByVal value As String)
            _status = Nz(value, String.Empty)
        End Set
    End Property

    ''' <summary>
    ''' Only 47 characters survive a round trip: FetchObject reads characters 4 to 50 of the stored
    ''' column back into this field, trailing spaces included.
    ''' </summary>
    Public Property Descriptn() As String
        Get
            Return _descriptn
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _descriptn.Equals(value) = False Then
                _descriptn = value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exposes MVMNT_REF, which this class uses to hold the school-year code.
    ''' </summary>
    Public Property SchoolYear() As String
        Get
            Return _mvmntRef
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _mvmntRef.Equals(value) = False Then
                _mvmntRef = value
                PropertyHasChanged("SchoolYear")
            End If
        End Set
    End Property

    Public Property RegDate() As String
        Get
            Return _regDate.Text
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If _regDate.Equals(value) = False Then
                ' Setting Text parses the string into the SmartDate. The getter returns the
                ' formatted text again.
                _regDate.Text = value
                PropertyHasChanged("RegDate")
            End If
        End Set
    End Property
    Friend ReadOnly Property SRegDate() As SmartDate
        Get
            Return _regDate
        End Get
    End Property
    ''' <summary>
    ''' Week number taken from the registration date through Date2Week.
    ''' </summary>
    Public Function RegWeek() As Integer
        Return Date2Week.Convert(_regDate.[Date])
    End Function
    Public Property StartDate() As String
        Get
            CanReadProperty("StartDate", True)
            Return _startDate.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("StartDate", True)
            If value Is Nothing Then value = String.Empty
            If _startDate.Equals(value) = False Then
                _startDate.Text = value
                PropertyHasChanged("StartDate")
            End If
        End Set
    End Property
    Public ReadOnly Property SStartDate() As SmartDate
        Get
            Return _startDate
        End Get
    End Property
    Public Function StartWeek() As Integer
        Return Date2Week.Convert(_startDate.[Date])
    End Function
    ''' <summary>
    ''' Holds the count without a sign; the sign is applied only when the row is written.
    ''' </summary>
    Public Property Qty() As Integer
        Get
            CanReadProperty("Qty", True)
            Return _qty
        End Get
        Set(ByVal value As Integer)
            CanWriteProperty("Qty", True)
            If _qty.Equals(value) = False Then
                _qty = value
                PropertyHasChanged("Qty")

            End If
        End Set
    End Property
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}", _lineNo, _schoolID)
    End Function
    Public Function CompareTo(ByVal ID As String) As Integer
        If _lineNo < CDbl(ID) Then
            Return -1
        ElseIf _lineNo > CDbl(ID) Then
            Return 1
        Else
            Return 0
        End If
    End Function

#End Region

#Region " Validation Rules "

    Private Sub AddSharedCommonRules()
        ' The constructor never sets StartDate, so an object built by hand needs it assigned
        ' before it can pass these rules.
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Stcode")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "RegDate")
        ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "StartDate")
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub

#End Region

#Region " Authorization Rules "

    ''' <summary>
    ''' Permission keys are the full type name, with an upper-case suffix for the other actions, for
    ''' example the type name followed by ".AMEND".
    ''' </summary>
    Public Shared Function CanGetObject() As Boolean

        Return Permission.isPermited(GetType(SM).ToString())

    End Function

    Public Shared Function CanAddObject() As Boolean

        Return Permission.isPermited(String.Format("{0}.{1}", GetType(SM).ToString(), "Create".ToUpper()))

    End Function

    Public Shared Function CanEditObject() As Boolean

        Return Permission.isPermited(String.Format("{0}.{1}", GetType(SM).ToString(), "Amend".ToUpper()))

    End Function

    Public Shared Function CanDeleteObject() As Boolean

        Return Permission.isPermited(String.Format("{0}.{1}", GetType(SM).ToString(), "Delete".ToUpper()))

    End Function

#End Region

    Private _DTB As String = String.Empty
    Private _lineNo As Integer = 0
    Private _schoolID As String = String.Empty
    Private _stcode As String = String.Empty
    Private _currentSchoolId As String = String.Empty
    Private _currentClassId As String = String.Empty
    Private _studentName As String = String.Empty
    Private _studentFirstName As String = String.Empty
    Private _mvmntType As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _mvmntRef As String = String.Empty
    ''' <summary>
    ''' Public SmartDate fields; the shared helpers write DBValue strings into them through the
    ''' RegDate and StartDate properties.
    ''' </summary>
    Public _regDate As SmartDate = New SmartDate()
    Public _startDate As SmartDate = New SmartDate()
    ''' <summary>
    ''' Defaults to 1, so an object built through BlankSM counts one student.
    ''' </summary>
    Private _qty As Integer = 1
    Private _enterBy As String = String.Empty
    Private _status As String = String.Empty

    ''' <summary>
    ''' Fills in defaults from the running context: current school, current user, today as the
    ''' registration date, and the first school-year code for today.
    ''' </summary>
    Private Sub New()
        ' Prevent direct creation
        _DTB = ApplicationContext.GlobalContext("DTB")
        _schoolID = psmContext.SchoolID
        _enterBy = Context.velvatixContext.CurrentUserCode()
        _regDate.[Date] = Today
        _mvmntRef = SYInfoList.Date2FirstSYCode(Today)
    End Sub

    ''' <summary>
    ''' Applies the constructor defaults only. Unlike NewSM and NewSMChild, no rule check is run
    ''' here.
    ''' </summary>
    Public Shared Function BlankSM() As Object
        Return New SM()
    End Function

    Public Shared Function NewSM() As SM
        ' Goes through the data portal, which runs DataPortal_Create locally to check rules; the
        ' -1 line number is never used there.
        Return DataPortal.Create(Of SM)(New Criteria(-1))
    End Function
    Public Shared Function NewBO() As SM
        Return NewSM()
    End Function
    Public Shared Function GetSM(ByVal lineNo As Integer) As SM
        Return DataPortal.Fetch(Of SM)(New Criteria(lineNo))
    End Function
    Public Shared Function GetBO(ByVal ID As String) As SM
        If Not Regex.IsMatch(Nz(ID, 0), "^[0-9]+$") Then
            Throw New Exception("Line number is not valid")
        End If
        Return GetSM(CInt(ID))
    End Function

    Public Shared Sub DeleteSM(ByVal pSchoolID As String, ByVal lineNo As Integer)
        Dim target As Criteria = New Criteria(lineNo)
        ' Overrides the context school that Criteria sets by default, so this can remove a row
        ' under any school ID. DataPortal_DeleteSelf always uses the context school.
        target._schoolID = pSchoolID
        DataPortal.Delete(target)
    End Sub

    ''' <summary>
    ''' Stops early with a localised message when nothing has changed or the object cannot be saved,
    ''' then defers to CSLA. Callers should keep the object returned by the base Save.
    ''' </summary>
    Public Overrides Function Save() As SM

        If Not Me.IsDirty Then
            Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If

        If Not Me.IsSavable Then
            Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("SM")))
        End If
        Return MyBase.Save()

    End Function

#Region " Clone not Child "

    ''' <summary>
    ''' Deep copy reset to the current school and marked new, so saving it inserts a fresh row with
    ''' a new line number rather than updating the original.
    ''' </summary>
    Public Function CloneSM() As SM
        Dim result As SM = MyBase.Clone()
        result._schoolID = psmContext.SchoolID
        result.MarkNew()
        result.ValidationRules.CheckRules()
        Return result
    End Function

#End Region

#Region " Child Factory Methods "

    ''' <summary>
    ''' Child objects are saved by their parent through Insert, Update and DeleteSelf, not through
    ''' Save.
    ''' </summary>
    Friend Shared Function NewSMChild() As SM
        Dim result As SM = BlankSM
        result.MarkAsChild()
        result.ValidationRules.CheckRules()
        Return result
    End Function

    ''' <summary>
    ''' Loads a child from a reader that a list has already positioned; Fetch marks it as existing.
    ''' </summary>
    Friend Shared Function GetSM(ByVal dr As SafeDataReader) As SM

        Dim result As New SM()
        result.MarkAsChild()
        result.Fetch(dr)
        Return result

    End Function

#End Region

#Region " Data Access "

    <RunLocal()> _
    Protected Sub DataPortal_Create(ByVal criteria As Object)
        ValidationRules.CheckRules()
    End Sub

#Region "Fetch"

    ''' <summary>
    ''' Opens its own connection for a root fetch. The school filter comes from the context, not
    ''' from criteria._schoolID.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)

        Using sqlConnection As New SqlConnection(Helper.Database.LanletecConnection)
            sqlConnection.Open()
            ExecuteFetch(sqlConnection, criteria)
        End Using

    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using sqlCommand As SqlCommand = cn.CreateCommand
            sqlCommand.CommandType = CommandType.StoredProcedure

            ' The procedure name is built from the database suffix, e.g. "psm_STMOV" + suffix +
            ' "_Select".
            sqlCommand.CommandText = "psm_STMOV{XXX}_Select"
            sqlCommand.CommandText = sqlCommand.CommandText.Replace("{XXX}", _DTB)
            sqlCommand.Parameters.AddWithValue("@LINE_NO", criteria._LineNo)
            sqlCommand.Parameters.AddWithValue("@SchoolID", psmContext.SchoolID)
            Using dr As New SafeDataReader(sqlCommand.ExecuteReader())
                ' An unknown line number raises an error instead of returning an empty object.
                If Not dr.Read() Then
                    Throw New Exception("Line number not found")
                End If
                Me.FetchObject(dr)
                Me.ValidationRules.CheckRules()
            End Using
        End Using

    End Sub

#End Region

#Region "Update"

    ''' <summary>
    ''' Root insert on a fresh connection; children use Insert with their parent's connection.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()

        Using sqlConnection As New SqlConnection(Helper.Database.LanletecConnection)
            sqlConnection.Open()
            ExecuteInsert(sqlConnection)
        End Using

    End Sub

    Protected Overrides Sub DataPortal_Update()

        Using sqlConnection As New SqlConnection(Helper.Database.LanletecConnection)
            sqlConnection.Open()
            ' Skips the write when nothing changed, so no update procedure call is made.
            If Me.IsDirty Then
                ExecuteUpdate(sqlConnection)
            End If
        End Using

    End Sub

#End Region

#Region "Delete"

    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Uses Criteria's default school, which is the current context school.
        DataPortal_Delete(New Criteria(_lineNo))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)

        Using cn As New SqlConnection(Helper.Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using

    End Sub

    Private Overloads Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using sqlCommand As SqlCommand = cn.CreateCommand
            sqlCommand.CommandType = CommandType.StoredProcedure
            sqlCommand.CommandText = "psm_STMOV{XXX}_Delete"
            sqlCommand.CommandText = sqlCommand.CommandText.Replace("{XXX}", _DTB)
            sqlCommand.Parameters.AddWithValue("@LINE_NO", criteria._LineNo)
            sqlCommand.Parameters.AddWithValue("@SchoolID", criteria._schoolID)
            sqlCommand.ExecuteNonQuery()
        End Using

    End Sub

#End Region

#Region "Fetch Action"

    ''' <summary>
    ''' Child load: fill the fields, mark the object as existing so the next save updates it, then
    ''' evaluate the rules.
    ''' </summary>
    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
        MarkOld()
        ValidationRules.CheckRules()
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)

        _lineNo = dr.GetInt32("LINE_NO")
        _schoolID = dr.GetString("SchoolID").Trim()
        _stcode = dr.GetString("STCODE").Trim()

        _studentName = dr.GetString("STUDENT_NAME").Trim()
        _studentFirstName = dr.GetString("STUDENT_FIRST_NAME").Trim()
        _currentSchoolId = dr.GetString("CURRENT_SCHOOL_ID").Trim()
        _currentClassId = dr.GetString("CURRENT_CLASS_ID").Trim()

        _mvmntType = dr.GetString("MVMNT_TYPE").Trim()
        ' DESCRIPTN is padded to 50 and split: "ABCHello" gives EnterBy "ABC" and a description of
        ' "Hello" followed by 42 spaces. Shorter values still split without error.
        Dim t As String = dr.GetString("DESCRIPTN")
        _enterBy = t.PadRight(50).Substring(0, 3)
        _descriptn = t.PadRight(50).Substring(3, 47)

        _regDate.Text = dr.GetString("REG_DATE").Trim()
        ' Unlike REG_DATE, START_DATE is not trimmed before parsing.
        _startDate.Text = dr.GetString("START_DATE")
        _qty = dr.GetInt32("QTY")
        _status = dr.GetString("STATUS").Trim()
        _mvmntRef = dr.GetString("MVMNT_REF").Trim()

    End Sub

#End Region

#Region "Insert"

    Friend Sub Insert(ByVal cn As SqlConnection)

        ' A clean child is skipped; after a successful insert it is marked existing so later saves
        ' go to Update.
        If Not Me.IsDirty Then Exit Sub
        ExecuteInsert(cn)
        MarkOld()

    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)

        Using sqlCommand As SqlCommand = cn.CreateCommand
            sqlCommand.CommandType = CommandType.StoredProcedure
            sqlCommand.CommandText = "psm_STMOV{XXX}_Insert"
            sqlCommand.CommandText = sqlCommand.CommandText.Replace("{XXX}", _DTB)
            GetNextLineNo(cn)
            SetNextLineNo(cn)
            AddInsertParameters(sqlCommand)
            sqlCommand.ExecuteNonQuery()
            ' A confirmed movement becomes the latest one: any row for the same student, year and
            ' current school with a later REG_DATE is deleted.
            If _status <> "AWAIT_APPR" Then
                sqlCommand.CommandType = CommandType.Text
                ' The same command object is reused, so the procedure parameters are cleared
                ' before switching to plain text.
                sqlCommand.Parameters.Clear()
                sqlCommand.CommandText = "DELETE FROM psmSTMOV{XXX} WHERE [SchoolID] = '{@SchoolID}' AND [STCODE] = '{@STCODE}' AND REG_DATE > '{@REG_DATE}' AND [MVMNT_REF] = '{@SchoolYear}'"
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{XXX}", _DTB)
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{@REG_DATE}", _regDate.DBValue)
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{@STCODE}", SqlText(_stcode))
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{@SchoolID}", psmContext.SchoolID)
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{@SchoolYear}", SqlText(Me.SchoolYear))
                sqlCommand.ExecuteNonQuery()
            Else
                sqlCommand.CommandType = CommandType.Text
                sqlCommand.Parameters.Clear()
                sqlCommand.CommandText = "DELETE FROM psmSTMOV{XXX} WHERE [STATUS] = 'AWAIT_APPR' AND [STCODE] = '{@STCODE}' AND [LINE_NO] <> {@LINE_NO} AND [MVMNT_REF] = '{@SchoolYear}' "
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{XXX}", _DTB)
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{@STCODE}", SqlText(_stcode))
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{@SchoolID}", _schoolID)
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{@LINE_NO}", _lineNo)
                sqlCommand.CommandText = sqlCommand.CommandText.Replace("{@SchoolYear}", SqlText(Me.SchoolYear))
                sqlCommand.ExecuteNonQuery()
            End If

        End Using

    End Sub

    ''' <summary>
    ''' Takes the larger of two maxima plus 1. If the queries return 41 and 57, the line number is
    ''' 58; when both return null, DNz turns them into 0 and the number becomes 1.
    ''' </summary>
    Private Sub GetNextLineNo(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            cm.CommandText = QDFactory.Student.GetNextSTMOVLineNo()
            _lineNo = DNz(cm.ExecuteScalar(), 0) + 1
            cm.CommandText = QDFactory.Student.GetMaxLineNoFromSTMOV
            Dim lineGreatestSchoolID As Integer = DNz(cm.ExecuteScalar(), 0) + 1
            _lineNo = Math.Max(lineGreatestSchoolID, _lineNo)
        End Using
    End Sub
    ''' <summary>
    ''' Fills the SetLastJrnalNo template by text replacement (database suffix, ledger "S", the new
    ''' line number) and runs it before the insert.
    ''' </summary>
    Private Sub SetNextLineNo(ByVal cn As SqlConnection)
        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            Dim sql As String = QDFactory.Ledger.SetLastJrnalNo()
            sql = sql.Replace("@SUN_DB", _DTB)
            sql = sql.Replace("@LEDGER", "S")
            sql = sql.Replace("@JN", _lineNo)
            cm.CommandText = sql
            cm.ExecuteNonQuery()
        End Using

    End Sub
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        cm.Parameters.AddWithValue("@SchoolID", _schoolID)
        cm.Parameters.AddWithValue("@STCODE", _stcode)
        cm.Parameters.AddWithValue("@MVMNT_TYPE", _mvmntType)
        ' EnterBy is cut or padded to exactly three characters so FetchObject can split it back
        ' off: "AB" becomes "AB ".
        Dim stSendChangeNoticeTo As String = _enterBy.PadRight(3).Substring(0, 3) & _descriptn
        cm.Parameters.AddWithValue("@DESCRIPTN", stSendChangeNoticeTo)
        cm.Parameters.AddWithValue("@REG_DATE", _regDate.DBValue)
        cm.Parameters.AddWithValue("@START_DATE", _startDate.DBValue)
        Dim cnt_value As Integer = Math.Abs(_qty)
        ' The sign comes from the type, trimmed and upper-cased: qty 2 with type "o" is stored as
        ' -2, and qty -3 with type "I" as 3.
        cm.Parameters.AddWithValue("@QTY", IIf(_mvmntType.Trim.ToUpper = "O", -1 * cnt_value, 1 * cnt_value))
        cm.Parameters.AddWithValue("@NEW_ST", False)
        cm.Parameters.AddWithValue("@STATUS", _status)
        cm.Parameters.AddWithValue("@MVMNT_REF", _mvmntRef)
        cm.Parameters.AddWithValue("@LINE_NO", _lineNo)
    End Sub


#End Region

#Region "Update"

    ''' <summary>
    ''' A clean child is skipped; after the update it is marked existing again.
    ''' </summary>
    Friend Sub Update(ByVal cn As SqlConnection)

        If Not Me.IsDirty Then Exit Sub
        If MyBase.IsDirty Then
            ExecuteUpdate(cn)
            MarkOld()
        End If

    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
        Using sqlCommand As SqlCommand = cn.CreateCommand
            sqlCommand.CommandType = CommandType.StoredProcedure
            sqlCommand.CommandText = "psm_STMOV{XXX}_Update"
            sqlCommand.CommandText = sqlCommand.CommandText.Replace("{XXX}", _DTB)
            AddUpdateParameters(sqlCommand)
            sqlCommand.ExecuteNonQuery()
        End Using

    End Sub

    Private Sub AddUpdateParameters(ByVal cm As SqlCommand)
        cm.Parameters.AddWithValue("@SchoolID", _schoolID)
        cm.Parameters.AddWithValue("@STCODE", _stcode)
        cm.Parameters.AddWithValue("@MVMNT_TYPE", _mvmntType)
        Dim stSendChangeNoticeTo As String = _enterBy.PadRight(3).Substring(0, 3) & _descriptn
        cm.Parameters.AddWithValue("@DESCRIPTN", stSendChangeNoticeTo)
        cm.Parameters.AddWithValue("@REG_DATE", _regDate.DBValue)
        cm.Parameters.AddWithValue("@START_DATE", _startDate.DBValue)
        Dim cnt_value As Integer = Math.Abs(_qty)
        ' Unlike the insert, this test is case-sensitive: only an exact "O" after trimming gives a
        ' negative quantity.
        cm.Parameters.AddWithValue("@QTY", IIf(_mvmntType.Trim = "O", -1 * cnt_value, 1 * cnt_value))
        cm.Parameters.AddWithValue("@NEW_ST", False)
        cm.Parameters.AddWithValue("@LINE_NO", _lineNo)
        cm.Parameters.AddWithValue("@STATUS", _status)
        cm.Parameters.AddWithValue("@MVMNT_REF", _mvmntRef)
    End Sub

#End Region

#Region "Self Deletion"

    ''' <summary>
    ''' Rows never saved are skipped because there is nothing to remove. Afterwards the object is
    ''' marked new, so saving it again would insert it.
    ''' </summary>
    Friend Sub DeleteSelf(ByVal cn As SqlConnection)

        ' if we're not dirty then don't update the database
        If Not Me.IsDirty Then Exit Sub

        ' if we're new then don't update the database
        If Me.IsNew Then Exit Sub

        ' do the delete
        ExecuteDelete(cn, New Criteria(_lineNo))
        MarkNew()

    End Sub

#End Region


    ''' <summary>
    ''' Sums QTY for the student, year and current school. In (+1) followed by out (-1) sums to 0,
    ''' which means not present; only a sum above zero returns True.
    ''' </summary>
    Public Shared Function Exists(ByVal StCode As String, ByVal SchoolYear As String) As Boolean
        Dim builder As New XElement("Script")
        builder.Add(vbLf & "SELECT SUM(QTY) FROM psmSTMOVREV WHERE STCODE='" & SqlText(StCode) & "' AND MVMNT_REF='" & SqlText(SchoolYear) & "' AND SchoolID='" & psmContext.SchoolID & "'" & vbLf &
                      "                      ")
        Dim sql As String = builder.Value.Trim

        Return velvatix.BO.SQLCommander.GetScalarDecimal(sql, "") > 0
    End Function

    ''' <summary>
    ''' Line number and school carried through the data portal. The school defaults to the context
    ''' school, and DeleteSM may override it.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria

        Public _LineNo As Integer
        Public _schoolID As String = String.Empty
        Public Sub New(ByVal lineNo As Integer)
            _LineNo = lineNo
            _schoolID = psmContext.SchoolID
        End Sub

    End Class

#End Region

End Class
