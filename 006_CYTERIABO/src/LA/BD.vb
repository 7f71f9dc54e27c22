' Edits one budget ledger code (a single letter B to K) together with its lookup, description and
' DAG value, all stored as a row of the shared reference table tagged "BUD" for the current
' business entity. The factory methods and Save pass through the CSLA DataPortal into the Fetch,
' Insert/Update and Delete handlers, which read and write that row with ClassSchema's fixed-slot
' packing of the key, data and updated columns. Shared checks guard the operations: new codes are
' tested against the database, and deletion is refused for "H" or for a ledger that holds data.
' SwitchLedger reuses the cached BDInfoList to change the ledger stored in the global context.
Imports Csla
Imports velvatix.Helper
Imports velvatix.BO
Imports velvatix.Security
Imports System.ComponentModel
Imports velvatix

Namespace LA

<Serializable()> _
Public Class BD
    Inherits BusinessBase(Of BD)
    Implements IGenPartObject

#Region " Business Methods "


    Private Const STR_BUD As String = "BUD"
    ''' <summary>
    ''' Captured when the object is built, so every later fetch, save or delete uses the business
    ''' entity that was active then, even if the context changes afterwards.
    ''' </summary>
    Private _DTB As String = Context.velvatixContext.CurrentBECode
    Private SUN_TB As String
    ''' <summary>
    ''' Packed SUN_DATA text read by Fetch; Insert writes the description and DAG slots back into it
    ''' before saving.
    ''' </summary>
    Private data As String
    Private _budgetCode As String = String.Empty
    Private _lookup As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _dag As String = String.Empty
    Private _updated As SmartDate

    <DataObjectField(True, False)> _
    Public ReadOnly Property BudgetCode() As String
        Get
            CanReadProperty("BudgetCode", True)
            Return _budgetCode
        End Get
    End Property

    Public Property Lookup() As String
        Get
            CanReadProperty("Lookup", True)
            Return _lookup
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Lookup", True)
            If value Is Nothing Then value = String.Empty
            If Not _lookup.Equals(value) Then
                _lookup = value
                PropertyHasChanged("Lookup")
            End If
        End Set
    End Property

    Public Property Descriptn() As String
        Get
            CanReadProperty("Descriptn", True)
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

    Public Property Dag() As String
        Get
            CanReadProperty("Dag", True)
            Return _dag
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Dag", True)
            If value Is Nothing Then value = String.Empty
            If Not _dag.Equals(value) Then
                _dag = value
                PropertyHasChanged("Dag")
            End If
        End Set
    End Property

    Public Property Updated() As String
        Get
            CanReadProperty("Updated", True)
            Return _updated.Text
        End Get
        Set(ByVal value As String)
            CanWriteProperty("Updated", True)
            If value Is Nothing Then value = String.Empty
            If Not _updated.Equals(value) Then
                _updated.Text = value
                PropertyHasChanged("Updated")
            End If
        End Set
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _budgetCode
    End Function

    ''' <summary>
    ''' BudgetCode must be present and be exactly one letter from B to K, so "A" or "BB" fail; Dag
    ''' must pass the DAInfoList check.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        ValidationRules.AddRule(AddressOf Validation.CommonRules.StringRequired, "BudgetCode")
        ValidationRules.AddRule(AddressOf Validation.CommonRules.RegExMatch, New Validation.CommonRules.RegExRuleArgs("BudgetCode", "^[B-K]$"))
        ValidationRules.AddRule(AddressOf velvatix.Security.PS.DAInfoList.ContainsDAG, "Dag")
    End Sub

    Protected Overrides Sub AddBusinessRules()

        AddSharedCommonRules()

        MyBase.AddBusinessRules()

    End Sub

    Protected Overrides Sub AddAuthorizationRules()
    End Sub

    Public Shared Function CanGetObject() As Boolean
        ' The check uses the bare type name, while the add, edit and delete checks append an
        ' upper-case action suffix.
        Return Permission.isPermited(GetType(BD).ToString)
    End Function

    Public Shared Function CanAddObject() As Boolean
        ' Permission keys are the full type name plus an upper-case action, e.g.
        ' "CYTERIA.BO.LA.BD.CREATE".
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(BD).ToString, "Create".ToUpper))
    End Function

    Public Shared Function CanEditObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(BD).ToString, "Amend".ToUpper))
    End Function

    Public Shared Function CanDeleteObject() As Boolean
        Return Permission.isPermited(String.Format("{0}.{1}", GetType(BD).ToString, "Delete".ToUpper))
    End Function
#End Region

#Region " Factory Methods "
    Shared Function BlankBD() As BD
        Return New BD()
    End Function

    Public Shared Function NewBD(ByVal Code As String) As BD

        ' This asks the database directly through ExistsCommand rather than the cached list, so
        ' the check also sees rows added since the cache was filled.
        If KeyDuplicated(Code) Then
            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("NOACCESS"), Code)
        End If

        ' DataPortal_Create is marked RunLocal, so this creates the object on the client without a
        ' database round trip.
        Return DataPortal.Create(Of BD)(New Criteria(Code))
    End Function
    Public Shared Function NewBO(ByVal ID As String) As BD

        Return NewBD(ID)
    End Function

    Public Shared Function GetBD(ByVal Code As String) As BD
        Return DataPortal.Fetch(Of BD)(New Criteria(Code))
    End Function
    Public Shared Function GetBO(ByVal ID As String) As BD

        Return GetBD(ID)
    End Function
    Public Shared Sub DeleteBD(ByVal Code As String)
        ' The hold ledger is refused by name before any database query.
        If Code = "H" Then
            ExceptionThower.BusinessRuleStop("Deleting Hold Ledger is not allowed")
            Exit Sub
        End If
        ' A ledger whose data table has rows cannot be removed; ContainsData returns False if its
        ' query fails, so in that case the delete goes ahead.
        If ContainsData(Code) Then
            ExceptionThower.BusinessRuleStop("Can not delete budget, containing data")
            Exit Sub
        End If
        DataPortal.Delete(New Criteria(Code))
    End Sub
    Public Overloads Overrides Function Save() As BD
        ' Saving an unchanged object is an error here rather than a silent no-op.
        If Not Me.IsDirty Then
            Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        End If
        If Not Me.IsSavable Then
            Throw New Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("BD")))
        End If
        ' To force load the list
        BDInfoList.InvalidateCache()
        ' Commits any pending edit level so the base Save sees the final field values.
        Me.ApplyEdit()
        Return MyBase.Save
    End Function
    Public Function CloneBD(ByVal Code As String) As BD
        ' Copies every field, including the packed data buffer, and then takes the new code as the
        ' key.
        Dim bo As BD = MyBase.Clone
        bo._budgetCode = Code
        ' Marking the copy new makes the later Save run DataPortal_Insert for the new key.
        bo.MarkNew()
        ' Rules run again so the new code is held to the B to K pattern and the required check.
        bo.ValidationRules.CheckRules()
        Return bo
    End Function
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
        _budgetCode = criteria.BudgetCode
        ValidationRules.CheckRules()
    End Sub


    ''' <summary>
    ''' When no row matches, the fields keep their empty defaults, so the required rule on
    ''' BudgetCode leaves the object invalid.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Dim cm As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext()
        Using (cm)
            Dim q = From info In cm.DataContext.SSRFMSCs _
                    Where info.SUN_TB = STR_BUD _
                    And info.SUN_DB = _DTB _
                    And info.KEY_FIELDS = criteria.BudgetCode _
                    Take 1

            ' The query already takes at most one row, and Exit For stops after the first one.
            For Each info As SSRFMSC In q
                ' Each value is cut from its slot in the packed column using BD's schema, and
                ' trailing padding is removed.
                _budgetCode = ClassSchema(Of BD).GetSubData("_budgetCode", info.KEY_FIELDS).TrimEnd
                data = info.SUN_DATA.TrimEnd
                _descriptn = ClassSchema(Of BD).GetSubData("_descriptn", data).TrimEnd
                _dag = ClassSchema(Of BD).GetSubData("_dag", data).TrimEnd
                _lookup = info.LOOKUP.TrimEnd
                _updated.Text = ClassSchema(Of BD).GetSubData("_updated", info.UPDATED)
                Exit For
            Next
            ValidationRules.CheckRules()
        End Using
    End Sub
    Protected Overrides Sub DataPortal_Insert()
        Using cm As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext()

            ClassSchema(Of BD).SetSubData("_descriptn", _descriptn, data)
            ClassSchema(Of BD).SetSubData("_dag", _dag, data)

            ' A single stored procedure both inserts and updates, and it stamps the row with
            ' today's date rather than the Updated property.
            cm.DataContext.velvatix_SSRFMSC_InsertUpdate(_DTB _
                                        , STR_BUD _
                                        , _budgetCode _
                                        , _lookup _
                                        , Today.ToSunDate _
                                        , data)

        End Using
    End Sub
    Protected Overrides Sub DataPortal_Update()
        ' Updates reuse the insert path because the procedure handles both cases.
        DataPortal_Insert()
    End Sub

    Protected Overrides Sub DataPortal_DeleteSelf()

        DataPortal_Delete(New Criteria(_budgetCode))
    End Sub

    Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
        Using cm As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext()
            ' Unlike Fetch there is no Take, so every matching row for this entity and code is
            ' removed.
            Dim q = From info In cm.DataContext.SSRFMSCs _
                    Where info.SUN_TB = STR_BUD _
                    AndAlso info.SUN_DB = _DTB _
                    AndAlso info.KEY_FIELDS = criteria.BudgetCode

            cm.DataContext.SSRFMSCs.DeleteAllOnSubmit(q)
            cm.DataContext.SubmitChanges()
        End Using
    End Sub
#End Region

#Region " Criteria "
    <Serializable()> _
    Private Class Criteria
        Public BudgetCode As String
        Public Sub New(ByVal BudgetCode As String)
            Me.BudgetCode = BudgetCode
        End Sub
    End Class
#End Region

#Region " ExistsCommand "

    <Serializable()> _
Private Class ExistsCommand : Inherits Csla.CommandBase

        Public SunDb As String = String.Empty
        Public _BudgetCode As String = String.Empty
        Private mExists As Boolean
        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property


        Public Sub New(ByVal BudgetCode As String)
            ' The entity code is read when the command is built and sent along with it, so the
            ' query on the data portal side filters by the caller's entity.
            SunDb = Context.velvatixContext.CurrentBECode
            _BudgetCode = BudgetCode
        End Sub
        Protected Overrides Sub DataPortal_Execute()
            Using cm As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext()
                Dim q = From _row In cm.DataContext.SSRFMSCs _
                        Where _row.SUN_DB = SunDb _
                        AndAlso _row.SUN_TB = STR_BUD _
                        AndAlso _row.KEY_FIELDS = _BudgetCode
                mExists = q.Count > 0
            End Using
        End Sub
    End Class
#End Region

#Region "Sharing"

    Public Shared Function Exists(ByVal BudgetCode As String) As Boolean
        Dim c As String = BudgetCode
        Dim bi As BDInfo = Nothing
        ' This consults the cached BDInfoList, not the database, so rows saved since the last
        ' cache load are only seen after the cache is invalidated.
        Return BDInfoList.ContainsCode(c, bi)
    End Function

    Public Shared Function KeyDuplicated(ByVal BudgetCode As String) As Boolean
        Dim Result As BD.ExistsCommand
        Result = DataPortal.Execute(Of BD.ExistsCommand)(New BD.ExistsCommand(BudgetCode))
        Return Result.Exists
    End Function
    Private Shared Function ContainsData(ByVal pLedger As String) As Boolean
        Try
            ' Codes that are not purely letters and digits return False without running any query.
            If Not Text.RegularExpressions.Regex.IsMatch(pLedger, "^[A-Za-z0-9]+$") Then Return False

            ' The text nodes are joined through XElement.Value; for ledger "A" the statement reads
            ' "SELECT COUNT(*) FROM SALFLDG" followed directly by the entity code.
            Dim elem As New XElement("Script")
            elem.Add(vbLf & "SELECT COUNT(*) FROM SA")
            elem.Add(pLedger.Replace("A", "L"))
            elem.Add("FLDG")
            elem.Add(Context.velvatixContext.CurrentBECode)

            Dim txtStmt As String = elem.Value.Trim
            Return SQLCommander.GetScalarInteger(txtStmt, "") > 0
        Catch ex As Exception
            ' Any failure, including a missing table, counts as "no data".
            Return False
        End Try
    End Function


#End Region

#Region "IGenPartObject"

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return Action.CommandOf(shortcut)
    End Function

    Public Function getBusinessObject(ByVal id As String) As Object Implements IGenPartObject.getBO

        Return GetBO(id)

    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands

        ' Create, Amend and Delete match the upper-case suffixes used by the permission checks
        ' above.
        Return New String() {"Create", "Amend", "Examine", "Delete"}

    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName

        Return Me.GetType.ToString

    End Function

    Public Function myName() As String Implements IGenPartObject.myName

        Return "BD"

    End Function

    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList

        Return BDInfoList.GetBDInfoList

    End Function

    Public Shared Sub SwitchLedger(ByVal pLedger As String)
        ' Input is trimmed and upper-cased, and Nothing becomes empty, so " b " is handled as "B".
        pLedger = Nz(pLedger, String.Empty).Trim.ToUpper
        If String.IsNullOrEmpty(pLedger) Then
            ExceptionThower.BusinessRuleStop("Enter the Budget code you want to switch to")
            Exit Sub
        End If

        If pLedger = "H" Then
            ExceptionThower.BusinessRuleStop("Ledger {0} is used as Hold file", pLedger)
            Exit Sub
        End If

        ' "A" is accepted without a lookup; other codes must be present in the cached list.
        If pLedger = "A" OrElse Exists(pLedger) Then
            ' The global context is written only when the ledger actually changes.
            If pLedger <> Context.velvatixContext.CurrentLDG Then
                ApplicationContext.GlobalContext("LDG") = pLedger
            End If
        Else
            ExceptionThower.BusinessRuleStop("InvalidLedger")
        End If
    End Sub


#End Region


End Class
End Namespace
