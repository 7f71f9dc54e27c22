' Holds one user-table definition as a CSLA editable business object. Each definition is stored as
' one row of the shared velvatix_RFMSC table, keyed by the current business-entity code, the table
' tag "UTD" and the definition code. The property values are written into that row's PSM_DATA
' column as an XML document and parsed back on fetch. The factory methods go through DataPortal to
' create, fetch and delete rows. Save first checks that the object is dirty and valid, then lets
' the base save route to insert or update, and both of these run the same insert-or-update call.
Imports System.Linq.Expressions
Imports System.Security


Imports Csla
Imports Csla.Data
Imports Csla.Validation

Imports velvatix.Helper

Namespace TM
    '''<summary>
    '''This is generated base class that stores TM Unit table definitions
    '''</summary>
    <Serializable()> _
    Public Class UTD
        Inherits BusinessBase(Of UTD)
        Implements IGenPartObject

        Implements IComparable

#Region " Business Methods "

        ''' <summary>
        ''' This is set in the constructor from the current business-entity code. Every query,
        ''' insert and delete is limited to rows whose VELVATIX_DB equals it.
        ''' </summary>
        Private _DTB As String = String.Empty
        Private _SITE As String = String.Empty
        Private Const ni As String = "UTD"

        '''<summary>
        '''PK value of current BO
        '''</summary>
        Private _utdCode As String = String.Empty
        ''' <summary>
        ''' Marks this as the primary key, and not an identity column, for data binding. It has no
        ''' setter, so it changes only in DataPortal_Create, DataPortal_Fetch or CloneUTD.
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property UtdCode() As String
            Get
                Return _utdCode
            End Get
        End Property

        ''''''''''''''''''''business property'''''''''''''''
        '''<summary>
        '''Descriptn of current UTD
        '''</summary>
        Private _descriptn As String = String.Empty
        Public Property Descriptn() As String
            Get
                Return _descriptn
            End Get
            Set(ByVal value As String)
                ' CanWriteProperty with True throws if the current user may not write the
                ' property. Nothing is stored as an empty string, so the getter never returns
                ' Nothing. PropertyHasChanged is raised only on a real change, which marks the
                ' object dirty and re-runs its rules.
                CanWriteProperty("Descriptn", True)
                If (value Is Nothing) Then value = String.Empty
                If Not _descriptn.Equals(value) Then

                    _descriptn = value
                    PropertyHasChanged("Descriptn")
                End If
            End Set
        End Property

        '''<summary>
        '''ImportQdId of current UTD
        '''</summary>
        Private _importQdId As String = String.Empty
        Public Property ImportQdId() As String
            Get
                Return _importQdId
            End Get
            Set(ByVal value As String)
                CanWriteProperty("ImportQdId", True)
                If (value Is Nothing) Then value = String.Empty
                If Not _importQdId.Equals(value) Then

                    _importQdId = value
                    PropertyHasChanged("ImportQdId")
                End If
            End Set
        End Property

        '''<summary>
        '''UtdSchema of current UTD
        '''</summary>
        Private _utdSchema As String = String.Empty
        Public Property UtdSchema() As String
            Get
                Return _utdSchema
            End Get
            Set(ByVal value As String)
                CanWriteProperty("UtdSchema", True)
                If (value Is Nothing) Then value = String.Empty
                If Not _utdSchema.Equals(value) Then

                    _utdSchema = value
                    PropertyHasChanged("UtdSchema")
                End If
            End Set
        End Property

        '''<summary>
        '''DAG of current UTD
        '''</summary>
        Private _dag As String = String.Empty
        Public Property DAG() As String
            Get
                Return _dag
            End Get
            Set(ByVal value As String)
                CanWriteProperty("DAG", True)
                If (value Is Nothing) Then value = String.Empty
                If Not _dag.Equals(value) Then

                    _dag = value
                    PropertyHasChanged("DAG")
                End If
            End Set
        End Property

        '''<summary>
        '''AllowInsert of current UTD
        '''</summary>
        Private _allowInsert As String = String.Empty
        ''' <summary>
        ''' The value is held as the text "Y" or "N" and read without regard to case, so a new
        ''' object's empty string reads False. The setter compares Booleans, so setting False on a
        ''' new object counts as no change: the field stays empty and is written as an empty
        ''' element.
        ''' </summary>
        Public Property AllowInsert() As Boolean
            Get
                Return _allowInsert.Equals("Y", StringComparison.OrdinalIgnoreCase)
            End Get
            Set(ByVal value As Boolean)
                CanWriteProperty("AllowInsert", True)

                If Not AllowInsert.Equals(value) Then
                    If value Then
                        _allowInsert = "Y"
                    Else
                        _allowInsert = "N"
                    End If


                    PropertyHasChanged("AllowInsert")
                End If
            End Set
        End Property

        '''<summary>
        '''AllowDelete of current UTD
        '''</summary>
        Private _allowDelete As String = String.Empty
        ''' <summary>
        ''' Uses the same "Y"/"N" storage and the same no-change rule as AllowInsert.
        ''' </summary>
        Public Property AllowDelete() As Boolean
            Get
                Return _allowDelete.Equals("Y", StringComparison.OrdinalIgnoreCase)
            End Get
            Set(ByVal value As Boolean)
                CanWriteProperty("AllowDelete", True)

                If Not AllowDelete.Equals(value) Then
                    If value Then
                        _allowDelete = "Y"
                    Else
                        _allowDelete = "N"
                    End If


                    PropertyHasChanged("AllowDelete")
                End If
            End Set
        End Property


        ''''''''''''''''''''business property'''''''''''''''
#End Region

#Region " CSLA3.6 code tables "
        ''''''''''''''''''''code table'''''''''''''''
        Protected Overrides Function GetIdValue() As Object
            Return _utdCode
        End Function

        ''' <summary>
        ''' Both keys are trimmed and compared as VB strings. For example, a key of "A01 " against
        ''' the argument "A02" gives -1. The argument is turned into text with ToString, so it must
        ''' not be Nothing.
        ''' </summary>
        Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
            Dim pk As String = IDObject.ToString
            Dim p As String = pk.Trim()
            If _utdCode.Trim() < p Then
                Return -1
            ElseIf _utdCode.Trim() > p Then
                Return 1
            Else
                Return 0
            End If

        End Function

        ''''''''''''''''''''code table'''''''''''''''
#End Region


#Region "Validation Rules"

#Region "Validate All Properties"

        ''' <summary>
        ''' Both rules have severity 0. UtdCode has no setter, so its rule is checked by CheckRules
        ''' in DataPortal_Create; a new object with an empty description therefore starts out
        ''' invalid.
        ''' </summary>
        Private Sub AddSharedCommonRules()
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "UtdCode", 0)
            ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Descriptn", 0)

        End Sub

        Protected Overrides Sub AddBusinessRules()

            AddSharedCommonRules()

            MyBase.AddBusinessRules()
        End Sub

#End Region

#End Region


#Region " Factory Methods "

        ''' <summary>
        ''' The constructor is private, so instances come only from the factories, the data portal
        ''' or Clone. The schema starts as an XML template with one field element whose attributes
        ''' are empty. Those attributes match the members of UserTableField.
        ''' </summary>
        Private Sub New()
            _DTB = Context.velvatixContext.CurrentBECode
            _SITE = ""
            _utdSchema = <UtdSchema>
                             <field fieldId="" fieldType="" caption="" lookup="" validationRegex="" sample=""
                                  readonly="" start="" len="" IsPK=""/>
                         </UtdSchema>.ToString

        End Sub


        Public Shared Function BlankUTD() As UTD
            Return New UTD()
        End Function


        ''' <summary>
        ''' The key is checked against the database first. A code that already exists raises a
        ''' SecurityException with the NOACCESS message, not a validation failure.
        ''' </summary>
        Public Shared Function NewUTD(ByVal pUtdCode As String) As UTD
            If KeyDuplicated(pUtdCode) Then
                Throw New SecurityException(String.Format(SatResourceProxy.ResStr("NOACCESS"), SatResourceProxy.ResStr("UTD")))
            End If
            Return DataPortal.Create(Of UTD)(New Criteria(pUtdCode))
        End Function

        ''' <summary>
        ''' NewBO and GetBO trim the id before passing it on. NewUTD, GetUTD and DeleteUTD use the
        ''' code exactly as given.
        ''' </summary>
        Public Shared Function NewBO(ByVal ID As String) As UTD
            Dim pk As String = ID
            Dim p As String = pk.Trim()
            Return NewUTD(p)
        End Function

        Public Shared Function GetUTD(ByVal pUtdCode As String) As UTD
            Return DataPortal.Fetch(Of UTD)(New Criteria(pUtdCode))
        End Function

        Public Shared Function GetBO(ByVal ID As String) As UTD
            Dim pk As String = ID
            Dim p As String = pk.Trim()
            Return GetUTD(p)
        End Function

        Public Shared Sub DeleteUTD(ByVal pUtdCode As String)
            DataPortal.Delete(New Criteria(pUtdCode))
        End Sub

#End Region

#Region " Save Override "
        ''' <summary>
        ''' A clean object raises NOTDIRTY, and an object with broken rules raises INVALID.
        ''' ApplyEdit commits any pending edit level before the save. The cached list is cleared
        ''' here, on the calling side, before the base save runs.
        ''' </summary>
        Public Overrides Function Save() As UTD
            If Not IsDirty Then
                Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
            End If

            If Not IsSavable Then
                Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("UTD")))
            End If
            ApplyEdit()
            UTDInfoList.InvalidateCache()
            Return MyBase.Save()
        End Function
        Public Function CloneUTD(ByVal ID As String) As UTD
            ' The clone is a full copy of this object, including _DTB and any edits it holds.
            Dim result As UTD = MyBase.Clone
            Dim pk As String = ID
            Dim p As String = pk.Trim
            ' A code that already exists is refused as in NewUTD: insert and update share one
            ' call, so a clone saved under it would replace that row's data.
            If KeyDuplicated(p) Then
                Throw New SecurityException(String.Format(SatResourceProxy.ResStr("NOACCESS"), SatResourceProxy.ResStr("UTD")))
            End If
            result._utdCode = p
            ' MarkNew sends the next save to insert.
            result.MarkNew()
            ' The clone is ready to save under the new code, and the original object is left
            ' unchanged.
            result.ApplyEdit()
            Return result
        End Function
#End Region

#Region " Data Access "


        ''' <summary>
        ''' RunLocal makes creation run where it is called, with no trip to the server. Only the key
        ''' is set, and the other fields keep the constructor defaults.
        ''' </summary>
        <RunLocal()> _
        Private Sub DataPortal_Create(ByVal criteria As Criteria)
            _utdCode = criteria._utdCode
            ValidationRules.CheckRules()
        End Sub

        ''' <summary>
        ''' Reads the row matching the business-entity code taken by the constructor, the "UTD" tag
        ''' and the criteria code.
        ''' </summary>
        Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
            Using dbf = ContextManager(Of REF_DATADataContext).GetDataContext
                ' Only the first matching row is used. If no row matches, the fields keep the
                ' constructor defaults, including an empty key.
                For Each row As velvatix_RFMSC In From _UTD In dbf.DataContext.velvatix_RFMSCs Where True _
                    And _UTD.VELVATIX_DB = _DTB _
                    And _UTD.VELVATIX_TB = "UTD" _
                    And _UTD.KEY_FIELDS = criteria._utdCode Select _UTD
                    _utdCode = row.KEY_FIELDS.Trim
                    ' The elements are read by the names DataPortal_Insert writes. If parsing or
                    ' any read throws, the exception is caught and the fields not yet assigned
                    ' keep their earlier values, while the key is already set. The flag fields
                    ' take the stored text as it is, so "y" also reads as True.
                    Dim d As String = row.PSM_DATA.TrimEnd
                    Try
                        Dim e = XElement.Parse(d)
                        _descriptn = e.<_descriptn>.Value.Trim()
                        _importQdId = e.<_importQdId>.Value.Trim()
                        _utdSchema = e.<_utdSchema>.Value.Trim()
                        _dag = e.<_dag>.Value.Trim()
                        _allowInsert = e.<_allowInsert>.Value.Trim()
                        _allowDelete = e.<_allowDelete>.Value.Trim()
                    Catch ex As Exception
                    End Try
                    Exit For
                Next
            End Using
        End Sub

        ''' <summary>
        ''' The embedded expressions escape each value into its own element. The stored call takes
        ''' the entity code, the table tag, the key, the import query id, today's date converted by
        ''' ToSunDate, and the XML text.
        ''' </summary>
        Protected Overrides Sub DataPortal_Insert()
            Using dbf = ContextManager(Of REF_DATADataContext).GetDataContext
                Dim dtd = <UTD>
                              <_descriptn><%= _descriptn %></_descriptn>
                              <_importQdId><%= _importQdId %></_importQdId>
                              <_utdSchema><%= _utdSchema %></_utdSchema>
                              <_dag><%= _dag %></_dag>
                              <_allowInsert><%= _allowInsert %></_allowInsert>
                              <_allowDelete><%= _allowDelete %></_allowDelete>
                          </UTD>.ToString

                dbf.DataContext.velvatix_RFMSC_InsertUpdate(_DTB, "UTD", _utdCode, _importQdId, Today.ToSunDate, dtd)

            End Using
        End Sub

        Protected Overrides Sub DataPortal_Update()
            ' Update reuses the insert path, because the stored call inserts a new row or updates
            ' an existing one.
            DataPortal_Insert()
        End Sub

        Protected Overrides Sub DataPortal_DeleteSelf()
            DataPortal_Delete(New Criteria(_utdCode))
        End Sub

        ''' <summary>
        ''' Removes every row matching the entity code, the "UTD" tag and the key, then commits with
        ''' SubmitChanges. A code with no row removes nothing and does not throw.
        ''' </summary>
        Private Sub DataPortal_Delete(ByVal criteria As Criteria)

            Using dbf = ContextManager(Of REF_DATADataContext).GetDataContext
                dbf.DataContext.velvatix_RFMSCs.DeleteAllOnSubmit(From _UTD In dbf.DataContext.velvatix_RFMSCs Where True _
                 And _UTD.VELVATIX_DB = _DTB _
                 And _UTD.VELVATIX_TB = "UTD" _
                 And _UTD.KEY_FIELDS = criteria._utdCode Select _UTD)
                dbf.DataContext.SubmitChanges()
            End Using
        End Sub

        Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
            ' On the server, each completed portal call clears the cached list, so the next read
            ' of UTDInfoList reloads. On the client, Save clears it instead.
            If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
                UTDInfoList.InvalidateCache()
            End If
        End Sub

#End Region

#Region " Get, Exists, Delete "
        '''<summary>
        ''' Note code of current BO already exists in server 
        ''' It usually been calls multiple times before save
        '''</summary>
        Public Shared Function Exists(ByVal pUtdCode As String) As Boolean
            ' Looks the code up in the cached UTDInfoList rather than the database. The matching
            ' info object it returns is discarded.
            Dim itemToFind As String = pUtdCode
            Dim ui As UTDInfo = Nothing
            Return UTDInfoList.ContainsCode(itemToFind, ui)
        End Function

        '''<summary>
        ''' Note code of current BO already exists in server 
        ''' It usually been calls only once before save
        '''</summary>
        Public Shared Function KeyDuplicated(ByVal pUtdCode As String) As Boolean
            ' Runs ExistsCommand through the data portal, so each call queries the table directly.
            Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pUtdCode))
            Return cmd.Exists
        End Function

        '''<summary>
        ''' Exists Command 
        '''</summary>
        <Serializable()> _
        Private Class ExistsCommand
            Inherits CommandBase
            ''' <summary>
            ''' These fields are serialized with the command. _DTB is captured in the constructor,
            ''' on the side that creates the command.
            ''' </summary>
            Public _DTB As String = String.Empty
            Public _utdCode As String = String.Empty

            Private mExists As Boolean
            Public ReadOnly Property Exists() As Boolean
                Get
                    Return mExists
                End Get
            End Property

            Public Sub New(ByVal pUtdCode As String)
                _DTB = Context.velvatixContext.CurrentBECode
                _utdCode = pUtdCode
            End Sub

            Protected Overrides Sub DataPortal_Execute()
                Using dbf = ContextManager(Of REF_DATADataContext).GetDataContext
                    Dim q = From _row In dbf.DataContext.velvatix_RFMSCs Where (_row.VELVATIX_DB = Me._DTB And _row.VELVATIX_TB = "UTD" And _row.KEY_FIELDS = Me._utdCode)
                    ' True when at least one row has this entity code, the "UTD" tag and the exact
                    ' code.
                    mExists = q.Count > 0
                End Using


            End Sub
        End Class
#End Region

#Region " Standard Reference behaviors "

        Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
            Return Action.CommandOf(shortcut)
        End Function

        ''' <summary>
        ''' Passes on to GetBO, so the id is trimmed before the fetch.
        ''' </summary>
        Public Function getBusinessObject(ByVal id As String) As Object Implements IGenPartObject.getBO

            Return GetBO(id)
        End Function


        Public Function myCommands() As String() Implements IGenPartObject.myCommands

            Return Action.StandardReferenceCommands

        End Function

        Public Function myFullName() As String Implements IGenPartObject.myFullName
            Return GetType(UTD).ToString()
        End Function

        Public Function myName() As String Implements IGenPartObject.myName
            Return GetType(UTD).ToString().Leaf
        End Function

        Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
            Return UTDInfoList.GetUTDInfoList
        End Function

#End Region


#Region "Criteria"

        <Serializable()> _
        Private Class Criteria
            ''' <summary>
            ''' Carries only the key. The entity code used in the queries comes from the object
            ''' instance, not from here.
            ''' </summary>
            Public _utdCode As String = String.Empty

            Public Sub New(ByVal pUtdCode As String)
                _utdCode = pUtdCode
            End Sub

        End Class

#End Region

    End Class
End Namespace
