' Editable CSLA business object for one record of a user table, stored as a row of velvatix_RFMSCs
' whose VELVATIX_DB holds the current business-entity code, whose VELVATIX_TB holds "UTE", and
' whose KEY_FIELDS holds a 15-character table code followed by the record keys. The factory
' methods first ask ExistsCommand whether that key is already stored, then go through DataPortal
' to the Create, Fetch or Delete handler with a Criteria. Save validates, invalidates the
' UTEInfoList cache and lets CSLA route to Insert or Update. Data is one string whose per-field
' slices are checked against the validation patterns of the table description returned by
' TableInfo. String IDs are accepted either as "code:keys" or in the fixed-width layout built by
' GetIdValue.
Imports System
Imports System.Data
Imports System.ComponentModel
Imports Csla
Imports Csla.Validation
Imports QSI
Imports velvatix.Helper
Imports System.Text.RegularExpressions
Imports System.Collections.Generic

Namespace TM
<Serializable()> _
Public Class UTE
    Inherits BusinessBase(Of UTE)
    Implements IGenPartObject
    Implements IComparable

    ''' <summary>
    ''' Filled from the current business-entity code in the constructor, so every fetch, insert and
    ''' delete of this instance is scoped to the entity that was current when the object was
    ''' created.
    ''' </summary>
    Private _DTB As String = String.Empty
    Private _SITE As String = String.Empty
    ''' <summary>
    ''' Written to VELVATIX_TB on insert and used in every query filter, so UTE rows are kept apart
    ''' from other record kinds in the same table.
    ''' </summary>
    Private Const nl As String = "UTE"

    Private _utdCode As String = String.Empty
    ''' <summary>
    ''' Lazily loaded table description; see TableInfo.
    ''' </summary>
    Private _tableinfo As UTDInfo = Nothing


    <DataObjectField(True, False)> _
    Public ReadOnly Property UtdCode() As String
        Get
            Return _utdCode 'This is one of the key fields
        End Get
    End Property

    ''' <summary>
    ''' Reloads the description when none is cached or when the cached one has an empty UtdCode, so
    ''' a failed lookup is retried on the next call instead of being kept.
    ''' </summary>
    Public Function TableInfo() As UTDInfo
        If _tableinfo Is Nothing OrElse String.IsNullOrEmpty(_tableinfo.UtdCode) Then
            _tableinfo = UTDInfoList.GetUTDInfo(_utdCode)
        End If
        Return _tableinfo
    End Function


    Private _keys As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property Keys() As String
        Get
            Return _keys
        End Get
    End Property

    Private _data As String = String.Empty
    Public Property Data() As String
        Get
            Return _data
        End Get
        Set(ByVal value As String)
            ' CSLA write-authorization check; with True it throws when the current user may not
            ' write Data.
            CanWriteProperty("Data", True)
            ' Nothing is stored as an empty string so _data is never Nothing and the Equals call
            ' below cannot fail; assigning the same value leaves the object clean and skips
            ' revalidation.
            If value Is Nothing Then
                value = String.Empty
            End If
            If Not _data.Equals(value) Then
                _data = value
                PropertyHasChanged("Data")
            End If
        End Set
    End Property


    ''' <summary>
    ''' Identity string: the code part is built with Str.FitRight to 15 characters and the keys are
    ''' appended. CompareTo, NewBO, GetBO and the data-access code all read the first 15 characters
    ''' back as the code and the rest as the keys, so the width 15 must stay the same everywhere.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return Str.FitRight(_utdCode, 15, " "c) & _keys

    End Function

    ''' <summary>
    ''' Orders by table code and then by keys, using the VB string comparison operators on trimmed
    ''' values. The argument's ToString must follow the GetIdValue layout; for example, "T1" padded
    ''' to 15 characters followed by "K9" splits into code "T1" and keys "K9".
    ''' </summary>
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
        Dim _utdCodeValueStr As String = IDObject.ToString
        ' Substring(0, 15) throws if the argument's text is shorter than 15 characters.
        Dim _utdCodeStr As String = _utdCodeValueStr.Substring(0, 15).Trim
        Dim _keysValueStr As String = System.Text.RegularExpressions.Regex.Replace( _
            _utdCodeValueStr, "^.{15}", String.Empty).Trim

        ' Comparaison sur la valeur C** 
        If _utdCode.Trim < _utdCodeStr Then Return -1
        If _utdCode.Trim > _utdCodeStr Then Return 1

        ' Comparaison sur la valeur **C 
        If _keys.Trim < _keysValueStr Then Return -1
        If _keys.Trim > _keysValueStr Then Return 1

        Return 0
    End Function

    'Add Code below this line --------------------------------------------------------------------------------------------------

    Private Shared Function UTDCheckDataFields(ByVal target As Object, ByVal e As RuleArgs) As Boolean
        ' Validation rule for Data: each field of the table description that has a non-empty
        ' validation pattern gets its slice of _data, taken with GetSubData and stripped of
        ' trailing blanks, tested against that pattern. One message is collected per failing
        ' field.
        Dim _ute As UTE = DirectCast(target, UTE)
        Dim invalidmessages As New List(Of String)
        ' Check rule field validation regex
        For Each field As UserTableField In _ute.TableInfo.GetMyFields.Where(Function(f) Not String.IsNullOrEmpty(f._validationRegex))
            Dim _value As String = _ute.TableInfo.GetSubData(field._fieldId, _ute._data).TrimEnd()
            If Not _value.MatchesRegExp(field._validationRegex, False) Then
                invalidmessages.Add(String.Format(ResStr("Field '{0}' contains invalid value '{1}'. Sample value is '{2}'"), field._caption, _value, field._sample))
            End If
        Next
        If invalidmessages.Count > 0 Then
            ' All failures are reported in a single broken-rule description, one per line,
            ' starting on a new line so that it reads well after the caller's own text.
            e.Description = Environment.NewLine & String.Join(Environment.NewLine, invalidmessages.ToArray)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' UtdCode and Keys must be non-empty, and the Data rule runs whenever Data changes or
    ''' CheckRules is called.
    ''' </summary>
    Private Sub AddSharedCommonRules()
        Me.ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "UtdCode")
        Me.ValidationRules.AddRule(AddressOf CommonRules.StringRequired, "Keys")
        Me.ValidationRules.AddRule(AddressOf UTDCheckDataFields, _
                                   "Data")
    End Sub

    Protected Overrides Sub AddBusinessRules()
        'Add validation rules to the broken rules collection.
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub


#Region " Factory Methods "


    ''' <summary>
    ''' Private so instances come only from the factory methods or DataPortal. The entity code is
    ''' captured here because Criteria does not carry it.
    ''' </summary>
    Private Sub New()
        _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
        ' Prevent direct creation
    End Sub

    Public Shared Function BlankUTE() As UTE
        Return New UTE
    End Function

    ''' <summary>
    ''' Queries the database through ExistsCommand, and for an existing key hands
    ''' "Create_AlreadyExists" to ExceptionThower.BusinessRuleStop before creating.
    ''' </summary>
    Public Shared Function NewUTE( _
        ByVal pUtdCode As String, ByVal pKeys As String) As UTE

        If UTE.KeyDuplicated( _
                pUtdCode, pKeys) Then
            ExceptionThower.BusinessRuleStop(ResStr("Create_AlreadyExists"), pKeys)
        End If

        Return DataPortal.Create(Of UTE)( _
            New Criteria( _
                pUtdCode, pKeys))
    End Function

    ''' <summary>
    ''' Create new UTE knowing just its ID (UtdCode: Key)
    ''' </summary>
    ''' <param name="ID">ID is build from UtdCode and Key fields only
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function NewBO(ByVal ID As String) As UTE
        ' With a colon, the pattern matches the text before the first colon and each segment after
        ' a colon. For "T1:K9", match 0 is "T1" and match 1 is "K9"; with "T1:A:B" only "A"
        ' becomes the keys. Without any text after the colon, _v(1) is an empty match.
        If ID.Contains(":") Then
            Dim _v As MatchCollection = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
            Dim _utdCode As String = _v(0).Value.Trim
            Dim _keysValueStr As String = _v(1).Value.Trim
            Return NewUTE(_utdCode, _keysValueStr)
        Else
            ' Without a colon the ID must be in GetIdValue layout of at least 15 characters: the
            ' first 15 give the code and the remainder gives the keys.
            Dim _utdCodeStr As String = ID.Substring(0, 15).Trim
            Dim _keysValueStr As String = System.Text.RegularExpressions.Regex.Replace( _
                                    ID, "^.{15}", String.Empty).Trim
            Return NewUTE(_utdCodeStr, _keysValueStr)
        End If
    End Function


    ''' <summary>
    ''' Mirror of NewUTE: the missing key, formatted as "code : keys", goes to BusinessRuleStop, and
    ''' otherwise the record is fetched.
    ''' </summary>
    Public Shared Function GetUTE( _
        ByVal pUtdCode As String, ByVal pKeys As String) As UTE
        If Not UTE.KeyDuplicated( _
            pUtdCode, pKeys) Then
            ExceptionThower.BusinessRuleStop(ResStr("{0} does not exists"), pUtdCode & " : " & pKeys)
        End If

        Return DataPortal.Fetch(Of UTE)( _
            New Criteria( _
                pUtdCode, pKeys))
    End Function

    ''' <summary>
    ''' Get UTE knowing just its ID (UtdCode: Key)
    ''' </summary>
    ''' <param name="ID">ID is build from UtdCode and Key fields only
    ''' </param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Shared Function GetBO(ByVal ID As String) As UTE
        ' Same ID parsing as NewBO, but loads the stored record through GetUTE.
        If ID.Contains(":") Then
            Dim _v As MatchCollection = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
            Dim _utdCode As String = _v(0).Value.Trim
            Dim _keysValueStr As String = _v(1).Value.Trim
            Return GetUTE(_utdCode, _keysValueStr)
        Else
            Dim _utdCodeStr As String = ID.Substring(0, 15).Trim
            Dim _keysValueStr As String = System.Text.RegularExpressions.Regex.Replace( _
                                    ID, "^.{15}", String.Empty).Trim
            Return GetUTE(_utdCodeStr, _keysValueStr)
        End If
    End Function


    ''' <summary>
    ''' Deletes straight through DataPortal without loading the object first or checking that it
    ''' exists.
    ''' </summary>
    Public Shared Sub DeleteUTE( _
        ByVal pUtdCode As String, ByVal pKeys As String)

        DataPortal.Delete( _
            New Criteria( _
                pUtdCode, pKeys))
    End Sub


    ''' <summary>
    ''' A clean object raises ValidationException instead of saving. Rules are rechecked before
    ''' IsSavable is read, so the broken-rules text added to the message is current.
    ''' </summary>
    Public Overrides Function Save() As UTE
        If Not Me.IsDirty Then
            ' skip the save if we are not dirty
            Throw New Validation.ValidationException(ResStr("NOTDIRTY"))
        Else
            Me.ValidationRules.CheckRules()
            If Not Me.IsSavable Then
                Dim _msg As String = String.Format(ResStr("INVALID"), ResStr(nl))
                _msg &= Me.BrokenRulesCollection.ToString
                ExceptionThower.BusinessRuleStop(_msg)
            End If
        End If
        ' Commits any pending edit level before CSLA saves, then clears the list cache so lists
        ' rebuilt afterwards include this record.
        Me.ApplyEdit()
        ' =============================
        UTEInfoList.InvalidateCache() ' Invalidate the cache here.
        ' =============================
        Return MyBase.Save()
    End Function

    ''' <summary>
    ''' Copies this object under a new identity taken from an ID in GetIdValue layout, which must be
    ''' at least 15 characters long. The copy keeps _data and _DTB from the source.
    ''' </summary>
    Public Function CloneUTE(ByVal ID As String) As UTE
        Dim _clone As UTE = MyBase.Clone
        Dim _utdCodeStr As String = ID.Substring(0, 15)
        Dim _keysValueStr As String = System.Text.RegularExpressions.Regex.Replace( _
                                    ID, "^.{15}", String.Empty)
        ' then you should change all properties. For example
        _clone._utdCode = _utdCodeStr.Trim
        _clone._keys = _keysValueStr.Trim

        ' This is for COPY, we always want this object as new (which is false as a result of MyBase.Clone)
        _clone.MarkNew()


        ' MarkNew makes the copy's Save go to DataPortal_Insert rather than DataPortal_Update.
        _clone.ApplyEdit()
        Return _clone
    End Function

#End Region

#Region " Data Access "
    ''' <summary>
    ''' Carries only the table code and the keys; the entity filter comes from the receiving
    ''' object's _DTB.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public _utdCode As String = String.Empty
        Public _keys As String = String.Empty


        Public Sub New(ByVal pUtdCode As String, ByVal pKeys As String)
            _utdCode = pUtdCode
            _keys = pKeys
        End Sub

        ''' <summary>
        ''' Rebuilds the stored KEY_FIELDS value the same way GetIdValue does, so the query filters
        ''' match rows written by DataPortal_Insert.
        ''' </summary>
        Public Function TheKeys() As String
            Return Str.FitRight(_utdCode, 15, " "c) & _keys
        End Function
    End Class


    ''' <summary>
    ''' Database existence check that runs through DataPortal and returns its answer in Exists once
    ''' executed.
    ''' </summary>
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase


        Public _DTB As String = String.Empty
        Public _utdCode As String = String.Empty
        Public _keys As String = String.Empty
        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New(ByVal pUtdCode As String, ByVal pKeys As String)
            ' Captured when the command is built and serialized with it, so the check uses the
            ' caller's entity even when the command executes elsewhere.
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
            _utdCode = pUtdCode
            _keys = pKeys
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
                Dim _UTD As String = Str.FitRight(_utdCode, 15, " "c) & _keys
                Dim q = From _row In ctx.DataContext.velvatix_RFMSCs _
                Where _row.VELVATIX_DB = _DTB _
                AndAlso _row.VELVATIX_TB = nl _
                AndAlso _row.KEY_FIELDS = _UTD _
                Select _row

                ' True when at least one row has this entity, record kind and composite key.
                mExists = (q.Count > 0)
            End Using
        End Sub
    End Class

    ''' <summary>
    ''' RunLocal keeps creation on the calling side with no database access; rules are checked at
    ''' once so a new object starts with its broken rules already known.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        _utdCode = criteria._utdCode
        _keys = criteria._keys
        Me.ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext

            Dim q = From _UTE In ctx.DataContext.velvatix_RFMSCs _
            Where _UTE.VELVATIX_DB = _DTB _
            AndAlso _UTE.VELVATIX_TB = nl _
            AndAlso _UTE.KEY_FIELDS = criteria.TheKeys _
            Select _UTE

            ' Only the first matching row is used; when none matches, the fields keep their empty
            ' defaults.
            For Each _row In q
                Dim _idValueStr As String = _row.KEY_FIELDS.TrimEnd
                _utdCode = _idValueStr.Substring(0, 15).Trim
                _keys = System.Text.RegularExpressions.Regex.Replace( _
                                _idValueStr, "^.{15}", String.Empty).Trim
                ' Trailing blanks are removed from the stored data so the value compares equal to
                ' what a caller later assigns to Data.
                _data = _row.PSM_DATA.TrimEnd
                Exit For
            Next
        End Using
    End Sub

#End Region

    ''' <summary>
    ''' Insert and update share the stored procedure velvatix_RFMSC_InsertUpdate, which receives the
    ''' GetIdValue key, an empty string, Today.ToSunDate and the data.
    ''' </summary>
    Protected Overrides Sub DataPortal_Insert()
        Using CmdProc = ContextManager(Of REF_DATADataContext).GetDataContext
            Dim __keyValueStr As String = GetIdValue.ToString
            CmdProc.DataContext.velvatix_RFMSC_InsertUpdate(_DTB, nl, __keyValueStr, String.Empty, Today.ToSunDate, _data)
        End Using
    End Sub

    ''' <summary>
    ''' Updates reuse the insert path.
    ''' </summary>
    Protected Overrides Sub DataPortal_Update()
        DataPortal_Insert()
    End Sub

    Protected Overrides Sub DataPortal_DeleteSelf()
        ' Deletes by this object's own code and keys.
        DataPortal_Delete(New Criteria(_utdCode, _keys))
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)

        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext

            Dim q = From _row In ctx.DataContext.velvatix_RFMSCs _
            Where _row.VELVATIX_DB = _DTB _
            AndAlso _row.VELVATIX_TB = nl _
            AndAlso _row.KEY_FIELDS = criteria.TheKeys _
            Select _row

            ' Removes every row matching the filter in a single SubmitChanges.
            ctx.DataContext.velvatix_RFMSCs.DeleteAllOnSubmit(q)
            ctx.DataContext.SubmitChanges()
        End Using

    End Sub

    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As DataPortalEventArgs)
        ' Only the server-side run clears the cache; the client side is cleared in Save.
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            UTEInfoList.InvalidateCache()
        End If
    End Sub

#Region " Exists "

    ''' <summary>
    ''' Answers from the cached UTEInfoList rather than the database, so it may be stale until the
    ''' cache is invalidated. A colon ID is split as in NewBO, and any other ID is looked up whole.
    ''' </summary>
    Public Shared Function Exists(ByVal ID As String) As Boolean
        If ID.Contains(":") Then
            Dim _v As MatchCollection = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
            Dim _utdCodeStr As String = _v(0).Value.Trim
            Dim __keyValueStr As String = _v(1).Value.Trim

            Return UTEInfoList.ContainsCode(_utdCodeStr, __keyValueStr, Nothing)
        Else
            Return UTEInfoList.ContainsID(ID, Nothing)
        End If
    End Function

    ''' <summary>
    ''' Always goes to the database through ExistsCommand; NewUTE and GetUTE use it to guard
    ''' creation and fetching.
    ''' </summary>
    Public Shared Function KeyDuplicated( _
        ByVal pUtdCode As String, ByVal pKeys As String) As Boolean
        Return DataPortal.Execute(Of ExistsCommand)( _
            New ExistsCommand( _
                pUtdCode, pKeys)).Exists
    End Function

#End Region

    Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    ''' <summary>
    ''' IGenPartObject entry that loads a record from an ID string by way of GetBO.
    ''' </summary>
    Public Function GetBOObject(ByVal id As String) As Object Implements IGenPartObject.getBO
        Return GetBO(id)
    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
        Return velvatix.Helper.Action.StandardReferenceCommands
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return GetType(UTE).ToString
    End Function

    Public Function myName() As String Implements IGenPartObject.myName
        Return GetType(UTE).ToString.Leaf
    End Function

    ''' <summary>
    ''' Lists only the records that share this object's table code.
    ''' </summary>
    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return UTEInfoList.GetUTEInfoList(_utdCode)
    End Function

    Public Shared Function NewUTE(ByVal info As UTDInfo, ByVal _row As DataRow) As UTE
        ' Keys and data are taken from the row by the table description. Data is set through the
        ' property so the new object is marked changed and its field rule runs.
        Dim _UTE As UTE = UTE.NewUTE(info.UtdCode, info.GetKeys(_row))
        _UTE.Data = info.GetData(_row)
        Return _UTE
    End Function
    Public Shared Function GetUTE(ByVal info As UTDInfo, ByVal _row As DataRow) As UTE
        ' Same as the row-based NewUTE, but loads the stored record, which must already exist,
        ' before the row's data replaces its Data.
        Dim _UTE As UTE = UTE.GetUTE(info.UtdCode, info.GetKeys(_row))
        _UTE.Data = info.GetData(_row)
        Return _UTE
    End Function
End Class

End Namespace
