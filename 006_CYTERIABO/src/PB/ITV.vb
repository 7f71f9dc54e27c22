' Editable record for one cyteria_ITEM_VALUE row, keyed by the business-entity code captured when
' the object is constructed plus an integer VALUE_ID. It holds a description, an item code, a
' from/to date range, five numeric values and a closed flag. Factory methods go through the CSLA
' DataPortal to the DataPortal_ methods: Fetch and Delete query a LINQ data context, while Insert
' picks the next id in SQL and Update writes every field through the cyteria_ITV_InsertUpdate
' stored procedure. Validation combines a date-range rule with required and regex rules taken from
' ClassSchema's field list, and saves and server-side portal calls clear the ITVInfoList cache.
Imports System.Security.Permissions
Imports Csla
Imports Csla.Validation
Imports System.Data.SqlClient
Imports velvatix.Helper
Namespace PB
<Serializable()> _
Partial Public Class ITV
    Inherits BusinessBase(Of ITV)
    Implements IGenPartObject
    Implements IComparable

    ''' <summary>
    ''' Set once in the constructor from CurrentBECode and never changed, so every fetch, insert,
    ''' existence check and delete made through this instance is limited to that code.
    ''' </summary>
    Private _DTB As String
    Private _SITE As String
    Private _valueId As Integer
    ''' <summary>
    ''' Marked as the data-object key and read-only from outside; it is assigned only by
    ''' DataPortal_Create, DataPortal_Fetch, the insert script and CloneITV.
    ''' </summary>
    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ValueId() As Integer
        Get
            Return _valueId
        End Get
    End Property
    Private _descriptn As String = String.Empty
    Public Property Descriptn() As String
        Get
            Return _descriptn
        End Get
        Set(ByVal Value As String)
            ' With True as the second argument, CanWriteProperty throws when writing is not
            ' allowed, so a denied write changes nothing.
            CanWriteProperty("Descriptn", True)
            ' Nothing is stored as an empty string, so Equals here and Trim in AddInsertParameters
            ' never see Nothing; PropertyHasChanged runs only on a real change, which marks the
            ' object dirty and rechecks its rules.
            If Value Is Nothing Then Value = String.Empty
            If Not _descriptn.Equals(Value) Then
                _descriptn = Value
                PropertyHasChanged("Descriptn")
            End If
        End Set
    End Property
    Private _itemCode As String = String.Empty
    Public Property ItemCode() As String
        Get
            Return _itemCode
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ItemCode", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _itemCode.Equals(Value) Then
                _itemCode = Value
                PropertyHasChanged("ItemCode")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Looks the current item code up in IRInfoList on every call rather than caching the result.
    ''' </summary>
    Public Function GetItemInfo() As IRInfo
        Return IRInfoList.GetIRinfo(_itemCode)
    End Function
    ''' <summary>
    ''' Held as a SmartDate but exposed as text, so the setter's Text assignment leaves parsing to
    ''' SmartDate; a date left empty fails Validate_Start_Finish_Date.
    ''' </summary>
    Private _fromDate As SmartDate
    Public Property FromDate() As String
        Get
            Return _fromDate.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("FromDate", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _fromDate.Equals(Value) Then
                _fromDate.Text = Value
                PropertyHasChanged("FromDate")
            End If
        End Set
    End Property
    Private _toDate As SmartDate
    Public Property ToDate() As String
        Get
            Return _toDate.Text
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("ToDate", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _toDate.Equals(Value) Then
                _toDate.Text = Value
                PropertyHasChanged("ToDate")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Value1 to Value5 are stored as SmartFloat and read back by formatting the Float with
    ''' FormatStr_BusinessValue, so the getter shows that format and not the text last assigned.
    ''' </summary>
    Private _value1 As SmartFloat
    Public Property Value1() As String
        Get
            Return SmartFloat.FloatToString(_value1.Float, Context.velvatixContext.FormatStr_BusinessValue)
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value1.Equals(Value) Then
                _value1.Text = Value
                PropertyHasChanged("Value1")
            End If
        End Set
    End Property
    Private _value2 As SmartFloat
    Public Property Value2() As String
        Get
            Return SmartFloat.FloatToString(_value2.Float, Context.velvatixContext.FormatStr_BusinessValue)
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value2.Equals(Value) Then
                _value2.Text = Value
                PropertyHasChanged("Value2")
            End If
        End Set
    End Property
    Private _value3 As SmartFloat
    Public Property Value3() As String
        Get
            Return SmartFloat.FloatToString(_value3.Float, Context.velvatixContext.FormatStr_BusinessValue)
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value3.Equals(Value) Then
                _value3.Text = Value
                PropertyHasChanged("Value3")
            End If
        End Set
    End Property
    Private _value4 As SmartFloat
    Public Property Value4() As String
        Get
            Return SmartFloat.FloatToString(_value4.Float, Context.velvatixContext.FormatStr_BusinessValue)
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value4", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value4.Equals(Value) Then
                _value4.Text = Value
                PropertyHasChanged("Value4")
            End If
        End Set
    End Property
    Private _value5 As SmartFloat
    Public Property Value5() As String
        Get
            Return SmartFloat.FloatToString(_value5.Float, Context.velvatixContext.FormatStr_BusinessValue)
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value5", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value5.Equals(Value) Then
                _value5.Text = Value
                PropertyHasChanged("Value5")
            End If
        End Set
    End Property
    ''' <summary>
    ''' Keeps the database flag text; Closed reads True only for "Y" in any letter case, so the
    ''' initial "N", an empty string or any other text all read False.
    ''' </summary>
    Private _closed As String = "N"
    Public Property Closed() As Boolean
        Get
            Return _closed.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal Value As Boolean)
            CanWriteProperty("Closed", True)
            ' Compares against the current Boolean reading, so setting False on a stored "N"
            ' counts as no change and marks nothing dirty.
            If Not Me.Closed.Equals(Value) Then
                If Value Then
                    _closed = "Y"
                Else
                    ' Clearing stores an empty string, not "N"; both read back as False, and
                    ' AddInsertParameters sends whichever text is held.
                    _closed = String.Empty
                End If
                PropertyHasChanged("Closed")
            End If
        End Set
    End Property
    Protected Overrides Function GetIdValue() As Object
        Return _valueId
    End Function

    ''' <summary>
    ''' The argument is turned into text and then into an integer with ToInteger before the ids are
    ''' compared; for example, with _valueId 5 and IDObject "7" the result is -1.
    ''' </summary>
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
        Dim myID As String = IDObject.ToString
        Dim yourID As Integer = jalratoExtensions.ToInteger(myID)
        If _valueId < yourID Then Return -1
        If _valueId > yourID Then Return 1
        Return 0
    End Function
    ''' <summary>
    ''' Registered for both FromDate and ToDate, this rule fails when the start date is empty or
    ''' when the start, converted by ToSunDate, is later than the end; equal dates pass, and an
    ''' empty end date gets no separate check.
    ''' </summary>
    Private Shared Function Validate_Start_Finish_Date(ByVal target As Object, ByVal e As RuleArgs) As Boolean
        Dim ccb As ITV = CType(target, ITV)
        If ccb._fromDate.IsEmpty Then
            ' The text is passed through SatResourceProxy.ResStr, so the message shown is whatever
            ' that lookup returns for it.
            e.Description = SatResourceProxy.ResStr("Bạn phải nhập ngày bắt đầu")
            Return False
        End If

        If ccb._fromDate.ToSunDate > ccb._toDate.ToSunDate Then
            e.Description = SatResourceProxy.ResStr("Ngày bắt đầu phải nhỏ hơn ngày kết thúc")
            Return False
        End If
        Return True
    End Function
    Private Sub AddSharedCommonRules()
        ValidationRules.AddRule( _
         AddressOf Validate_Start_Finish_Date, "FromDate", 0)
        ValidationRules.AddRule( _
          AddressOf Validate_Start_Finish_Date, "ToDate", 0)
        ' A change to ToDate also rechecks the FromDate rules, so the range rule is evaluated
        ' again whichever end of the range is edited.
        ValidationRules.AddDependantProperty("ToDate", "FromDate")
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        ' Field metadata from ClassSchema drives further rules: required fields get StringRequired
        ' at priority 0, and fields with a pattern get RegExMatch at priority 1.
        For Each fld As ClassField In ClassSchema(Of ITV)._fieldList
            If fld.Required Then
                ValidationRules.AddRule(AddressOf Validation.CommonRules.StringRequired, fld.FieldName, 0)
            End If
            If Not String.IsNullOrEmpty(fld.RegexPattern) Then
                ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(fld.FieldName, fld.RegexPattern), 1)
            End If
        Next
        MyBase.AddBusinessRules()
    End Sub

    ''' <summary>
    ''' Private, so instances come only from the shared factories and the DataPortal, and each
    ''' captures the code current when it is created.
    ''' </summary>
    Private Sub New()
        _DTB = Context.velvatixContext.CurrentBECode()
    End Sub

    ''' <summary>
    ''' Skips DataPortal_Create, so the object has id 0 and no rule check has been run on it.
    ''' </summary>
    Public Shared Function BlankITV() As ITV
        Return New ITV
    End Function 'BlankITV

    Public Shared Function NewITV(ByVal pValueId As Integer) As ITV
        ' An id that already exists for the current code is refused with a SecurityException
        ' carrying the NOACCESS text before any create call is made.
        If KeyDuplicated(pValueId) Then Throw New System.Security.SecurityException(String.Format(SatResourceProxy.ResStr("NOACCESS"), SatResourceProxy.ResStr("ITV")))
        Return DataPortal.Create(Of ITV)(New Criteria(pValueId))
    End Function
    Public Shared Function NewBO(ByVal ID As String) As ITV
        ' CInt throws on text that is not numeric; for example, " 12 " becomes 12.
        Dim yourID As Integer = CInt(ID.Trim)
        Return NewITV(yourID)
    End Function

    Public Shared Function GetITV( _
        ByVal pValueId As Integer) As ITV
        Return DataPortal.Fetch(Of ITV)(New Criteria(pValueId))
    End Function

    Public Shared Function GetBO(ByVal ID As String) As ITV
        Dim yourID As Integer = CInt(ID.Trim)
        Return ITV.GetITV(yourID)
    End Function

    ''' <summary>
    ''' The portal runs the delete on an instance it creates, so the row is removed only under the
    ''' code current at that moment.
    ''' </summary>
    Public Shared Sub DeleteITV( _
        ByVal pValueId As Integer)
        DataPortal.Delete(New Criteria(pValueId))
    End Sub

    ''' <summary>
    ''' Refuses an unchanged object or one that is not savable, each with a ValidationException,
    ''' before pending edits are committed and the list cache is cleared.
    ''' </summary>
    Public Overrides Function Save() As ITV
        If Not IsDirty Then
            Throw New Csla.Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If

        If Not Me.IsSavable Then
            Throw New Csla.Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("ITV")))
        End If
        ApplyEdit()
        ITVInfoList.InvalidateCache()
        Return MyBase.Save()
    End Function
    ''' <summary>
    ''' The copy gets id -1 and is marked new, so its next save goes through DataPortal_Insert,
    ''' which assigns a fresh id; ApplyEdit commits the copy's edit levels.
    ''' </summary>
    Public Function CloneITV() As ITV
        Dim result As ITV = MyBase.Clone
        Dim negOneId As Integer = -1
        result._valueId = negOneId
        result.MarkNew()
        result.ApplyEdit()
        Return result
    End Function
#Region " Csla Data Access "
    ''' <summary>
    ''' RunLocal keeps creation on the caller's side; only the requested id is stored before every
    ''' rule is run, so a new object starts invalid until a start date is given.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        _valueId = criteria._valueId
        ValidationRules.CheckRules()
    End Sub
    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using mgr As ContextManager(Of PBDataContext) = ContextManager(Of PBDataContext).GetDataContext
            With mgr
                ' Filters on both the code and the id; with no matching row the loop never runs
                ' and every field keeps its default. Text columns and the flag are trimmed as they
                ' load.
                Dim q = From _ITV In .DataContext.cyteria_ITEM_VALUEs _
                         Where _ITV.DTB = _DTB AndAlso _ITV.VALUE_ID = criteria._valueId
                For Each row In q
                    _valueId = row.VALUE_ID
                    _descriptn = row.DESCRIPTN.Trim
                    _itemCode = row.ITEM_CODE.Trim
                    _fromDate.Text = row.FROM_DATE
                    _toDate.Text = row.TO_DATE
                    _value1.Float = row.VALUE_1
                    _value2.Float = row.VALUE_2
                    _value3.Float = row.VALUE_3
                    _value4.Float = row.VALUE_4
                    _value5.Float = row.VALUE_5
                    _closed = row.CLOSED.Trim
                Next
            End With
        End Using
    End Sub

    Protected Overrides Sub DataPortal_Insert()
        Using mgr As ConnectionManager = ConnectionManager.GetManager()
            Using cm As SqlCommand = mgr.Connection.CreateCommand
                cm.CommandType = CommandType.Text
                ' The highest id is read under an update lock and the row is written under the next
                ' id in the same transaction, so a second insert in this DTB waits for it and takes
                ' the id after it instead of overwriting its row.
                cm.CommandText = New XElement("Script", _
                                              <stmt>BEGIN TRAN
SELECT @VALUE_ID = ISNULL(MAX(VALUE_ID), 0) + 1 FROM cyteria_ITEM_VALUE WITH (UPDLOCK, HOLDLOCK) WHERE DTB=@DTB
EXEC cyteria_ITV_InsertUpdate @DTB, @VALUE_ID, @DESCRIPTN, @ITEM_CODE, @FROM_DATE, @TO_DATE, @VALUE_1, @VALUE_2, @VALUE_3, @VALUE_4, @VALUE_5, @CLOSED
COMMIT TRAN
SELECT @VALUE_ID</stmt>.Value).Value.Trim
                ' @VALUE_ID is also supplied here but the script overwrites it before the
                ' procedure call; ExecuteScalar returns the final SELECT, so with ids 1 to 4
                ' already under this code the new object gets 5, and gets 1 when none exist.
                AddInsertParameters(cm)
                _valueId = CInt(cm.ExecuteScalar())
            End Using
        End Using
        ' The same stored procedure, which writes both new and changed rows, then writes the new
        ' row's values once more.
        DataPortal_Update()
    End Sub

    ''' <summary>
    ''' Shared by the insert script and the stored-procedure call: it sends the code and id as keys,
    ''' the trimmed text, the DBValue of each SmartDate and SmartFloat, and the flag text.
    ''' </summary>
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)
        cm.Parameters.AddWithValue("@DTB", _DTB)
        cm.Parameters.AddWithValue("@VALUE_ID", _valueId)

        cm.Parameters.AddWithValue("@DESCRIPTN", _descriptn.Trim)
        cm.Parameters.AddWithValue("@ITEM_CODE", _itemCode.Trim)
        cm.Parameters.AddWithValue("@FROM_DATE", _fromDate.DBValue)
        cm.Parameters.AddWithValue("@TO_DATE", _toDate.DBValue)
        cm.Parameters.AddWithValue("@VALUE_1", _value1.DBValue)
        cm.Parameters.AddWithValue("@VALUE_2", _value2.DBValue)
        cm.Parameters.AddWithValue("@VALUE_3", _value3.DBValue)
        cm.Parameters.AddWithValue("@VALUE_4", _value4.DBValue)
        cm.Parameters.AddWithValue("@VALUE_5", _value5.DBValue)
        cm.Parameters.AddWithValue("@CLOSED", _closed.Trim)

    End Sub
    ''' <summary>
    ''' Writes the current fields through the insert-or-update procedure, which needs _valueId
    ''' already set by Fetch or by the insert step.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        Using mgr As ConnectionManager = ConnectionManager.GetManager
            Using cm As SqlCommand = mgr.Connection.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "cyteria_ITV_InsertUpdate"
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Deletes by the object's own id, under the code it captured when constructed.
    ''' </summary>
    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria(_valueId))
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using mgr As ContextManager(Of PBDataContext) = ContextManager(Of PBDataContext).GetDataContext

            With mgr.DataContext
                Dim q = From _ITV In .cyteria_ITEM_VALUEs _
                         Where _ITV.DTB = _DTB AndAlso _ITV.VALUE_ID = criteria._valueId
                ' Rows are only queued here; nothing is removed until SubmitChanges.
                .cyteria_ITEM_VALUEs.DeleteAllOnSubmit(q)
                .SubmitChanges()
            End With
        End Using
    End Sub
    ''' <summary>
    ''' Runs after each portal operation, but clears the cache only when running on the server.
    ''' </summary>
    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
        If ApplicationContext.ExecutionLocation = _
            ApplicationContext.ExecutionLocations.Server Then
            ITVInfoList.InvalidateCache()
        End If
    End Sub

#End Region ' Csla Data Access 

#Region " IGeneralPurposeBusinesObject Members "

    ''' <summary>
    ''' Checks through ITVInfoList.ContainsCode rather than querying the table; the text is turned
    ''' into an integer first, and the found info object is discarded.
    ''' </summary>
    Public Shared Function Exists(ByVal pValueId As String) As Boolean
        Dim itemId As Integer = pValueId.ToInteger
        Dim info As ITVInfo = Nothing
        Return ITVInfoList.ContainsCode(itemId, info)
    End Function

    ''' <summary>
    ''' Queries the table through ExistsCommand, under the caller's current code, wherever the
    ''' DataPortal runs the command.
    ''' </summary>
    Public Shared Function KeyDuplicated(ByVal pValueId As Integer) As Boolean
        Dim cmd = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pValueId))
        Return cmd.Exists
    End Function

#End Region
#Region " Utility Members "
    ''' <summary>
    ''' The IGenPartObject members delegate to Action, ITVInfoList and the type name, so callers can
    ''' reach this class through the interface with string ids.
    ''' </summary>
    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return Action.CommandOf(shortcut)
    End Function
    Public Function getBOObject(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return ITV.GetBO(id)
    End Function
    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Return Action.StandardReferenceCommands
    End Function
    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return GetType(ITV).ToString
    End Function
    Public Function myName() As String Implements IGenPartObject.myName
        Return jalratoExtensions.Leaf(GetType(ITV).ToString)
    End Function
    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return ITVInfoList.GetITVInfoList()
    End Function


#End Region

#Region " Criteria and Commands "

    ''' <summary>
    ''' Carries only the id; the code comes from the instance the portal runs the operation on.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public _valueId As Integer
        Public Sub New(ByVal pValueId As Integer)
            _valueId = pValueId
        End Sub
    End Class

    ''' <summary>
    ''' Captures the current code in its constructor on the calling side, so the query uses the
    ''' caller's code; Exists is True when at least one row matches.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase

        Public _DTB As String = String.Empty
        Public _valueId As Integer
        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal pValueId As Integer)
            _DTB = Context.velvatixContext.CurrentBECode()
            _valueId = pValueId
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using mgr As ContextManager(Of PBDataContext) = ContextManager(Of PBDataContext).GetDataContext
                Dim q = From _row In mgr.DataContext.cyteria_ITEM_VALUEs _
                         Where _row.DTB = _DTB AndAlso _row.VALUE_ID = _valueId
                mExists = q.Count() > 0
            End Using
        End Sub
    End Class

#End Region

End Class
End Namespace
