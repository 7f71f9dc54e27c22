' Holds one journal line record, keyed by journal type and a five-digit line number, and exposes
' its columns as string properties with CSLA change tracking and validation rules read from a
' schema. Factory methods go through the CSLA data portal. Creation only sets the key and checks
' rules locally. Fetch reads one row through a select procedure and trims every column. Insert and
' update both pack the fields into a key buffer and a data buffer for one shared insert/update
' procedure. The "type:line" ID built by GetIdValue is the form that NewBO, GetBO and Exists split
' back apart, and every database call passes the business-entity code captured in _DTB when the
' instance is constructed.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Validation
Imports velvatix.Helper

Namespace LA

    ''' <summary>
    ''' Serializable is needed because the CSLA data portal and the Clone call in CloneJP both work
    ''' by serializing the whole object, including the private fields below.
    ''' </summary>
    <System.Serializable()> _
    Public Class JP
        Inherits BusinessBase(Of JP)
        Implements IGenPartObject

        ''' <summary>
        ''' Schema resource name of all fields
        ''' </summary>
        Public Const RES_SchemaJP As String = "SCHEMAJP"
        ' ========== Table name (can be varied for temp or actual
        Private Const STR_AJP As String = "AJP"

        ' Determine which database is open
        Private _DTB As String = Context.velvatixContext.CurrentBECode
        ''' <summary>
        ''' First half of the composite key; there is no public setter, and it is assigned only in
        ''' DataPortal_Create, FetchObject and CloneJP, so an object from BlankJP keeps it empty.
        ''' </summary>
        Private _jrnalType As String = String.Empty
        ''' <summary>
        ''' Second half of the key, held as a SmartInt32 so it can be empty; it is always assigned
        ''' through Text and read back either padded by LineNo or as raw text by
        ''' DataPortal_DeleteSelf.
        ''' </summary>
        Private _lineNo As SmartInt32
        Private _lookup As String = String.Empty
        ''' <summary>
        ''' Loaded from the UPDATED column, but AddInsertParameters sends today's date in its place,
        ''' so a value set through Updated is not the one written back.
        ''' </summary>
        Private _updated As String = String.Empty

        ''' <summary>
        ''' DataObjectField(True, False) tells data-binding designers this is a primary-key column
        ''' that is not an identity column; LineNo carries the same flag.
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property JrnalType() As String
            Get
                ' Passing True makes the CSLA check throw when read access is denied instead of
                ' returning False; each guarded getter and setter below uses this form.
                Me.CanReadProperty("JrnalType", True)
                Return _jrnalType
            End Get
        End Property

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property LineNo() As String
            Get
                ' An empty line number yields an empty string rather than a padded zero, so an
                ' object with no line shows as "type:" in GetIdValue.
                If _lineNo.IsEmpty Then
                    Return String.Empty
                Else
                    Return String.Format("{0:00000}", _lineNo.Int)
                End If
            End Get
        End Property

        Public Property Lookup() As String
            Get
                Me.CanReadProperty("Lookup", True)
                Return _lookup
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("Lookup", True)
                ' Turning Nothing into an empty string keeps _lookup non-null, so the Equals call
                ' on it cannot fail on a later set; every string setter below does the same.
                If value Is Nothing Then value = [String].Empty
                ' PropertyHasChanged runs only on a real change, so assigning the same text does
                ' not mark the object dirty; when it runs, CSLA marks the object dirty, re-checks
                ' the rules for that property and raises PropertyChanged.
                If Not _lookup.Equals(value) Then
                    _lookup = value
                    PropertyHasChanged("Lookup")
                End If
            End Set
        End Property

        ''' <summary>
        ''' Same null-to-empty and change-only pattern as Lookup; the value is kept in memory only,
        ''' because saving writes today's date instead.
        ''' </summary>
        Public Property Updated() As String
            Get
                Me.CanReadProperty("Updated", True)
                Return _updated
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("Updated", True)
                If value Is Nothing Then value = [String].Empty
                If Not _updated.Equals(value) Then
                    _updated = value
                    PropertyHasChanged("Updated")
                End If
            End Set
        End Property

        ' ========== Screen field definitions
        ' ========== Field definitions 
        ' ========== Field definitions 
        Public Property LinePrompt() As String
            Get
                Me.CanReadProperty("LinePrompt", True)
                Return _linePrompt
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("LinePrompt", True)
                If value Is Nothing Then value = [String].Empty
                If Not _linePrompt.Equals(value) Then
                    _linePrompt = value
                    PropertyHasChanged("LinePrompt")
                End If
            End Set
        End Property
        ''' <summary>
        ''' Backing fields from here on are declared after their properties; VB runs all field
        ''' initialisers before any property can be used, so the order has no effect.
        ''' </summary>
        Private _linePrompt As String = String.Empty

        ''' <summary>
        ''' The getter has no read check and returns the value re-padded to five digits, so a base
        ''' line stored as 7 reads back as "00007".
        ''' </summary>
        Public Property BaseLineNo() As String
            Get
                If _baseLineNo.IsEmpty Then
                    Return String.Empty
                Else
                    Return String.Format("{0:00000}", _baseLineNo.Int)
                End If
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("BaseLineNo", True)
                If Not _baseLineNo.Equals(value) Then
                    ' This setter has no Nothing-to-empty step; the incoming text goes straight to
                    ' the SmartInt32's Text.
                    _baseLineNo.Text = value
                    PropertyHasChanged("BaseLineNo")
                End If
            End Set
        End Property
        Private _baseLineNo As SmartInt32

        ''' <summary>
        ''' Period, TransDate and DueDate are kept as plain text; this class does no date or period
        ''' parsing, so only schema regex rules constrain their format.
        ''' </summary>
        Public Property Period() As String
            Get
                Me.CanReadProperty("Period", True)
                Return _period
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("Period", True)
                If value Is Nothing Then value = [String].Empty
                If Not _period.Equals(value) Then
                    _period = value
                    PropertyHasChanged("Period")
                End If
            End Set
        End Property
        Private _period As String = String.Empty

        Public Property TransDate() As String
            Get
                Me.CanReadProperty("TransDate", True)
                Return _transDate
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("TransDate", True)
                If value Is Nothing Then value = [String].Empty
                If Not _transDate.Equals(value) Then
                    _transDate = value
                    PropertyHasChanged("TransDate")
                End If
            End Set
        End Property
        Private _transDate As String = String.Empty

        Public Property Descriptn() As String
            Get
                Me.CanReadProperty("Descriptn", True)
                Return _descriptn
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("Descriptn", True)
                If value Is Nothing Then value = [String].Empty
                If Not _descriptn.Equals(value) Then
                    _descriptn = value
                    PropertyHasChanged("Descriptn")
                End If
            End Set
        End Property
        Private _descriptn As String = String.Empty

        Public Property AccntCode() As String
            Get
                Me.CanReadProperty("AccntCode", True)
                Return _accntCode
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AccntCode", True)
                If value Is Nothing Then value = [String].Empty
                If Not _accntCode.Equals(value) Then
                    _accntCode = value
                    PropertyHasChanged("AccntCode")
                End If
            End Set
        End Property
        Private _accntCode As String = String.Empty

        ''' <summary>
        ''' AssetCode and SubCode are stored and written as entered text, with no lookup or check
        ''' against other tables in this class.
        ''' </summary>
        Public Property AssetCode() As String
            Get
                Me.CanReadProperty("AssetCode", True)
                Return _assetCode
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AssetCode", True)
                If value Is Nothing Then value = [String].Empty
                If Not _assetCode.Equals(value) Then
                    _assetCode = value
                    PropertyHasChanged("AssetCode")
                End If
            End Set
        End Property
        Private _assetCode As String = String.Empty

        Public Property SubCode() As String
            Get
                Me.CanReadProperty("SubCode", True)
                Return _subCode
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("SubCode", True)
                If value Is Nothing Then value = [String].Empty
                If Not _subCode.Equals(value) Then
                    _subCode = value
                    PropertyHasChanged("SubCode")
                End If
            End Set
        End Property
        Private _subCode As String = String.Empty

        Public Property ConvCode() As String
            Get
                Me.CanReadProperty("ConvCode", True)
                Return _convCode
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("ConvCode", True)
                If value Is Nothing Then value = [String].Empty
                If Not _convCode.Equals(value) Then
                    _convCode = value
                    PropertyHasChanged("ConvCode")
                End If
            End Set
        End Property
        Private _convCode As String = String.Empty

        ''' <summary>
        ''' OtherAmt, Amount and ConvRate are strings too; they reach SetSubData as the entered
        ''' text, with no numeric conversion or rounding here.
        ''' </summary>
        Public Property OtherAmt() As String
            Get
                Me.CanReadProperty("OtherAmt", True)
                Return _otherAmt
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("OtherAmt", True)
                If value Is Nothing Then value = [String].Empty
                If Not _otherAmt.Equals(value) Then
                    _otherAmt = value
                    PropertyHasChanged("OtherAmt")
                End If
            End Set
        End Property
        Private _otherAmt As String = String.Empty

        Public Property Amount() As String
            Get
                Me.CanReadProperty("Amount", True)
                Return _amount
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("Amount", True)
                If value Is Nothing Then value = [String].Empty
                If Not _amount.Equals(value) Then
                    _amount = value
                    PropertyHasChanged("Amount")
                End If
            End Set
        End Property
        Private _amount As String = String.Empty

        ''' <summary>
        ''' Exposes the stored text as a Boolean: only the exact text "Y" counts as True.
        ''' </summary>
        Public Property Force() As Boolean
            Get
                Me.CanReadProperty("Force", True)
                ' A loaded "Y" gives True, while "y", "N" or an empty string all give False,
                ' because the comparison is exact.
                Return _force = "Y"
            End Get
            Set(ByVal value As Boolean)
                Me.CanWriteProperty("Force", True)
                ' The setter acts only when the truth value changes, so setting False on a loaded
                ' "N" leaves "N" in place and does not mark the object dirty.
                If (_force = "Y") <> value Then
                    If value Then
                        _force = "Y"
                    Else
                        ' False is stored as an empty string, not "N", and is written that way on
                        ' the next save.
                        _force = [String].Empty
                    End If
                    PropertyHasChanged("Force")
                End If
            End Set
        End Property
        Private _force As String = String.Empty

        Public Property OnlineAlloc() As String
            Get
                Me.CanReadProperty("OnlineAlloc", True)
                Return _onlineAlloc
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("OnlineAlloc", True)
                If value Is Nothing Then value = [String].Empty
                If Not _onlineAlloc.Equals(value) Then
                    _onlineAlloc = value
                    PropertyHasChanged("OnlineAlloc")
                End If
            End Set
        End Property
        Private _onlineAlloc As String = String.Empty

        Public Property DueDate() As String
            Get
                Me.CanReadProperty("DueDate", True)
                Return _dueDate
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("DueDate", True)
                If value Is Nothing Then value = [String].Empty
                If Not _dueDate.Equals(value) Then
                    _dueDate = value
                    PropertyHasChanged("DueDate")
                End If
            End Set
        End Property
        Private _dueDate As String = String.Empty

        Public Property AccntType1() As String
            Get
                Me.CanReadProperty("AccntType1", True)
                Return _accntType1
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AccntType1", True)
                If value Is Nothing Then value = [String].Empty
                If Not _accntType1.Equals(value) Then
                    _accntType1 = value
                    PropertyHasChanged("AccntType1")
                End If
            End Set
        End Property
        Private _accntType1 As String = String.Empty

        Public Property AccntType2() As String
            Get
                Me.CanReadProperty("AccntType2", True)
                Return _accntType2
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AccntType2", True)
                If value Is Nothing Then value = [String].Empty
                If Not _accntType2.Equals(value) Then
                    _accntType2 = value
                    PropertyHasChanged("AccntType2")
                End If
            End Set
        End Property
        Private _accntType2 As String = String.Empty

        ''' <summary>
        ''' V_I_D in the database and schema maps to VID here; DC likewise maps to D_C.
        ''' </summary>
        Public Property VID() As String
            Get
                Me.CanReadProperty("VID", True)
                Return _vID
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("VID", True)
                If value Is Nothing Then value = [String].Empty
                If Not _vID.Equals(value) Then
                    _vID = value
                    PropertyHasChanged("VID")
                End If
            End Set
        End Property
        Private _vID As String = String.Empty

        Public Property ConvRate() As String
            Get
                Me.CanReadProperty("ConvRate", True)
                Return _convRate
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("ConvRate", True)
                If value Is Nothing Then value = [String].Empty
                If Not _convRate.Equals(value) Then
                    _convRate = value
                    PropertyHasChanged("ConvRate")
                End If
            End Set
        End Property
        Private _convRate As String = String.Empty

        Public Property DC() As String
            Get
                Me.CanReadProperty("DC", True)
                Return _dc
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("DC", True)
                If value Is Nothing Then value = [String].Empty
                If Not _dc.Equals(value) Then
                    _dc = value
                    PropertyHasChanged("DC")
                End If
            End Set
        End Property
        Private _dc As String = String.Empty

        ''' <summary>
        ''' AnalT0 through AnalT9 are ten parallel analysis fields, each read from and written to
        ''' the column and schema field of the same name.
        ''' </summary>
        Public Property AnalT0() As String
            Get
                Me.CanReadProperty("AnalT0", True)
                Return _analT0
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT0", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT0.Equals(value) Then
                    _analT0 = value
                    PropertyHasChanged("AnalT0")
                End If
            End Set
        End Property
        Private _analT0 As String = String.Empty

        Public Property AnalT1() As String
            Get
                Me.CanReadProperty("AnalT1", True)
                Return _analT1
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT1", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT1.Equals(value) Then
                    _analT1 = value
                    PropertyHasChanged("AnalT1")
                End If
            End Set
        End Property
        Private _analT1 As String = String.Empty

        Public Property AnalT2() As String
            Get
                Me.CanReadProperty("AnalT2", True)
                Return _analT2
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT2", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT2.Equals(value) Then
                    _analT2 = value
                    PropertyHasChanged("AnalT2")
                End If
            End Set
        End Property
        Private _analT2 As String = String.Empty

        Public Property AnalT3() As String
            Get
                Me.CanReadProperty("AnalT3", True)
                Return _analT3
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT3", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT3.Equals(value) Then
                    _analT3 = value
                    PropertyHasChanged("AnalT3")
                End If
            End Set
        End Property
        Private _analT3 As String = String.Empty

        Public Property AnalT4() As String
            Get
                Me.CanReadProperty("AnalT4", True)
                Return _analT4
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT4", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT4.Equals(value) Then
                    _analT4 = value
                    PropertyHasChanged("AnalT4")
                End If
            End Set
        End Property
        Private _analT4 As String = String.Empty

        Public Property AnalT5() As String
            Get
                Me.CanReadProperty("AnalT5", True)
                Return _analT5
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT5", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT5.Equals(value) Then
                    _analT5 = value
                    PropertyHasChanged("AnalT5")
                End If
            End Set
        End Property
        Private _analT5 As String = String.Empty

        Public Property AnalT6() As String
            Get
                Me.CanReadProperty("AnalT6", True)
                Return _analT6
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT6", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT6.Equals(value) Then
                    _analT6 = value
                    PropertyHasChanged("AnalT6")
                End If
            End Set
        End Property
        Private _analT6 As String = String.Empty

        Public Property AnalT7() As String
            Get
                Me.CanReadProperty("AnalT7", True)
                Return _analT7
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT7", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT7.Equals(value) Then
                    _analT7 = value
                    PropertyHasChanged("AnalT7")
                End If
            End Set
        End Property
        Private _analT7 As String = String.Empty

        Public Property AnalT8() As String
            Get
                Me.CanReadProperty("AnalT8", True)
                Return _analT8
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT8", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT8.Equals(value) Then
                    _analT8 = value
                    PropertyHasChanged("AnalT8")
                End If
            End Set
        End Property
        Private _analT8 As String = String.Empty

        Public Property AnalT9() As String
            Get
                Me.CanReadProperty("AnalT9", True)
                Return _analT9
            End Get
            Set(ByVal value As String)
                Me.CanWriteProperty("AnalT9", True)
                If value Is Nothing Then value = [String].Empty
                If Not _analT9.Equals(value) Then
                    _analT9 = value
                    PropertyHasChanged("AnalT9")
                End If
            End Set
        End Property
        Private _analT9 As String = String.Empty

        Private _data As String = String.Empty


        ''' <summary>
        ''' Return a string to identify this business object uniquely, a composite key
        ''' separated by colon (:).
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return String.Format("{0}:{1}", _jrnalType, LineNo)
        End Function

        ' ========== Business & validation rules
        Private Sub AddSharedCommonRules()
            ' Validation comes from the SCHEMAJP schema rather than from code, so changing the
            ' schema's Required or RegexPattern values changes the rules without touching this
            ' class.
            Dim s As Field
            For Each s In TableSchema.GetTableSchema(RES_SchemaJP)
                ' Required is compared upper-cased, so "y" and "Y" both add a StringRequired rule
                ' keyed by the schema's field name.
                If s.Required.ToUpper() = "Y" Then ValidationRules.AddRule(AddressOf CommonRules.StringRequired, s.FieldName)
                ' A non-empty RegexPattern adds a regex rule for the same field, so one field can
                ' carry both a required rule and a pattern rule.
                If Not String.IsNullOrEmpty(s.RegexPattern) Then ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(s.FieldName, s.RegexPattern))
            Next
        End Sub

        Protected Overrides Sub AddBusinessRules()
            AddSharedCommonRules()
            MyBase.AddBusinessRules()
        End Sub

        ''' <summary>
        ''' No authorization rules are registered, so the CanReadProperty and CanWriteProperty calls
        ''' throughout fall back to CSLA's default of allowing access.
        ''' </summary>
        Protected Overrides Sub AddAuthorizationRules()
        End Sub


        ' ========== Factory methods
#Region " Permissions "

        ''' <summary>
        ''' Can get the existing obect
        ''' </summary>
        Public Shared Function CanGetObject() As Boolean
            ' Read permission is keyed by the type's full name alone; the create, amend and delete
            ' checks below append an upper-cased action word.
            Return velvatix.Security.Permission.isPermited(GetType(JP).ToString())
        End Function

        ''' <summary>
        ''' Can create a new object
        ''' </summary>
        Public Shared Function CanAddObject() As Boolean
            ' "Create".ToUpper() gives "CREATE", so the permission key is the full type name
            ' followed by ".CREATE".
            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(JP).ToString(), "Create".ToUpper()))
        End Function

        ''' <summary>
        ''' Can amend an existing object
        ''' </summary>
        Public Shared Function CanEditObject() As Boolean
            ' The key is the full type name followed by ".AMEND".
            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(JP).ToString(), "Amend".ToUpper()))
        End Function

        ''' <summary>
        ''' Can delete existing object
        ''' </summary>
        Public Shared Function CanDeleteObject() As Boolean
            ' The key is the full type name followed by ".DELETE".
            Return velvatix.Security.Permission.isPermited(String.Format("{0}.{1}", GetType(JP).ToString(), "Delete".ToUpper()))
        End Function

#End Region
#Region "Method NewObject"
        ''' <summary>
        ''' Builds the object with New, bypassing the data portal, so no key is set and no rules are
        ''' checked; with no As clause, the declared return type is Object.
        ''' </summary>
        Public Shared Function BlankJP()
            Return New JP
        End Function

        Public Shared Function NewJP(ByVal jrnalType As String, ByVal lineNo As String) As JP
            ' Goes through the data portal to DataPortal_Create, which is marked RunLocal, so no
            ' database is read.
            Return DataPortal.Create(Of JP)(New Criteria(jrnalType, lineNo)) 'Data Access
        End Function

        Public Shared Function NewBO(ByVal ID As String) As JP
            ' The pattern matches either the text after a colon or the text from the start up to
            ' the first colon; the first match is the leading segment, so "ABC:00007" gives "ABC"
            ' and ":5" gives an empty journal type.
            Dim jrnalType As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
            ' NextMatch returns the segment after the first colon ("00007" in the example); with
            ' no colon there is no second match and the line number is empty, and anything after a
            ' second colon is ignored.
            Dim lineNo As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()
            Return NewJP(jrnalType, lineNo) 'Data Access
        End Function

#End Region

#Region "Method GetObject"
        Public Shared Function GetJP(ByVal jrnalType As String, ByVal lineNo As String) As JP
            ' The data portal runs DataPortal_Fetch with these criteria to load the row for this
            ' journal type and line number.
            Return DataPortal.Fetch(Of JP)(New Criteria(jrnalType, lineNo)) 'Data Access
        End Function

        Public Shared Function GetBO(ByVal ID As String) As JP
            ' The ID is split exactly as in NewBO, so it must be in the GetIdValue form.
            Dim jrnalType As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
            Dim lineNo As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()
            Return GetJP(jrnalType, lineNo) 'Data Access
        End Function

#End Region

        ' ========== Factory Methods
        Public Shared Sub DeleteJP(ByVal jrnalType As String, ByVal lineNo As String)
            ' Deletes by key without loading the object first; the data portal routes these
            ' criteria to DataPortal_Delete.
            DataPortal.Delete(New Criteria(jrnalType, lineNo))
        End Sub

        Public Overloads Overrides Function Save() As JP
            ' Saving an unchanged object is rejected with the localized NOTDIRTY message instead
            ' of being silently skipped.
            If Not IsDirty Then Throw New ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
            ' IsSavable is also false while any rule is broken; the INVALID message is formatted
            ' with the localized name of this object.
            If Not IsSavable Then Throw New ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr("JP")))
            ' The cached JPLInfoList is cleared before the base save runs, so Exists and
            ' myQueryList reload next time; this happens even if the save below then throws.
            JPLInfoList.InvalidateCache()
            ' The base Save routes through the data portal to DataPortal_Insert for new objects,
            ' DataPortal_Update for existing ones or DataPortal_DeleteSelf when marked deleted,
            ' and returns a new instance that callers must use in place of this one.
            Return MyBase.Save()
        End Function

        Public Function CloneJP(ByVal jrnalType As String, ByVal lineNo As String) As JP
            ' Starts from a clone so every non-key field carries over, and only the key is then
            ' replaced.
            Dim obj As JP = MyBase.Clone()
            obj._jrnalType = jrnalType
            ' The line number goes in through Text, the same way DataPortal_Create sets it.
            obj._lineNo.Text = lineNo
            ' MarkNew makes the next Save insert rather than update, and it also marks the copy
            ' dirty, so Save does not reject it as unchanged.
            obj.MarkNew()
            ' Rules are checked again because the key changed after cloning.
            obj.ValidationRules.CheckRules()
            Return obj
        End Function

        ' ========== Data Access
#Region " Data Access "
#Region " Criteria "
        ''' <summary>
        ''' Criteria for identifiing object and references
        ''' </summary>
        <Serializable()> _
        Private Class Criteria
            ''' <summary>
            ''' Criteria is serializable so it can cross the data portal, which calls the
            ''' DataPortal_ method whose parameter type matches it.
            ''' </summary>
            Public JrnalType As String
            Public LineNo As String
            Public Sub New(ByVal jrnalType As String, ByVal lineNo As String)
                Me.JrnalType = jrnalType
                Me.LineNo = lineNo
            End Sub
        End Class
#End Region
#Region " Create "
        ''' <summary>
        ''' RunLocal keeps creation on the calling side: only the key is set and rules are checked,
        ''' so an existing record with the same key is not detected at this point.
        ''' </summary>
        <RunLocal()> _
        Private Sub DataPortal_Create(ByVal criteria As Criteria)
            _jrnalType = criteria.JrnalType
            _lineNo.Text = criteria.LineNo
            ' Checking rules immediately means any field the schema marks as required starts out
            ' broken, so IsSavable stays false until it is filled.
            ValidationRules.CheckRules()
        End Sub
#End Region
#Region " Fetch "
        Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
            ' The using block closes the connection even when the fetch throws.
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using
        End Sub

        Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_JP_Select"
                ' @SUN_DB carries the business-entity code captured in _DTB when this instance was
                ' constructed; every procedure in this class receives it.
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@JrnalType", criteria.JrnalType)
                cm.Parameters.AddWithValue("@Line_No", criteria.LineNo)
                ' SafeDataReader returns empty strings for database nulls, so the Trim calls in
                ' FetchObject never run on Nothing.
                Using dr As New Csla.Data.SafeDataReader(cm.ExecuteReader())
                    FetchObject(dr)
                    ' Rules run after loading so that the broken-rule state matches the stored
                    ' data; for example, a row missing a required field loads as invalid.
                    ValidationRules.CheckRules()
                End Using
            End Using
        End Sub

        Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
            dr.Read()
            ' Every column is trimmed, so space-padded stored values come back without surrounding
            ' spaces and compare equal to text a user types.
            _jrnalType = dr.GetString("JrnalType").Trim
            ' The line number arrives as text and goes into the SmartInt32 through Text, after
            ' which LineNo re-pads it to five digits.
            _lineNo.Text = dr.GetString("Line_No").Trim
            _lookup = dr.GetString("LOOKUP").Trim
            _updated = dr.GetString("UPDATED").Trim
            _linePrompt = dr.GetString("Line_Prompt").Trim
            _baseLineNo.Text = dr.GetString("Base_Line_No").Trim
            _period = dr.GetString("Period").Trim
            _transDate = dr.GetString("TransDate").Trim
            _descriptn = dr.GetString("Descriptn").Trim
            _accntCode = dr.GetString("AccntCode").Trim
            _assetCode = dr.GetString("AssetCode").Trim
            _subCode = dr.GetString("SubCode").Trim
            _convCode = dr.GetString("ConvCode").Trim
            _otherAmt = dr.GetString("OtherAmt").Trim
            _amount = dr.GetString("Amount").Trim
            ' Force keeps its raw trimmed text; the Force property reads it as True only when it
            ' is exactly "Y".
            _force = dr.GetString("Force").Trim
            _onlineAlloc = dr.GetString("Online_Alloc").Trim
            _dueDate = dr.GetString("DueDate").Trim
            _accntType1 = dr.GetString("AccntType1").Trim
            _accntType2 = dr.GetString("AccntType2").Trim
            ' Database columns with underscores, such as Line_Prompt, Base_Line_No, Online_Alloc,
            ' V_I_D and D_C, map to properties and fields without them.
            _vID = dr.GetString("V_I_D").Trim
            _convRate = dr.GetString("ConvRate").Trim
            _dc = dr.GetString("D_C").Trim
            _analT0 = dr.GetString("AnalT0").Trim
            _analT1 = dr.GetString("AnalT1").Trim
            _analT2 = dr.GetString("AnalT2").Trim
            _analT3 = dr.GetString("AnalT3").Trim
            _analT4 = dr.GetString("AnalT4").Trim
            _analT5 = dr.GetString("AnalT5").Trim
            _analT6 = dr.GetString("AnalT6").Trim
            _analT7 = dr.GetString("AnalT7").Trim
            _analT8 = dr.GetString("AnalT8").Trim
            _analT9 = dr.GetString("AnalT9").Trim
        End Sub
#End Region

#Region "Insert"
        ''' <summary>
        '''  Insert data to SSRFMSC
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub DataPortal_Insert()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ' Runs only for objects marked new, which includes copies made by CloneJP.
                ExecuteInsert(cn)
            End Using
        End Sub

        ''' <summary>
        ''' Insert data to SSRFMSC
        ''' </summary>
        ''' <param name="cn">Pass in connection variable</param>
        ''' <remarks></remarks>
        Private Sub ExecuteInsert(ByVal cn As SqlConnection)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                ' You can change stored procedure here
                cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
                ' Insert and update call the same procedure with identical parameters built by
                ' AddInsertParameters, so nothing sent tells the two cases apart.
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub

        ''' <summary>
        ''' Bind business data to SQL parameters
        ''' </summary>
        ''' <param name="cm">pass in command variable</param>
        Private Sub AddInsertParameters(ByVal cm As SqlCommand)
            ' @SUN_DB picks the business entity, and @SUN_TB names the target table through
            ' STR_AJP.
            cm.Parameters.AddWithValue("@SUN_DB", _DTB)
            cm.Parameters.AddWithValue("@SUN_TB", STR_AJP)
            cm.Parameters.AddWithValue("@LOOKUP", _lookup)
            ' @UPDATED is always today's date converted by SmartDate for the database, whatever
            ' the Updated property holds.
            cm.Parameters.AddWithValue("@UPDATED", New velvatix.Helper.SmartDate(Today).DBValue)
            Dim buffer As String = String.Empty
            ' The key buffer takes the journal type in the five positions starting at 1,
            ' space-filled, so type "AB" occupies a five-wide slot ahead of the line number.
            velvatix.Helper.Str.Fill(buffer, 1, 5, _jrnalType, " "c)
            velvatix.Helper.Str.Fill(buffer, 6, 5, LineNo, " "c)
            cm.Parameters.AddWithValue("@KEY_FIELDS", buffer)
            ' Each non-key field goes through SetSubData under its schema field name from
            ' SCHEMAJP, together with _data.
            TableSchema.SetSubData(RES_SchemaJP, "Line_Prompt", _linePrompt, _data)
            ' BaseLineNo is passed through its property, so it is written in the five-digit padded
            ' form.
            TableSchema.SetSubData(RES_SchemaJP, "Base_Line_No", BaseLineNo, _data)
            TableSchema.SetSubData(RES_SchemaJP, "Period", _period, _data)
            TableSchema.SetSubData(RES_SchemaJP, "TransDate", _transDate, _data)
            TableSchema.SetSubData(RES_SchemaJP, "Descriptn", _descriptn, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AccntCode", _accntCode, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AssetCode", _assetCode, _data)
            TableSchema.SetSubData(RES_SchemaJP, "SubCode", _subCode, _data)
            TableSchema.SetSubData(RES_SchemaJP, "ConvCode", _convCode, _data)
            TableSchema.SetSubData(RES_SchemaJP, "OtherAmt", _otherAmt, _data)
            TableSchema.SetSubData(RES_SchemaJP, "Amount", _amount, _data)
            ' Force is written as its raw text: "Y" or empty after any change through the
            ' property, or the loaded text if it was never changed.
            TableSchema.SetSubData(RES_SchemaJP, "Force", _force, _data)
            TableSchema.SetSubData(RES_SchemaJP, "Online_Alloc", _onlineAlloc, _data)
            TableSchema.SetSubData(RES_SchemaJP, "DueDate", _dueDate, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AccntType1", _accntType1, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AccntType2", _accntType2, _data)
            TableSchema.SetSubData(RES_SchemaJP, "V_I_D", _vID, _data)
            TableSchema.SetSubData(RES_SchemaJP, "ConvRate", _convRate, _data)
            TableSchema.SetSubData(RES_SchemaJP, "D_C", _dc, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT0", _analT0, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT1", _analT1, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT2", _analT2, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT3", _analT3, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT4", _analT4, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT5", _analT5, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT6", _analT6, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT7", _analT7, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT8", _analT8, _data)
            TableSchema.SetSubData(RES_SchemaJP, "AnalT9", _analT9, _data)

            ' All the sub-fields travel to the procedure as this one value.
            cm.Parameters.AddWithValue("@SUN_DATA", _data)
        End Sub

#End Region

#Region "Update"
        ''' <summary>
        ''' Update to the existing record on the table SSRFMSC
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub DataPortal_Update()
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ' Because of the IsDirty guard, an unchanged object opens the connection but sends
                ' no command.
                If IsDirty Then ExecuteUpdate(cn)
            End Using
        End Sub

        ''' <summary>
        ''' Update Data to database
        ''' </summary>
        ''' <param name="cn">Pass in a connection variable</param>
        ''' <remarks></remarks>
        Private Sub ExecuteUpdate(ByVal cn As SqlConnection)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_SSRFMSC_InsertUpdate"
                ' This uses the same procedure and parameter set as the insert, so any change to
                ' AddInsertParameters affects both paths.
                AddInsertParameters(cm)
                cm.ExecuteNonQuery()
            End Using
        End Sub

#End Region

#Region "Delete"
        ''' <summary>
        ''' Delete Self
        ''' </summary>
        ''' <remarks></remarks>
        Protected Overrides Sub DataPortal_DeleteSelf()
            ' Reuses the criteria-based delete with this object's own key, passing the raw _lineNo
            ' text rather than the padded LineNo.
            DataPortal_Delete(New Criteria(_jrnalType, _lineNo.Text))
        End Sub

        ''' <summary>
        ''' Delete data by cretaria
        ''' </summary>
        ''' <param name="criteria"></param>
        ''' <remarks></remarks>
        Private Sub DataPortal_Delete(ByVal criteria As Criteria)
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteDelete(cn, criteria)
            End Using
        End Sub

        ''' <summary>
        ''' Delete data based on Key
        ''' </summary>
        ''' <param name="cn">pass in a connection variable</param>
        ''' <param name="criteria">pass in a criteria to select specified deleting record</param>
        Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)
            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                ' Delete uses its own journal-line procedure keyed by journal type and line
                ' number, scoped by the business-entity code, not the shared insert/update
                ' procedure.
                cm.CommandText = "velvatix_JP_Delete"
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)
                cm.Parameters.AddWithValue("@JrnalType", criteria.JrnalType)
                cm.Parameters.AddWithValue("@Line_No", criteria.LineNo)
                cm.ExecuteNonQuery()
            End Using
        End Sub
#End Region

#End Region

#Region " System Interaction "
        Public Shared Function Exists(ByVal ID As String) As Boolean
            ' The ID is split as in NewBO: the leading segment is the journal type, and the
            ' segment after the first colon is the line number.
            Dim jrnalType As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").ToString()
            Dim lineNo As String = System.Text.RegularExpressions.Regex.Match(ID, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch().ToString()
            ' The answer comes from JPLInfoList.ContainsCode, not from a query in this class, and
            ' the third argument is passed as Nothing.
            Return JPLInfoList.ContainsCode(jrnalType, lineNo, Nothing)
        End Function

        ''' <summary>
        '''  Check existence of records
        ''' </summary>
        ''' <param name="jrnalType"></param> as in [tableName].jrnalType
        ''' <param name="lineNo"></param> as in [tableName].lineNo
        ''' <returns></returns>
        Public Shared Function Exists(ByVal jrnalType As String, ByVal lineNo As String) As Boolean
            ' Same lookup as the ID overload, with the key parts already split by the caller.
            Return JPLInfoList.ContainsCode(jrnalType, lineNo, Nothing)
        End Function

#End Region

#Region "Implements IGenPartObject"

        ''' <summary>Return command activated by shortcut</summary>
        ''' <param name="shortcut">1 or 2 character shortcut, case sensitive</param>
        ''' <returns>Command text starting with ~, or Empty if not defined.</returns>
        ''' <remarks>Open for modification</remarks>
        Public Function CommandOf(ByVal shortcut As String) As String Implements velvatix.Helper.IGenPartObject.CommandOf
            ' Shortcuts are resolved by the shared Action helper, so this object defines no
            ' shortcut mapping of its own.
            Return velvatix.Helper.Action.CommandOf(shortcut)
        End Function

        ''' <summary>
        ''' Proxy method to IBOFactory.getBO. This method gets a BO from a string key.
        ''' </summary>
        ''' <param name="id">A string key, implementation dependent such as "Member:1001"</param>
        ''' <returns>A BO implementing any interface derived from IBusinessBase</returns>
        Public Function getBusinessObject(ByVal id As String) As Object Implements velvatix.Helper.IGenPartObject.getBO
            ' Goes through GetBO, so the id must be in the "type:line" form, and the record is
            ' fetched from the database.
            Return JP.GetBO(id)
        End Function

        ''' <summary>Gets the list of Commands that this BO supports</summary>
        ''' <returns>Array of Commands (no shortcut). Each command starts with ~.</returns>
        Public Function myCommands() As String() Implements velvatix.Helper.IGenPartObject.myCommands
            ' Returns the shared standard reference command list rather than a list specific to
            ' this object.
            Return velvatix.Helper.Action.StandardReferenceCommands
        End Function

        ''' <summary>
        ''' Get full type name of this business object, sample pbo.Member
        ''' </summary>
        ''' <returns>Full type name of this business object</returns>
        Public Function myFullName() As String Implements velvatix.Helper.IGenPartObject.myFullName
            ' The full name is a fixed string, not derived from GetType, so it does not follow a
            ' rename or namespace move of the class.
            Return "pbo.BO.LA.JP"
        End Function

        ''' <summary>
        ''' Get name from the Full Type Name of this business object, the name is the class name without namespace.
        ''' </summary>
        ''' <returns>Plain name of this business object, sample Member</returns>
        Public Function myName() As String Implements velvatix.Helper.IGenPartObject.myName
            ' Also fixed text, matching the class name as it stands.
            Return "JP"
        End Function

        ''' <summary>
        ''' Get the list of records of this business object
        ''' </summary>
        Public Function myQueryList() As IList Implements velvatix.Helper.IGenPartObject.myQueryList
            ' Returns JPLInfoList, the same list whose cache Save clears and which Exists
            ' consults.
            Return JPLInfoList.GetJPLInfoList()
        End Function

#End Region

    End Class

End Namespace
