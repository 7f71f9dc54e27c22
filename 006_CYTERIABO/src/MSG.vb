' Editable CSLA business object for one psmMSG message row, holding sender, recipient, send and
' response dates, title, body, response, attachment, type and status. Callers get instances from
' the shared factories, which go through the data portal to DataPortal_Create, DataPortal_Fetch or
' DataPortal_Delete. Saving goes through the overridden Save, which validates the object and
' clears the MSGInfoList cache; CSLA then calls DataPortal_Insert or DataPortal_Update, and both
' run the same stored procedure. Approve and Deny change the status and response data and save at
' once. Validation rules are read from a table schema rather than written into the class.
Imports Csla
Imports Csla.Data
Imports Csla.Validation
Imports System.Data.SqlClient
Imports velvatix.Helper

<Serializable()> _
Public Class MSG
    Inherits Csla.BusinessBase(Of MSG)
    Implements velvatix.Helper.IGenPartObject
    Implements IComparable

#Region " Factory Methods "

    ''' <summary>
    ''' Builds an instance without the data portal, so DataPortal_Create does not run and the
    ''' validation rules are not checked up front. The object still gets a fresh Guid from the
    ''' private constructor.
    ''' </summary>
    Public Shared Function BlankMSG() As MSG
        Return New MSG()
    End Function

    Public Shared Function NewMSG() As MSG
        ' Passes an empty Criteria through the data portal, so DataPortal_Create runs locally and
        ' the returned object already has its rules evaluated.
        Return DataPortal.Create(Of MSG)(New Criteria)
    End Function

    '  'Catering for ISmartBO Interface
    Public Shared Function NewBO() As MSG
        Return NewMSG()
    End Function

    Public Shared Function GetMSG(ByVal pMsgId As Guid) As MSG
        ' Loads through DataPortal_Fetch the row whose MSG_ID equals pMsgId.
        Return DataPortal.Fetch(Of MSG)(New Criteria(pMsgId))
    End Function

    '  'Catering for ISmartBO Interface
    Public Shared Function GetBO(ByVal ID As String) As MSG
        ' ID must be in a Guid format; the Guid constructor throws on any other text.
        Dim p1 As Guid = New Guid(ID)
        Return MSG.GetMSG(p1)
    End Function

    Public Shared Sub DeleteMSG(ByVal pMsgId As Guid)
        ' Deletes by key without loading the object first, ending in DataPortal_Delete.
        DataPortal.Delete(New Criteria(pMsgId))
    End Sub

    ''' <summary>
    ''' Sets the response date to today and the status to AnswerConfirmed, then saves. The fields
    ''' are written directly and skip the property setters that call PropertyHasChanged, so
    ''' MarkDirty must come first. Without it, Save would throw the NOTDIRTY ValidationException.
    ''' </summary>
    Public Sub Approve()
        MarkDirty()
        _responseDate.Text = Today.ToSunDate
        _status = MSGStatus.AnswerConfirmed
        Save()
    End Sub

    ''' <summary>
    ''' Rejects the message unless it is already AnswerConfirmed. The response becomes a header
    ''' naming the current user code and school ID, then a line break, then the earlier response, so
    ''' the old text stays below the new header. Response and ResponseDate are set through their
    ''' properties, so the object is marked dirty without an explicit MarkDirty.
    ''' </summary>
    Public Sub Deny()
        If _status <> MSGStatus.AnswerConfirmed Then
            Me.Response = String.Format("Hủy bởi {0} tại trường {1}{2}{3}", Context.velvatixContext.CurrentUserCode, psmContext.SchoolID, vbCrLf, Response)
            Me.ResponseDate = Today.ToSunDate
            _status = MSGStatus.RejectionConfirmed
            Save()
        Else
            ' An approved message is not rejected; the business-rule stop carries the stored
            ' response date as its message argument.
            ExceptionThower.BusinessRuleStop("Thông tin đã được phê duyệt ngày {0}", ResponseDate)
        End If
    End Sub
#End Region

#Region " Constructors "

    ''' <summary>
    ''' Private, so instances come only from the factories and the data portal. Every instance
    ''' starts with a random id, which DataPortal_Fetch overwrites when it finds a row.
    ''' </summary>
    Private Sub New()
        'Require use of factory methods
        _msgId = Guid.NewGuid
    End Sub

#End Region

#Region " Properties and Methods "

    ''' <summary>
    ''' Exposes the Guid key as a string and marks it for data binding as the primary key, not an
    ''' identity column.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property MsgId() As String

        Get
            Return _msgId.ToString
        End Get
    End Property

    Private _msgId As Guid

    Public Property Sender() As String

        Get
            Return _sender
        End Get
        Set(value As String)
            ' Each string setter follows the same pattern. CanWriteProperty with True throws when
            ' the user may not write the property, Nothing becomes an empty string so the field is
            ' never null, and PropertyHasChanged runs only when the value differs. An assignment
            ' that changes nothing therefore leaves the object clean.
            CanWriteProperty("Sender", True)
            If value Is Nothing Then value = String.Empty
            If Not _sender.Equals(value) Then
                _sender = value
                PropertyHasChanged("Sender")
            End If
        End Set
    End Property

    Private _sender As String = String.Empty

    Public Property Receipient() As String

        Get
            Return _receipient
        End Get
        Set(value As String)
            CanWriteProperty("Receipient", True)
            If value Is Nothing Then value = String.Empty
            If Not _receipient.Equals(value) Then
                _receipient = value
                PropertyHasChanged("Receipient")
            End If
        End Set
    End Property

    Private _receipient As String = String.Empty

    Public Property SendDate() As String

        Get
            Return _sendDate.Text
        End Get
        Set(value As String)
            ' The date is kept in a SmartDate and exposed as its Text; the incoming string is
            ' compared with the SmartDate through Equals before Text is assigned.
            CanWriteProperty("SendDate", True)
            If value Is Nothing Then value = String.Empty
            If Not _sendDate.Equals(value) Then
                _sendDate.Text = value
                PropertyHasChanged("SendDate")
            End If
        End Set
    End Property

    Private _sendDate As velvatix.Helper.SmartDate

    Public Property ResponseDate() As String

        Get
            Return _responseDate.Text
        End Get
        Set(value As String)
            CanWriteProperty("ResponseDate", True)
            If value Is Nothing Then value = String.Empty
            If Not _responseDate.Equals(value) Then
                _responseDate.Text = value
                PropertyHasChanged("ResponseDate")
            End If
        End Set
    End Property

    Private _responseDate As velvatix.Helper.SmartDate

    Public Property Title() As String

        Get
            Return _title
        End Get
        Set(value As String)
            CanWriteProperty("Title", True)
            If value Is Nothing Then value = String.Empty
            If Not _title.Equals(value) Then
                _title = value
                PropertyHasChanged("Title")
            End If
        End Set
    End Property

    Private _title As String = String.Empty

    Public Property Message() As String

        Get
            Return _message
        End Get
        Set(value As String)
            CanWriteProperty("Message", True)
            If value Is Nothing Then value = String.Empty
            If Not _message.Equals(value) Then
                _message = value
                PropertyHasChanged("Message")
            End If
        End Set
    End Property

    Private _message As String = String.Empty

    Public Property Response() As String

        Get
            Return _response
        End Get
        Set(value As String)
            CanWriteProperty("Response", True)
            If value Is Nothing Then value = String.Empty
            If Not _response.Equals(value) Then
                _response = value
                PropertyHasChanged("Response")
            End If
        End Set
    End Property

    Private _response As String = String.Empty

    Public Property Attachment() As String

        Get
            Return _attachment
        End Get
        Set(value As String)
            CanWriteProperty("Attachment", True)
            If value Is Nothing Then value = String.Empty
            If Not _attachment.Equals(value) Then
                _attachment = value
                PropertyHasChanged("Attachment")
            End If
        End Set
    End Property

    Private _attachment As String = String.Empty

    Public ReadOnly Property HasAttachment() As Boolean
        Get
            ' True whenever the attachment text is non-empty; it does not check that the text
            ' parses as XML.
            Return Not String.IsNullOrEmpty(_attachment)
        End Get
    End Property
    ''' <summary>
    ''' Parses the attachment text as XML. If parsing fails, including when the attachment is empty,
    ''' the error is logged and an empty element named JI is returned, so callers get an element
    ''' rather than an exception.
    ''' </summary>
    Public Function XMLAttachment() As XElement
        Try
            Return XElement.Parse(_attachment)
        Catch ex As Exception
            TextLogger.Log(ex)
            Dim x As New XElement("JI")
            x.Add("")
            Return x
        End Try

    End Function

    Public Property MsgType() As String

        Get
            Return _msgType
        End Get
        Set(value As String)
            CanWriteProperty("MsgType", True)
            If value Is Nothing Then value = String.Empty
            If Not _msgType.Equals(value) Then
                _msgType = value
                PropertyHasChanged("MsgType")
            End If
        End Set
    End Property

    Private _msgType As String = String.Empty

    Public Property Status() As Integer

        Get
            Return _status
        End Get
        Set(value As Integer)
            ' Status is stored as an Integer here but is compared with MSGStatus members in
            ' Approve and Deny.
            If Not _status.Equals(value) Then
                _status = value
                PropertyHasChanged("Status")
            End If
        End Set
    End Property

    Private _status As Integer

#End Region

#Region " IDataErrorInfo "

    Protected Overrides Function GetIdValue() As Object
        ' The Guid key serves as the object's identity for CSLA.
        Return _msgId
    End Function

#End Region

#Region " Sort "
    ''' <summary>
    ''' The argument is used only through ToString, so callers pass the value to compare against
    ''' rather than another MSG. This object's send date, converted with ToSunDate and then to a
    ''' string, is compared as text, and 0 means the two strings are equal.
    ''' </summary>
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo

        Dim ID As String = IDObject.ToString

        If Me._sendDate.ToSunDate.ToString < ID Then Return -1
        If Me._sendDate.ToSunDate.ToString > ID Then Return 1
        Return 0

    End Function

#End Region

#Region " Validation Rules "

    ''' <summary>
    ''' Empty hook for shared rules, called first in AddBusinessRules.
    ''' </summary>
    Private Sub AddSharedCommonRules()
    End Sub

    Protected Overrides Sub AddBusinessRules()

        AddSharedCommonRules()
        ' Add any rules specific to this class
        For Each fld As Field In TableSchema.GetTableSchema(RES_SchemaGP)

            ' Rules are built from the SCHEMAMSG field list. A field whose Required flag is Y, in
            ' any case, gets StringRequired at priority 0, and a field with a non-empty
            ' RegexPattern gets RegExMatch at priority 1. A field with both, for example Title
            ' marked y with a pattern, gets both rules.
            If fld.Required.Equals("Y", StringComparison.OrdinalIgnoreCase) Then
                ValidationRules.AddRule(AddressOf CommonRules.StringRequired, fld.FieldName, 0)
            End If
            If Not String.IsNullOrEmpty(fld.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(fld.FieldName, fld.RegexPattern), 1)
            End If
        Next

        MyBase.AddBusinessRules()
    End Sub

#End Region

#Region " Saveable "

    Public Overrides Function Save() As MSG
        ' Guards CSLA's Save: an unchanged object raises NOTDIRTY, and an invalid one raises
        ' INVALID with the MSG resource text substituted into it.
        If Not Me.IsDirty Then
            Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If

        If Not Me.IsSavable Then
            Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("MSG")))
        End If

        ' ApplyEdit commits any open edit level before saving, and the list cache is cleared
        ' before the data portal call so list readers reload after the write.
        Me.ApplyEdit()
        MSGInfoList.InvalidateCache()
        Return MyBase.Save()
    End Function

#End Region

#Region " Cloneable "

    ''' <summary>
    ''' Copies this object under the given key. MarkNew makes the copy save through
    ''' DataPortal_Insert rather than DataPortal_Update, and ApplyEdit commits the copy's edit
    ''' state.
    ''' </summary>
    Public Function CloneMSG(ByVal ID As Guid) As MSG
        Dim result As MSG = MyBase.Clone
        result._msgId = ID
        result.MarkNew()
        result.ApplyEdit()
        Return result
    End Function

#End Region

#Region "Data Access"

    ''' <summary>
    ''' Carries the key to the data portal; only NewMSG uses the parameterless form.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public _msgId As Guid

        Public Sub New()
        End Sub

        Public Sub New(ByVal pMsgId As Guid)
            _msgId = pMsgId
        End Sub
    End Class

    ''' <summary>
    ''' RunLocal keeps creation on the calling side. A new Guid replaces the one the constructor
    ''' set, and CheckRules runs at once so required-field rules are already broken on a blank
    ''' object.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)

        _msgId = Guid.NewGuid
        ValidationRules.CheckRules()
    End Sub

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        With criteria
            Using ctx = ContextManager(Of MSGDataContext).GetDataContext
                ' If no row matches, the loop body never runs, and the object keeps its
                ' constructor id and empty strings.
                Dim result = From _row In ctx.DataContext.psmMSGs Where _row.MSG_ID = ._msgId
                For Each _MSG In result
                    _msgId = _MSG.MSG_ID
                    ' String columns are trimmed on load, matching the trimming done in
                    ' ExecuteInsert.
                    _sender = _MSG.SENDER.Trim
                    _receipient = _MSG.RECEIPIENT.Trim
                    _sendDate.Text = _MSG.SEND_DATE
                    _responseDate.Text = _MSG.RESPONSE_DATE
                    _title = _MSG.TITLE.Trim
                    _message = _MSG.MESSAGE.Trim
                    _response = _MSG.RESPONSE.Trim
                    _attachment = _MSG.ATTACHMENT.Trim
                    _msgType = _MSG.MSG_TYPE.Trim
                    _status = _MSG.STATUS
                Next
            End Using

        End With
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        ' Opens its own connection only for the length of the stored-procedure call.
        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using

    End Sub
    Private Sub ExecuteInsert(ByVal cn As SqlConnection)
        Using cmd As SqlCommand = cn.CreateCommand
            cmd.CommandType = CommandType.StoredProcedure
            ' Every field is sent each time: strings are trimmed, and both dates are converted
            ' with ToSunDate.
            cmd.CommandText = "psm_MSG_InsertUpdate"
            cmd.Parameters.AddWithValue("@MSG_ID", _msgId)
            cmd.Parameters.AddWithValue("@SENDER", _sender.Trim)
            cmd.Parameters.AddWithValue("@RECEIPIENT", _receipient.Trim)
            cmd.Parameters.AddWithValue("@SEND_DATE", _sendDate.ToSunDate)
            cmd.Parameters.AddWithValue("@RESPONSE_DATE", _responseDate.ToSunDate)
            cmd.Parameters.AddWithValue("@TITLE", _title.Trim)
            cmd.Parameters.AddWithValue("@MESSAGE", _message.Trim)
            cmd.Parameters.AddWithValue("@RESPONSE", _response.Trim)
            cmd.Parameters.AddWithValue("@ATTACHMENT", _attachment.Trim)
            cmd.Parameters.AddWithValue("@MSG_TYPE", _msgType.Trim)
            cmd.Parameters.AddWithValue("@STATUS", _status)
            cmd.ExecuteNonQuery()
        End Using

    End Sub

    Protected Overrides Sub DataPortal_Update()
        ' Updates reuse the insert path, so new and existing objects send identical parameters to
        ' the same procedure.
        DataPortal_Insert()
    End Sub

    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Deleting a loaded object reuses the criteria-based delete with the object's own key.
        DataPortal_Delete(New Criteria(_msgId))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        With criteria
            Using ctx = ContextManager(Of MSGDataContext).GetDataContext
                Dim result = From _row In ctx.DataContext.psmMSGs Where _row.MSG_ID = ._msgId
                ' Queues every row that has the key for deletion, and SubmitChanges writes them;
                ' no matching row is not an error.
                ctx.DataContext.psmMSGs.DeleteAllOnSubmit(result)
                ctx.DataContext.SubmitChanges()
            End Using

        End With

    End Sub

#End Region

#Region "Cache Invalidation"

    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
        ' After each data portal operation that runs on the server, the server-side copy of the
        ' list cache is cleared as well; Save clears it only where Save itself runs.
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            MSGInfoList.InvalidateCache()
        End If
    End Sub

#End Region

#Region " Exists "

    ''' <summary>
    ''' Looks the key up in MSGInfoList and throws away the info out-parameter; KeyDuplicated asks
    ''' the database instead.
    ''' </summary>
    Public Shared Function Exists(ByVal pMsgId As Guid) As Boolean
        Dim c As Guid = pMsgId
        Dim info As MSGInfo = Nothing
        Return MSGInfoList.ContainsCode(c, info)

    End Function

    Public Shared Function KeyDuplicated(ByVal pMsgId As Guid) As Boolean
        ' Runs ExistsCommand through the data portal; the result is true when at least one psmMSG
        ' row has the key.
        Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pMsgId))
        Return cmd.Exists
    End Function

    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase
        Public _DTB As String = String.Empty
        Public _msgId As Guid

        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property
        Public Sub New(ByVal pMsgId As Guid)
            ' Records the current BE code when the command is built, before it travels through the
            ' data portal.
            _DTB = Context.velvatixContext.CurrentBECode
            _msgId = pMsgId
        End Sub
        Protected Overrides Sub DataPortal_Execute()
            Using ctx = ContextManager(Of MSGDataContext).GetDataContext
                ' Counts the rows whose MSG_ID matches, on whichever side the data portal runs the
                ' command.
                Dim mExistings = From _row In ctx.DataContext.psmMSGs Where _row.MSG_ID = Me._msgId
                mExists = mExistings.Count > 0
            End Using
        End Sub
    End Class
#End Region

    ''' <summary>
    ''' The IGenPartObject members pass calls to shared helpers or to this class's factories, so
    ''' generic code can load an MSG by a string id or get the message list without knowing the
    ''' type.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function getBOObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
        Return GetBO(id)
    End Function

    Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
        Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName

        Return GetType(MSG).ToString
    End Function

    Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName

        Return GetType(MSG).ToString.Leaf
    End Function

    Public Function myQueryList() As System.Collections.IList Implements velvatix.Helper.IGenPartObject.myQueryList
        ' Returns the MSGInfoList list, which Save and the server-side hook clear.
        Return MSGInfoList.GetMSGInfoList

    End Function
    ''' <summary>
    ''' Schema key that AddBusinessRules uses to find this object's field rules.
    ''' </summary>
    Public Const RES_SchemaGP As String = "SCHEMAMSG"

End Class
