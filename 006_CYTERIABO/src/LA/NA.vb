' NA edits one SSRFADD row, identified by SUN_DB plus ADD_CODE, as a CSLA editable business
' object. Each instance copies the current BE code into _DTB when it is constructed, and every
' load, save and delete it performs uses that value for SUN_DB. The factory methods go through the
' CSLA data portal, which calls the private DataPortal_ methods. Create only sets the key and
' checks rules, Fetch reads one row with plain SQL, and both insert and update run the same stored
' procedure. Validation rules are built from the ClassSchema field list, and the IGenPartObject
' members let generic callers load an NA by code or list every NA through NAInfoList.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.Generic

Imports Csla
Imports Csla.Validation
Imports Csla.Data

Imports velvatix.Helper
Imports velvatix.BO

Namespace LA
<Serializable()> _
Public Class NA
    Inherits BusinessBase(Of NA)
    Implements IGenPartObject


#Region " Properties "

    ''' <summary>
    ''' The SUN_DB value for every query this instance runs. It is set once in the constructor from
    ''' Context.velvatixContext.CurrentBECode, so an object created under one BE code keeps reading
    ''' and writing that code even if the context changes later.
    ''' </summary>
    Private _DTB As String = String.Empty

    Private _addCode As String = String.Empty
    Private _lookup As String = String.Empty
    Private _updated As New velvatix.Helper.SmartDate
    Private _address1 As String = String.Empty
    Private _address2 As String = String.Empty
    Private _address3 As String = String.Empty
    Private _address4 As String = String.Empty
    Private _address5 As String = String.Empty
    Private _address6 As String = String.Empty
    Private _telephone As String = String.Empty
    Private _contact As String = String.Empty
    Private _telex As String = String.Empty
    Private _comment1 As String = String.Empty
    Private _userArea As String = String.Empty
    Private _comment2 As String = String.Empty
    Private _eMail As String = String.Empty
    Private _webPage As String = String.Empty

    ''' <summary>
    ''' Marks AddCode as the key, not an identity, for data-binding tools. There is no setter, so
    ''' the key is assigned only by DataPortal_Create, FetchObject or CloneNA.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property AddCode() As String
        Get
            ' CSLA's read check for this property; passing True makes it throw instead of
            ' returning False when reading is denied.
            CanReadProperty("AddCode", True)
            Return _addCode
        End Get
    End Property

    Public Property Lookup() As String
        Get
            CanReadProperty("Lookup", True)
            Return _lookup
        End Get
        Set(ByVal Value As String)
            ' Every editable property below uses this same setter pattern. It checks write access,
            ' turns Nothing into an empty string so the fields never hold Nothing, and calls
            ' PropertyHasChanged only when the value really differs, which marks the object dirty
            ' and reruns that property's rules.
            CanWriteProperty("Lookup", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _lookup.Equals(Value) Then
                _lookup = Value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Exposed as text, while the value itself lives in a velvatix.Helper.SmartDate through its
    ''' Text property. AddInsertParameters sends today's date for UPDATED, not this value.
    ''' </summary>
    Public Property Updated() As String
        Get
            CanReadProperty("Updated", True)
            Return _updated.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Updated", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _updated.Equals(Value) Then
                _updated.Text = Value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property
    Public Property Address1() As String
        Get
            CanReadProperty("Address1", True)
            Return _address1
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Address1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _address1.Equals(Value) Then
                _address1 = Value
                PropertyHasChanged("Address1")
            End If
        End Set
    End Property
    Public Property Address2() As String
        Get
            CanReadProperty("Address2", True)
            Return _address2
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Address2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _address2.Equals(Value) Then
                _address2 = Value
                PropertyHasChanged("Address2")
            End If
        End Set
    End Property
    Public Property Address3() As String
        Get
            CanReadProperty("Address3", True)
            Return _address3
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Address3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _address3.Equals(Value) Then
                _address3 = Value
                PropertyHasChanged("Address3")
            End If
        End Set
    End Property
    Public Property Address4() As String
        Get
            CanReadProperty("Address4", True)
            Return _address4
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Address4", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _address4.Equals(Value) Then
                _address4 = Value
                PropertyHasChanged("Address4")
            End If
        End Set
    End Property
    Public Property Address5() As String
        Get
            CanReadProperty("Address5", True)
            Return _address5
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Address5", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _address5.Equals(Value) Then
                _address5 = Value
                PropertyHasChanged("Address5")
            End If
        End Set
    End Property
    Public Property Address6() As String
        Get
            CanReadProperty("Address6", True)
            Return _address6
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Address6", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _address6.Equals(Value) Then
                _address6 = Value
                PropertyHasChanged("Address6")
            End If
        End Set
    End Property
    Public Property Telephone() As String
        Get
            CanReadProperty("Telephone", True)
            Return _telephone
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Telephone", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _telephone.Equals(Value) Then
                _telephone = Value
                PropertyHasChanged("Telephone")
            End If
        End Set
    End Property
    Public Property Contact() As String
        Get
            CanReadProperty("Contact", True)
            Return _contact
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Contact", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _contact.Equals(Value) Then
                _contact = Value
                PropertyHasChanged("Contact")
            End If
        End Set
    End Property
    Public Property Telex() As String
        Get
            CanReadProperty("Telex", True)
            Return _telex
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Telex", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _telex.Equals(Value) Then
                _telex = Value
                PropertyHasChanged("Telex")
            End If
        End Set
    End Property
    Public Property Comment1() As String
        Get
            CanReadProperty("Comment1", True)
            Return _comment1
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Comment1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _comment1.Equals(Value) Then
                _comment1 = Value
                PropertyHasChanged("Comment1")
            End If
        End Set
    End Property
    Public Property UserArea() As String
        Get
            CanReadProperty("UserArea", True)
            Return _userArea
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("UserArea", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _userArea.Equals(Value) Then
                _userArea = Value
                PropertyHasChanged("UserArea")
            End If
        End Set
    End Property
    Public Property Comment2() As String
        Get
            CanReadProperty("Comment2", True)
            Return _comment2
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Comment2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _comment2.Equals(Value) Then
                _comment2 = Value
                PropertyHasChanged("Comment2")
            End If
        End Set
    End Property
    Public Property EMail() As String
        Get
            CanReadProperty("EMail", True)
            Return _eMail
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("EMail", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _eMail.Equals(Value) Then
                _eMail = Value
                PropertyHasChanged("EMail")
            End If
        End Set
    End Property
    Public Property WebPage() As String
        Get
            CanReadProperty("WebPage", True)
            Return _webPage
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("WebPage", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _webPage.Equals(Value) Then
                _webPage = Value
                PropertyHasChanged("WebPage")
            End If
        End Set
    End Property

    ''' <summary>
    ''' The identity value CSLA uses for this object is the ADD_CODE alone.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object

        Return _addCode

    End Function

    ''' <summary>
    ''' Builds a map search link. A non-empty Comment2 is used as the whole query, only trimmed.
    ''' Otherwise Address2 to Address5 are appended, each followed by ",+", with spaces turned into
    ''' + in Address2 to Address4 but not in Address5; Address1 and Address6 are never used.
    ''' Example: Address2 "12 High St", Address3 empty, Address4 "Leeds", Address5 "UK" gives the
    ''' base URL plus "12+High+St,+Leeds,+UK,+". When every part is empty, the base URL alone is
    ''' returned.
    ''' </summary>
    Public Function MyGooggelMapsURL() As String
        Dim MyBaseURL As String = "http://maps.google.com/maps?q="
        If Not String.IsNullOrEmpty(_comment2) Then
            MyBaseURL &= _comment2.Trim
        Else
            Dim _sb As New Text.StringBuilder
            _sb.Append(MyBaseURL)
            If Not String.IsNullOrEmpty(_address2) Then
                _sb.Append(_address2.Replace(" ", "+") & ",+")
            End If
            If Not String.IsNullOrEmpty(_address3) Then
                _sb.Append(_address3.Replace(" ", "+") & ",+")
            End If
            If Not String.IsNullOrEmpty(_address4) Then
                _sb.Append(_address4.Replace(" ", "+") & ",+")
            End If
            If Not String.IsNullOrEmpty(_address5) Then
                _sb.Append(_address5 & ",+")
            End If
            MyBaseURL = _sb.ToString
        End If
        Return MyBaseURL
    End Function

#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' Hook for rules shared by every NA, called first from AddBusinessRules; it adds no rules.
    ''' </summary>
    Private Sub AddSharedCommonRules()

    End Sub

    ''' <summary>
    ''' The rules come from the ClassSchema field list for NA rather than from code here. A Required
    ''' field gets StringRequired at priority 0, and a field with a regex pattern gets RegExMatch at
    ''' priority 1; CSLA runs the lower priority first.
    ''' </summary>
    Protected Overrides Sub AddBusinessRules()

        AddSharedCommonRules()

        For Each _fld As ClassField In ClassSchema(Of NA)._fieldList
            If _fld.Required Then
                ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, _fld.FieldName, 0)
            End If
            If Not String.IsNullOrEmpty(_fld.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(_fld.FieldName, _fld.RegexPattern), 1)
            End If
        Next

        MyBase.AddBusinessRules()

    End Sub

    Protected Overrides Sub AddAuthorizationRules()

    End Sub

#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' Private, so instances come only from the factories and the data portal. The portal also
    ''' constructs through here, which is where _DTB takes the BE code that is current at that
    ''' moment.
    ''' </summary>
    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode
        ' prevent direct creation
    End Sub

    ''' <summary>
    ''' Returns an instance without going through the data portal, so no key is set and no rules
    ''' have been checked.
    ''' </summary>
    Public Shared Function BlankNA() As NA
        Return New NA()
    End Function

    ''' <summary>
    ''' Before creating, KeyDuplicated queries SSRFADD for this code under the current BE code; if a
    ''' row exists, ExceptionThower.BusinessRuleStop is called with the NOACCESS text and the code.
    ''' DataPortal_Create then runs locally, setting the key and checking rules without touching the
    ''' database.
    ''' </summary>
    Public Shared Function NewNA(ByVal addCode As String) As NA

        If KeyDuplicated(addCode) Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("NOACCESS"), addCode)
        Return DataPortal.Create(Of NA)(New Criteria(addCode))

    End Function

    ''' <summary>
    ''' NewBO and GetBO are plain aliases for NewNA and GetNA.
    ''' </summary>
    Public Shared Function NewBO(ByVal addCode As String) As NA
        Return NewNA(addCode)
    End Function
    ''' <summary>
    ''' Loads through DataPortal_Fetch, matching on this code and on the BE code captured when the
    ''' portal constructs the object.
    ''' </summary>
    Public Shared Function GetNA(ByVal addCode As String) As NA

        Return DataPortal.Fetch(Of NA)(New Criteria(addCode))

    End Function
    Public Shared Function GetBO(ByVal addCode As String) As NA
        Return GetNA(addCode)
    End Function
    ''' <summary>
    ''' Deletes by key without loading first. The portal runs DataPortal_Delete on a freshly
    ''' constructed instance, so SUN_DB is the BE code current at that time.
    ''' </summary>
    Public Shared Sub DeleteNA(ByVal addCode As String)

        DataPortal.Delete(New Criteria(addCode))

    End Sub

    ''' <summary>
    ''' Throws ValidationException for an unchanged object (NOTDIRTY) or one that is not savable
    ''' (INVALID, formatted with the NA resource name). ApplyEdit commits any open edit level before
    ''' the base Save hands the object to the data portal, which picks insert, update or delete from
    ''' the object's state and returns the saved copy.
    ''' </summary>
    Public Overrides Function Save() As NA
        If Not IsDirty Then Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        If Not IsSavable Then Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("NA")))
        ApplyEdit()
        Return MyBase.Save
    End Function

    ''' <summary>
    ''' Copies this object under a new code, with the same duplicate check as NewNA. The base Clone
    ''' gives a full copy, including _DTB, so the clone keeps the source's SUN_DB. Only the key is
    ''' replaced, and MarkNew sends its next Save to DataPortal_Insert; the source object is left
    ''' unchanged.
    ''' </summary>
    Public Function CloneNA(ByVal CloningCode As String) As NA

        Dim _objectClone As NA
        If KeyDuplicated(CloningCode) Then ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("NOACCESS"), CloningCode)
        _objectClone = MyBase.Clone
        _objectClone._addCode = CloningCode
        _objectClone.MarkNew()
        _objectClone.ApplyEdit()
        Return _objectClone

    End Function

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Carries only the code; the SUN_DB half of the key comes from the instance's _DTB.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public AddCode As String

        Public Sub New(ByVal addCode As String)
            Me.AddCode = addCode
        End Sub

    End Class

    ''' <summary>
    ''' RunLocal keeps creation on the client with no database access. Only the key is set, and
    ''' rules are checked so that required fields show as broken straight away.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        _addCode = criteria.AddCode
        ValidationRules.CheckRules()

    End Sub

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)

        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using

    End Sub
    ''' <summary>
    ''' The SQL text comes from an XML literal's trimmed Value. Each If(...) turns Nothing into an
    ''' empty string before binding, so AddWithValue is never given Nothing.
    ''' </summary>
    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using _sqlCommand As SqlCommand = cn.CreateCommand
            _sqlCommand.CommandText = _
                <Script>SELECT * FROM SSRFADD WHERE SUN_DB=@SUN_DB AND ADD_CODE=@ADD_CODE</Script>.Value.Trim
            _sqlCommand.Parameters.AddWithValue("@SUN_DB", If(_DTB, String.Empty))
            _sqlCommand.Parameters.AddWithValue("@ADD_CODE", If(criteria.AddCode, String.Empty))
            Using _sqlDataReader As Csla.Data.SafeDataReader = New SafeDataReader(_sqlCommand.ExecuteReader)
                FetchObject(_sqlDataReader)

                ' Rules are checked after loading so that the object's validity reflects the
                ' stored values.
                ValidationRules.CheckRules()

            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Advances the reader once and copies that row. Every column is trimmed, so a stored "AB   "
    ''' is loaded as "AB" and a value of only spaces becomes empty.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        dr.Read()
        _addCode = dr.GetString("ADD_CODE").Trim
        _lookup = dr.GetString("LOOKUP").Trim
        _updated.Text = dr.GetString("UPDATED").Trim
        _address1 = dr.GetString("ADDRESS_1").Trim
        _address2 = dr.GetString("ADDRESS_2").Trim
        _address3 = dr.GetString("ADDRESS_3").Trim
        _address4 = dr.GetString("ADDRESS_4").Trim
        _address5 = dr.GetString("ADDRESS_5").Trim
        _address6 = dr.GetString("ADDRESS_6").Trim
        _telephone = dr.GetString("TELEPHONE").Trim
        _contact = dr.GetString("CONTACT").Trim
        _telex = dr.GetString("TELEX").Trim
        _comment1 = dr.GetString("COMMENT_1").Trim
        _userArea = dr.GetString("USER_AREA").Trim
        _comment2 = dr.GetString("COMMENT_2").Trim
        _eMail = dr.GetString("E_MAIL").Trim
        _webPage = dr.GetString("WEB_PAGE").Trim

    End Sub


    ''' <summary>
    ''' Runs velvatix_NA_InsertUpdate on its own connection. DataPortal_Update calls this too, so
    ''' new and existing objects are written by the same procedure.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()

        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using

    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlConnection)

        Using _sqlCommand As SqlClient.SqlCommand = cn.CreateCommand
            _sqlCommand.CommandType = CommandType.StoredProcedure
            _sqlCommand.CommandText = "velvatix_NA_InsertUpdate"
            AddInsertParameters(_sqlCommand)
            _sqlCommand.ExecuteNonQuery()
        End Using

    End Sub

    ''' <summary>
    ''' UPDATED is always sent as Today().ToSunDate, never the Updated property. ADD_CODE is trimmed
    ''' here, while the other fields go as held: already trimmed if they were loaded, untouched if
    ''' they were typed in.
    ''' </summary>
    Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand)

        cm.Parameters.AddWithValue("@SUN_DB", _DTB)
        cm.Parameters.AddWithValue("@ADD_CODE", _addCode.Trim)
        cm.Parameters.AddWithValue("@LOOKUP", _lookup)
        cm.Parameters.AddWithValue("@UPDATED", Today().ToSunDate)
        cm.Parameters.AddWithValue("@ADDRESS_1", _address1)
        cm.Parameters.AddWithValue("@ADDRESS_2", _address2)
        cm.Parameters.AddWithValue("@ADDRESS_3", _address3)
        cm.Parameters.AddWithValue("@ADDRESS_4", _address4)
        cm.Parameters.AddWithValue("@ADDRESS_5", _address5)
        cm.Parameters.AddWithValue("@ADDRESS_6", _address6)
        cm.Parameters.AddWithValue("@TELEPHONE", _telephone)
        cm.Parameters.AddWithValue("@CONTACT", _contact)
        cm.Parameters.AddWithValue("@TELEX", _telex)
        cm.Parameters.AddWithValue("@COMMENT_1", _comment1)
        cm.Parameters.AddWithValue("@USER_AREA", _userArea)
        cm.Parameters.AddWithValue("@COMMENT_2", _comment2)
        cm.Parameters.AddWithValue("@E_MAIL", _eMail)
        cm.Parameters.AddWithValue("@WEB_PAGE", _webPage)

    End Sub

    Protected Overrides Sub DataPortal_Update()

        DataPortal_Insert()

    End Sub

    ''' <summary>
    ''' Runs when an object marked deleted is saved, removing the row for its own AddCode and _DTB.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()

        DataPortal_Delete(New Criteria(_addCode))

    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)

        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using

    End Sub

    ''' <summary>
    ''' Uses the same SUN_DB and ADD_CODE match as the fetch. The affected-row count is not read, so
    ''' deleting a code that has no row ends without error.
    ''' </summary>
    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using _sqlCommand As SqlCommand = cn.CreateCommand
            _sqlCommand.CommandText = _
                <Script>DELETE SSRFADD WHERE SUN_DB=@SUN_DB AND ADD_CODE=@ADD_CODE</Script>.Value.Trim
            _sqlCommand.Parameters.AddWithValue("@SUN_DB", If(_DTB, String.Empty))
            _sqlCommand.Parameters.AddWithValue("@ADD_CODE", If(criteria.AddCode, String.Empty))
            _sqlCommand.ExecuteNonQuery()
        End Using

    End Sub
    ''' <summary>
    ''' Answers from the cached NAInfoList, not the database, so a row added elsewhere is seen only
    ''' after that cache is reloaded or invalidated.
    ''' </summary>
    Public Shared Function Exists(ByVal addCode As String) As Boolean
        Return NAInfoList.ContainsCode(addCode)
    End Function

    ''' <summary>
    ''' Queries the database directly, counting rows for this code under
    ''' Context.velvatixContext.CurrentBECode rather than _DTB. Both values are placed in the SQL
    ''' text itself, with each single quote in the code doubled so it stays inside the literal: A'B
    ''' becomes A''B. Returns True when the count is above zero.
    ''' </summary>
    Public Shared Function KeyDuplicated(ByVal addCode As String) As Boolean
        Dim Dup As String = <Script>
SELECT COUNT(*) FROM SSRFADD WHERE [SUN_DB] = '<%= Context.velvatixContext.CurrentBECode %>' AND [ADD_CODE] = '<%= If(addCode, String.Empty).Replace("'", "''") %>'
                          </Script>.Value.Trim
        Return SQLCommander.GetScalarInteger(Dup, "") > 0
    End Function
#End Region

#Region " IGenPartObject "
    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' Lets generic callers load an NA by code through the interface, exactly as GetNA does.
    ''' </summary>
    Private Function IGenPartObject_getBO(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return GetNA(id)
    End Function

    ''' <summary>
    ''' Offers the standard reference commands, copied through a new list into a new array.
    ''' </summary>
    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Dim Result As List(Of String) = velvatix.Helper.Action.StandardReferenceCommands.ToList
        Return Result.ToArray
    End Function

    ''' <summary>
    ''' Returns the full runtime type name, namespace included.
    ''' </summary>
    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return Me.GetType.ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        Return "NA"
    End Function

    ''' <summary>
    ''' Returns the shared cached list of all NA rows for the current BE code.
    ''' </summary>
    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return NAInfoList.GetNAInfoList
    End Function


#End Region

End Class
End Namespace
