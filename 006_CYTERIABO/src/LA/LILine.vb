' Holds one mapped line of a ledger interface and turns it into a query definition. Mapping values
' are loaded from and saved to a single row whose PSM_DATA column carries them as XML elements.
' The CSLA data-portal methods that do this key the row by the fitted LiCode and LineNo. BuildQD
' reads the same fields to add one selected column per mapping, choosing a blank literal, a
' stripped expression or a source column. NotInMyDictionary checks values that are neither blank
' nor expressions against the selection list of the table chosen by GetMyTableInfo. LookUp is
' copied from the parent LI on create, fetch or a reported LiCode change, and it drives both the
' query filter and that validation.
Imports System.Text.RegularExpressions
Imports Csla
Imports Csla.Validation
Imports velvatix.BO.SQLBuilder
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.Helper.SatResourceProxy
Imports velvatix.Helper.ExceptionThower
Imports velvatix.Helper.StrUtilities
Imports System.Linq.Expressions

Namespace LA
''' <summary>
''' Business object for one line of a ledger-interface definition. Its identity is the pair LiCode
''' and LineNo, stored in the shared velvatix_RFMSCs table under VELVATIX_DB = current business entity and
''' VELVATIX_TB = "LIL". Every mapping field holds one of three forms: blank, a source column name, or an
''' expression that starts with "=".
''' </summary>
<Serializable()> _
Public Class LILine
  Inherits BusinessBase(Of LILine)
  Implements velvatix.Helper.IGenPartObject
  Implements IComparable

  ''' <summary>
  ''' Business-entity code captured once in the constructor from velvatixContext.CurrentBECode.
  ''' Every fetch, insert and delete filters or writes VELVATIX_DB with it, so an instance stays
  ''' bound to the entity that was current when it was built.
  ''' </summary>
  Dim _DTB As String = String.Empty
  ''' <summary>
  ''' Tag written to VELVATIX_TB and used in every query here, including ExistsCommand, so these
  ''' rows are kept apart from rows with other tags in the same table.
  ''' </summary>
  Public Const _SUNTB As String = "LIL"
  ''' <summary>
  ''' Key part set only by DataPortal_Create, DataPortal_Fetch and CloneLILine, since the LiCode
  ''' property has no setter. Together with _lineNo, each passed through Str.FitRight with width 5
  ''' and a space fill, it forms the KEY_FIELDS string, so the same fitting must be used wherever
  ''' the row is looked up.
  ''' </summary>
  Dim _liCode As String = String.Empty
  Dim _lineNo As String = String.Empty
  ''' <summary>
  ''' Source table code copied from the owning LI, and empty when no LI exists for the code.
  ''' BuildQD, GetMyTableInfo and NotInMyDictionary all branch on it.
  ''' </summary>
  Dim _lookUp As String = String.Empty
  ''' <summary>
  ''' Holds the last-save date as text, loaded from the UPDATED column. DataPortal_Insert writes
  ''' Today.ToSunDate to that column rather than this field.
  ''' </summary>
  Dim _updated As New velvatix.Helper.SmartDate
  ''' <summary>
  ''' Mapping fields for the ledger columns. Each holds blank, a source column name or a leading-"="
  ''' expression, is saved as an XML element of the same name, and is checked by NotInMyDictionary.
  ''' </summary>
  Dim _jrnalType As String = String.Empty
  Dim _jrnalSrce As String = String.Empty
  Dim _treference As String = String.Empty
  Dim _period As String = String.Empty
  Dim _transDate As String = String.Empty
  Dim _entryDate As String = String.Empty
  Dim _dueDate As String = String.Empty
  Dim _descriptn As String = String.Empty
  Dim _accntCode As String = String.Empty
  Dim _assetCode As String = String.Empty
  Dim _assetSub As String = String.Empty
  Dim _assetInd As String = String.Empty
  Dim _convCode As String = String.Empty
  ''' <summary>
  ''' OtherAmt and Amount are the only mappings that BuildQD passes to Field with "SUM" as the first
  ''' argument, and only when they name a column.
  ''' </summary>
  Dim _otherAmt As String = String.Empty
  Dim _amount As String = String.Empty
  Dim _dc As String = String.Empty
  Dim _analT0 As String = String.Empty
  Dim _analT1 As String = String.Empty
  Dim _analT2 As String = String.Empty
  Dim _analT3 As String = String.Empty
  Dim _analT4 As String = String.Empty
  Dim _analT5 As String = String.Empty
  Dim _analT6 As String = String.Empty
  Dim _analT7 As String = String.Empty
  Dim _analT8 As String = String.Empty
  Dim _analT9 As String = String.Empty
  ''' <summary>
  ''' Workspace mappings differ from the ledger fields: BuildQD adds them only when non-blank, and
  ''' no NotInMyDictionary rule is registered for them, so any column name is accepted.
  ''' </summary>
  Dim _workSpace0 As String = String.Empty
  Dim _workSpace1 As String = String.Empty
  Dim _workSpace2 As String = String.Empty
  Dim _workSpace3 As String = String.Empty
  Dim _workSpace4 As String = String.Empty
  Dim _workSpace5 As String = String.Empty
  Dim _workSpace6 As String = String.Empty
  Dim _workSpace7 As String = String.Empty
  Dim _workSpace8 As String = String.Empty
  Dim _workSpace9 As String = String.Empty
#Region " Methods "
  ''' <summary>
  ''' True when either LiCode or LookUp is null or empty; for example, LiCode "GL1" whose LI has an
  ''' empty LookUp gives True. A fetch that finds no row leaves both empty and so also gives True.
  ''' </summary>
  Public Function IsEmpty() As Boolean
    Return Not (Not String.IsNullOrEmpty(_liCode) AndAlso _
           Not String.IsNullOrEmpty(_lookUp))
  End Function
  ''' <summary>
  ''' Resolves the owning interface header by LiCode, falling back to LI.BlankLI when LI.Exists
  ''' reports no LI for the code.
  ''' </summary>
  Public Function GetMyLI() As LI
    If LI.Exists(_liCode) Then
      Return LI.GetLI(_liCode)
    Else
      Return LI.BlankLI
    End If
  End Function
  ''' <summary>
  ''' The Handles clause on LILine_PropertyChanged is wired when the object is constructed.
  ''' Deserialization does not run the constructor, so the handler is attached again here to keep
  ''' LookUp following LiCode on copies that crossed the data portal or came from Clone.
  ''' </summary>
  Protected Overloads Overrides Sub OnDeserialized(ByVal context As System.Runtime.Serialization.StreamingContext)
    MyBase.OnDeserialized(context)
    AddHandler PropertyChanged, AddressOf LILine_PropertyChanged
  End Sub
  ''' <summary>
  ''' Refreshes the lookup whenever LiCode is reported changed, writing the field directly so no
  ''' LookUp change event or LookUp rule check follows. Other property names are ignored.
  ''' </summary>
  Private Sub LILine_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles MyBase.PropertyChanged
    If e.PropertyName.Equals("LiCode") Then
      _lookUp = GetMyLI().LookUp
    End If
  End Sub
#End Region

#Region "Query Designer's Functions"
  ''' <summary>
  ''' Builds a column whose expression is the empty SQL literal '' under the ledger field's name, so
  ''' a blank mapping still yields that output column.
  ''' </summary>
  Private Function GetDefaultFieldOf(ByVal LedgerField As String) As velvatix.BO.SQLBuilder.Field
    GetDefaultFieldOf = New velvatix.BO.SQLBuilder.Field("", LedgerField, LedgerField, "", False)
    GetDefaultFieldOf.Expression = "''"
  End Function
  ''' <summary>
  ''' Builds a column from the mapping's own text, read by property name through CallByName, with a
  ''' leading "=" removed; for example, an AccntCode of "=LEFT(X,5)" becomes the expression
  ''' LEFT(X,5). The name passed in must be a LILine property, or CallByName raises
  ''' MissingMemberException.
  ''' </summary>
  Private Function GetExpressionFieldOf(ByVal LedgerField As String) As velvatix.BO.SQLBuilder.Field
    GetExpressionFieldOf = New velvatix.BO.SQLBuilder.Field("", LedgerField, LedgerField, "", False)
    GetExpressionFieldOf.Expression = CallByName(Me, LedgerField, CallType.Get).ToString
    ' The ^= pattern is anchored at the start, so only the first character is removed; an "="
    ' later in the expression stays.
    GetExpressionFieldOf.Expression = Regex.Replace(GetExpressionFieldOf.Expression, "^=", String.Empty)
  End Function
  ''' <summary>
  ''' Builds the query definition for this line. Its ID is the fitted LiCode followed by the fitted
  ''' LineNo, the same string used as KEY_FIELDS; LineNo becomes the description and LookUp is
  ''' stored in AnalQ0. KeyFrom and KeyTo bound the IMPORT_KEY filter for the two lookups that have
  ''' one and are unused for every other lookup. Workspace columns are added first, then the ledger
  ''' columns in a fixed order.
  ''' </summary>
  Public Function BuildQD(ByVal KeyFrom As String, Optional ByVal KeyTo As String = "") As velvatix.BO.SQLBuilder.QD
    ' The same FitRight width of 5 as in DataPortal_Fetch and DataPortal_Insert, so the QD ID for
    ' LiCode "GL1" and LineNo "10" equals that row's KEY_FIELDS text.
    Dim answer As velvatix.BO.SQLBuilder.QD = velvatix.BO.SQLBuilder.QD.NewQD(Str.FitRight(_liCode, 5, " "c) + Str.FitRight(_lineNo, 5, " "c))
    answer.Descriptn = _lineNo
    answer.AnalQ0 = _lookUp
    answer._Description_As_Output_Alias = True
    ' Only "_ME" and "CJH" get an IMPORT_KEY range filter and an IMPORT_KEY output column. The
    ' match is exact, so a LookUp with surrounding spaces matches neither and the query then has
    ' no key filter.
    Select Case _lookUp
      Case "_ME"
        answer.AddFilter("_ME\IMPORT_KEY", "", KeyFrom, KeyTo)
        answer.AddSelectedField(New velvatix.BO.SQLBuilder.Field("", "_ME\IMPORT_KEY", "IMPORT_KEY", "", False))
      Case "CJH"
        answer.AddFilter("CJH\IMPORT_KEY", "", KeyFrom, KeyTo)
        answer.AddSelectedField(New velvatix.BO.SQLBuilder.Field("", "CJH\IMPORT_KEY", "IMPORT_KEY", "", False))
    End Select
    With answer

      ' Each workspace is skipped when it is null, empty or only whitespace. A leading "=" makes
      ' it an expression column; anything else is taken as a source column name, aliased
      ' WorkSpaceN.
      If String.IsNullOrEmpty(_workSpace0) OrElse String.IsNullOrEmpty(_workSpace0.Trim) Then
        'do nothing
      ElseIf _workSpace0.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace0"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace0, "WorkSpace0", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace1) OrElse String.IsNullOrEmpty(_workSpace1.Trim) Then
        'do nothing
      ElseIf _workSpace1.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace1"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace1, "WorkSpace1", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace2) OrElse String.IsNullOrEmpty(_workSpace2.Trim) Then
        'do nothing
      ElseIf _workSpace2.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace2"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace2, "WorkSpace2", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace3) OrElse String.IsNullOrEmpty(_workSpace3.Trim) Then
        'do nothing
      ElseIf _workSpace3.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace3"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace3, "WorkSpace3", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace4) OrElse String.IsNullOrEmpty(_workSpace4.Trim) Then
        'do nothing
      ElseIf _workSpace4.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace4"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace4, "WorkSpace4", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace5) OrElse String.IsNullOrEmpty(_workSpace5.Trim) Then
        'do nothing
      ElseIf _workSpace5.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace5"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace5, "WorkSpace5", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace6) OrElse String.IsNullOrEmpty(_workSpace6.Trim) Then
        'do nothing
      ElseIf _workSpace6.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace6"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace6, "WorkSpace6", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace7) OrElse String.IsNullOrEmpty(_workSpace7.Trim) Then
        'do nothing
      ElseIf _workSpace7.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace7"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace7, "WorkSpace7", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace8) OrElse String.IsNullOrEmpty(_workSpace8.Trim) Then
        'do nothing
      ElseIf _workSpace8.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace8"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace8, "WorkSpace8", "", False))
      End If
      If String.IsNullOrEmpty(_workSpace9) OrElse String.IsNullOrEmpty(_workSpace9.Trim) Then
        'do nothing
      ElseIf _workSpace9.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("WorkSpace9"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _workSpace9, "WorkSpace9", "", False))
      End If

      ' Ledger fields use the same three-way choice, except that a blank value still adds a column
      ' through GetDefaultFieldOf. The query therefore always carries all 26 ledger aliases,
      ' whatever the mapping.
      If String.IsNullOrEmpty(_jrnalType) OrElse String.IsNullOrEmpty(_jrnalType.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("JrnalType"))
      ElseIf _jrnalType.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("JrnalType"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _jrnalType, "JrnalType", "", False))
      End If
      If String.IsNullOrEmpty(_jrnalSrce) OrElse String.IsNullOrEmpty(_jrnalSrce.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("JrnalSrce"))
      ElseIf _jrnalSrce.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("JrnalSrce"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _jrnalSrce, "JrnalSrce", "", False))
      End If
      ' TrimEnd here and Trim elsewhere give the same test, because either result is empty only
      ' when the value is all whitespace.
      If String.IsNullOrEmpty(_treference) OrElse String.IsNullOrEmpty(_treference.TrimEnd) Then
        .AddSelectedField(GetDefaultFieldOf("Treference"))
      ElseIf _treference.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("Treference"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _treference, "Treference", "", False))
      End If
      If String.IsNullOrEmpty(_period) OrElse String.IsNullOrEmpty(_period.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("Period"))
      ElseIf _period.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("Period"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _period, "Period", "", False))
      End If
      If String.IsNullOrEmpty(_transDate) OrElse String.IsNullOrEmpty(_transDate.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("TransDate"))
      ElseIf _transDate.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("TransDate"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _transDate, "TransDate", "", False))
      End If
      ' DueDate is added before EntryDate here, unlike the order of the properties and of the XML
      ' elements.
      If String.IsNullOrEmpty(_dueDate) OrElse String.IsNullOrEmpty(_dueDate.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("DueDate"))
      ElseIf _dueDate.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("DueDate"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _dueDate, "DueDate", "", False))
      End If
      If String.IsNullOrEmpty(_entryDate) OrElse String.IsNullOrEmpty(_entryDate.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("EntryDate"))
      ElseIf _entryDate.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("EntryDate"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _entryDate, "EntryDate", "", False))
      End If
      If String.IsNullOrEmpty(_descriptn) OrElse String.IsNullOrEmpty(_descriptn.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("Descriptn"))
      ElseIf _descriptn.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("Descriptn"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _descriptn, "Descriptn", "", False))
      End If
      If String.IsNullOrEmpty(_accntCode) OrElse String.IsNullOrEmpty(_accntCode.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AccntCode"))
      ElseIf _accntCode.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AccntCode"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _accntCode, "AccntCode", "", False))
      End If
      If String.IsNullOrEmpty(_assetCode) OrElse String.IsNullOrEmpty(_assetCode.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AssetCode"))
      ElseIf _assetCode.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AssetCode"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _assetCode, "AssetCode", "", False))
      End If
      If String.IsNullOrEmpty(_assetSub) OrElse String.IsNullOrEmpty(_assetSub.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AssetSub"))
      ElseIf _assetSub.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AssetSub"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _assetSub, "AssetSub", "", False))
      End If
      If String.IsNullOrEmpty(_assetInd) OrElse String.IsNullOrEmpty(_assetInd.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AssetInd"))
      ElseIf _assetInd.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AssetInd"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _assetInd, "AssetInd", "", False))
      End If
      If String.IsNullOrEmpty(_convCode) OrElse String.IsNullOrEmpty(_convCode.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("ConvCode"))
      ElseIf _convCode.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("ConvCode"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _convCode, "ConvCode", "", False))
      End If
      If String.IsNullOrEmpty(_otherAmt) OrElse String.IsNullOrEmpty(_otherAmt.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("OtherAmt"))
      ElseIf _otherAmt.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("OtherAmt"))
      Else
        ' Only a column-name mapping for OtherAmt or Amount carries "SUM"; expression and blank
        ' mappings for them are built like any other field.
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("SUM", _otherAmt, "OtherAmt", "", False))
      End If
      If String.IsNullOrEmpty(_amount) OrElse String.IsNullOrEmpty(_amount.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("Amount"))
      ElseIf _amount.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("Amount"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("SUM", _amount, "Amount", "", False))
      End If
      ' D_C is both the property name and the alias used for the _dc field, so GetDefaultFieldOf
      ' and GetExpressionFieldOf resolve it through the D_C property.
      If String.IsNullOrEmpty(_dc) OrElse String.IsNullOrEmpty(_dc.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("D_C"))
      ElseIf _dc.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("D_C"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _dc, "D_C", "", False))
      End If

      If String.IsNullOrEmpty(_analT0) OrElse String.IsNullOrEmpty(_analT0.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT0"))
      ElseIf _analT0.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT0"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT0, "AnalT0", "", False))
      End If

      If String.IsNullOrEmpty(_analT1) OrElse String.IsNullOrEmpty(_analT1.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT1"))
      ElseIf _analT1.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT1"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT1, "AnalT1", "", False))
      End If

      If String.IsNullOrEmpty(_analT2) OrElse String.IsNullOrEmpty(_analT2.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT2"))
      ElseIf _analT2.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT2"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT2, "AnalT2", "", False))
      End If

      If String.IsNullOrEmpty(_analT3) OrElse String.IsNullOrEmpty(_analT3.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT3"))
      ElseIf _analT3.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT3"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT3, "AnalT3", "", False))
      End If

      If String.IsNullOrEmpty(_analT4) OrElse String.IsNullOrEmpty(_analT4.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT4"))
      ElseIf _analT4.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT4"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT4, "AnalT4", "", False))
      End If

      If String.IsNullOrEmpty(_analT5) OrElse String.IsNullOrEmpty(_analT5.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT5"))
      ElseIf _analT5.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT5"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT5, "AnalT5", "", False))
      End If

      If String.IsNullOrEmpty(_analT6) OrElse String.IsNullOrEmpty(_analT6.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT6"))
      ElseIf _analT6.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT6"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT6, "AnalT6", "", False))
      End If

      If String.IsNullOrEmpty(_analT7) OrElse String.IsNullOrEmpty(_analT7.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT7"))
      ElseIf _analT7.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT7"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT7, "AnalT7", "", False))
      End If

      If String.IsNullOrEmpty(_analT8) OrElse String.IsNullOrEmpty(_analT8.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT8"))
      ElseIf _analT8.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT8"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT8, "AnalT8", "", False))
      End If

      If String.IsNullOrEmpty(_analT9) OrElse String.IsNullOrEmpty(_analT9.Trim) Then
        .AddSelectedField(GetDefaultFieldOf("AnalT9"))
      ElseIf _analT9.MatchesRegExp("^=", False) Then
        .AddSelectedField(GetExpressionFieldOf("AnalT9"))
      Else
        .AddSelectedField(New velvatix.BO.SQLBuilder.Field("", _analT9, "AnalT9", "", False))
      End If
    End With
    ' A new QD is built on every call, and building it changes nothing in this object.
    Return answer
  End Function
#End Region

#Region " Properties "

  ''' <summary>
  ''' DataObjectField(True, False) marks LiCode as a primary-key part and not an identity column for
  ''' data binding. The property is read-only because the key is fixed at create, fetch or clone.
  ''' </summary>
  <System.ComponentModel.DataObjectField(True, False)> _
  Public ReadOnly Property LiCode() As String
    Get
      Return _liCode
    End Get
  End Property

  ''' <summary>
  ''' Second key part. It is compared as text in CompareTo, so line "10" sorts before line "9".
  ''' </summary>
  <System.ComponentModel.DataObjectField(True, False)> _
  Public ReadOnly Property LineNo() As String
    Get
      Return _lineNo
    End Get
  End Property
  ''' <summary>
  ''' The setter is Friend, so only code in this assembly can change the lookup through the
  ''' property. It follows the same null-to-empty and change-only pattern as the public mappings.
  ''' </summary>
  Public Property LookUp() As String
    Get
      Return _lookUp
    End Get
    Friend Set(ByVal value As String)
      ' With True as the second argument, CanWriteProperty throws when the current user may not
      ' write the property, before anything is changed.
      CanWriteProperty("LookUp", True)
      If value Is Nothing Then value = String.Empty
      If Not _lookUp.Equals(value) Then
        _lookUp = value
        PropertyHasChanged("LookUp")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Compares against the helper SmartDate's Text and assigns the new text to it, so any conversion
  ''' of the value is left to that type.
  ''' </summary>
  Public Property Updated() As String
    Get
      Return _updated.Text
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Updated", True)
      If value Is Nothing Then value = String.Empty
      If Not value.Equals(_updated.Text) Then
        _updated.Text = value
        PropertyHasChanged("Updated")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Each mapping setter turns Nothing into an empty string. It calls PropertyHasChanged only when
  ''' the value differs by ordinal comparison, so setting the same text again neither marks the
  ''' object dirty nor reruns its rules.
  ''' </summary>
  Public Property JrnalType() As String
    Get
      Return _jrnalType
    End Get
    Set(ByVal value As String)
      CanWriteProperty("JrnalType", True)
      If value Is Nothing Then value = String.Empty
      If Not _jrnalType.Equals(value) Then
        _jrnalType = value
        PropertyHasChanged("JrnalType")
      End If
    End Set
  End Property
  Public Property JrnalSrce() As String
    Get
      Return _jrnalSrce
    End Get
    Set(ByVal value As String)
      CanWriteProperty("JrnalSrce", True)
      If value Is Nothing Then value = String.Empty
      If Not _jrnalSrce.Equals(value) Then
        _jrnalSrce = value
        PropertyHasChanged("JrnalSrce")
      End If
    End Set
  End Property
  Public Property Treference() As String
    Get
      Return _treference
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Treference", True)
      If value Is Nothing Then value = String.Empty
      If Not _treference.Equals(value) Then
        _treference = value
        PropertyHasChanged("Treference")
      End If
    End Set
  End Property
  Public Property Period() As String
    Get
      Return _period
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Period", True)
      If value Is Nothing Then value = String.Empty
      If Not _period.Equals(value) Then
        _period = value
        PropertyHasChanged("Period")
      End If
    End Set
  End Property
  Public Property TransDate() As String
    Get
      Return _transDate
    End Get
    Set(ByVal value As String)
      CanWriteProperty("TransDate", True)
      If value Is Nothing Then value = String.Empty
      If Not _transDate.Equals(value) Then
        _transDate = value
        PropertyHasChanged("TransDate")
      End If
    End Set
  End Property
  Public Property EntryDate() As String
    Get
      Return _entryDate
    End Get
    Set(ByVal value As String)
      CanWriteProperty("EntryDate", True)
      If value Is Nothing Then value = String.Empty
      If Not _entryDate.Equals(value) Then
        _entryDate = value
        PropertyHasChanged("EntryDate")
      End If
    End Set
  End Property
  Public Property DueDate() As String
    Get
      Return _dueDate
    End Get
    Set(ByVal value As String)
      CanWriteProperty("DueDate", True)
      If value Is Nothing Then value = String.Empty
      If Not _dueDate.Equals(value) Then
        _dueDate = value
        PropertyHasChanged("DueDate")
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
  Public Property AccntCode() As String
    Get
      Return _accntCode
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AccntCode", True)
      If value Is Nothing Then value = String.Empty
      If Not _accntCode.Equals(value) Then
        _accntCode = value
        PropertyHasChanged("AccntCode")
      End If
    End Set
  End Property
  Public Property AssetCode() As String
    Get
      Return _assetCode
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AssetCode", True)
      If value Is Nothing Then value = String.Empty
      If Not _assetCode.Equals(value) Then
        _assetCode = value
        PropertyHasChanged("AssetCode")
      End If
    End Set
  End Property
  Public Property AssetSub() As String
    Get
      Return _assetSub
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AssetSub", True)
      If value Is Nothing Then value = String.Empty
      If Not _assetSub.Equals(value) Then
        _assetSub = value
        PropertyHasChanged("AssetSub")
      End If
    End Set
  End Property
  Public Property AssetInd() As String
    Get
      Return _assetInd
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AssetInd", True)
      If value Is Nothing Then value = String.Empty
      If Not _assetInd.Equals(value) Then
        _assetInd = value
        PropertyHasChanged("AssetInd")
      End If
    End Set
  End Property
  Public Property ConvCode() As String
    Get
      Return _convCode
    End Get
    Set(ByVal value As String)
      CanWriteProperty("ConvCode", True)
      If value Is Nothing Then value = String.Empty
      If Not _convCode.Equals(value) Then
        _convCode = value
        PropertyHasChanged("ConvCode")
      End If
    End Set
  End Property
  Public Property OtherAmt() As String
    Get
      Return _otherAmt
    End Get
    Set(ByVal value As String)
      CanWriteProperty("OtherAmt", True)
      If value Is Nothing Then value = String.Empty
      If Not _otherAmt.Equals(value) Then
        _otherAmt = value
        PropertyHasChanged("OtherAmt")
      End If
    End Set
  End Property
  ''' <summary>
  ''' Amount and OtherAmt hold mapping text, a column name or "=" expression, not a number.
  ''' </summary>
  Public Property Amount() As String
    Get
      Return _amount
    End Get
    Set(ByVal value As String)
      CanWriteProperty("Amount", True)
      If value Is Nothing Then value = String.Empty
      If Not _amount.Equals(value) Then
        _amount = value
        PropertyHasChanged("Amount")
      End If
    End Set
  End Property
  Public Property D_C() As String
    Get
      Return _dc
    End Get
    Set(ByVal value As String)
      CanWriteProperty("D_C", True)
      If value Is Nothing Then value = String.Empty
      If Not _dc.Equals(value) Then
        _dc = value
        PropertyHasChanged("D_C")
      End If
    End Set
  End Property

  ''' <summary>
  ''' AnalT0 to AnalT9 follow the same setter pattern, and each has its own NotInMyDictionary rule.
  ''' </summary>
  Public Property AnalT0() As String
    Get
      Return _analT0
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT0", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT0.Equals(value) Then
        _analT0 = value
        PropertyHasChanged("AnalT0")
      End If
    End Set
  End Property
  Public Property AnalT1() As String
    Get
      Return _analT1
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT1", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT1.Equals(value) Then
        _analT1 = value
        PropertyHasChanged("AnalT1")
      End If
    End Set
  End Property
  Public Property AnalT2() As String
    Get
      Return _analT2
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT2", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT2.Equals(value) Then
        _analT2 = value
        PropertyHasChanged("AnalT2")
      End If
    End Set
  End Property
  Public Property AnalT3() As String
    Get
      Return _analT3
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT3", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT3.Equals(value) Then
        _analT3 = value
        PropertyHasChanged("AnalT3")
      End If
    End Set
  End Property
  Public Property AnalT4() As String
    Get
      Return _analT4
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT4", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT4.Equals(value) Then
        _analT4 = value
        PropertyHasChanged("AnalT4")
      End If
    End Set
  End Property
  Public Property AnalT5() As String
    Get
      Return _analT5
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT5", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT5.Equals(value) Then
        _analT5 = value
        PropertyHasChanged("AnalT5")
      End If
    End Set
  End Property
  Public Property AnalT6() As String
    Get
      Return _analT6
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT6", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT6.Equals(value) Then
        _analT6 = value
        PropertyHasChanged("AnalT6")
      End If
    End Set
  End Property
  Public Property AnalT7() As String
    Get
      Return _analT7
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT7", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT7.Equals(value) Then
        _analT7 = value
        PropertyHasChanged("AnalT7")
      End If
    End Set
  End Property
  Public Property AnalT8() As String
    Get
      Return _analT8
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT8", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT8.Equals(value) Then
        _analT8 = value
        PropertyHasChanged("AnalT8")
      End If
    End Set
  End Property
  Public Property AnalT9() As String
    Get
      Return _analT9
    End Get
    Set(ByVal value As String)
      CanWriteProperty("AnalT9", True)
      If value Is Nothing Then value = String.Empty
      If Not _analT9.Equals(value) Then
        _analT9 = value
        PropertyHasChanged("AnalT9")
      End If
    End Set
  End Property


  ''' <summary>
  ''' Workspace setters use the same pattern. Because no dictionary rule is bound to these names,
  ''' PropertyHasChanged reruns only rules added from ClassSchema for them, if any.
  ''' </summary>
  Public Property WorkSpace0() As String
    Get
      Return _workSpace0
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace0", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace0.Equals(value) Then
        _workSpace0 = value
        PropertyHasChanged("WorkSpace0")
      End If
    End Set
  End Property
  Public Property WorkSpace1() As String
    Get
      Return _workSpace1
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace1", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace1.Equals(value) Then
        _workSpace1 = value
        PropertyHasChanged("WorkSpace1")
      End If
    End Set
  End Property
  Public Property WorkSpace2() As String
    Get
      Return _workSpace2
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace2", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace2.Equals(value) Then
        _workSpace2 = value
        PropertyHasChanged("WorkSpace2")
      End If
    End Set
  End Property
  Public Property WorkSpace3() As String
    Get
      Return _workSpace3
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace3", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace3.Equals(value) Then
        _workSpace3 = value
        PropertyHasChanged("WorkSpace3")
      End If
    End Set
  End Property
  Public Property WorkSpace4() As String
    Get
      Return _workSpace4
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace4", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace4.Equals(value) Then
        _workSpace4 = value
        PropertyHasChanged("WorkSpace4")
      End If
    End Set
  End Property
  Public Property WorkSpace5() As String
    Get
      Return _workSpace5
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace5", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace5.Equals(value) Then
        _workSpace5 = value
        PropertyHasChanged("WorkSpace5")
      End If
    End Set
  End Property
  Public Property WorkSpace6() As String
    Get
      Return _workSpace6
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace6", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace6.Equals(value) Then
        _workSpace6 = value
        PropertyHasChanged("WorkSpace6")
      End If
    End Set
  End Property
  Public Property WorkSpace7() As String
    Get
      Return _workSpace7
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace7", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace7.Equals(value) Then
        _workSpace7 = value
        PropertyHasChanged("WorkSpace7")
      End If
    End Set
  End Property
  Public Property WorkSpace8() As String
    Get
      Return _workSpace8
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace8", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace8.Equals(value) Then
        _workSpace8 = value
        PropertyHasChanged("WorkSpace8")
      End If
    End Set
  End Property
  Public Property WorkSpace9() As String
    Get
      Return _workSpace9
    End Get
    Set(ByVal value As String)
      CanWriteProperty("WorkSpace9", True)
      If value Is Nothing Then value = String.Empty
      If Not _workSpace9.Equals(value) Then
        _workSpace9 = value
        PropertyHasChanged("WorkSpace9")
      End If
    End Set
  End Property

#End Region

#Region " Identity Value "
  ''' <summary>
  ''' The identity is the trimmed LiCode, a ":" and the trimmed LineNo; for example, "GL1 " and "10"
  ''' give "GL1:10". CompareTo, NewBO, GetBO and CloneLILine all split IDs of this form.
  ''' </summary>
  Protected Overrides Function GetIdValue() As Object
    Return String.Format("{0}:{1}", _liCode.Trim, _lineNo.Trim)
  End Function

  ''' <summary>
  ''' Compares this line with any object whose ToString has the "code:line" form, comparing the code
  ''' first and then the line, both trimmed. A value with no ":" yields a single match, so m(1)
  ''' throws ArgumentOutOfRangeException, and Nothing throws at ToString.
  ''' </summary>
  Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo
    Dim p As String = IDObject.ToString
    ' The pattern matches the text from the start up to the first ":" and each run after a ":".
    ' For example, "GL1:10" gives "GL1" and "10"; "GL1:" gives "GL1" and an empty second match;
    ' "A:B:C" gives three matches, of which only two are read.
    Dim m As MatchCollection = Regex.Matches(p, "(?<=[\:])[^\:]*|^[^\:]*")
    Dim v1 As String = m(0).Value.Trim
    Dim v2 As String = m(1).Value.Trim
    ' These follow VB string comparison, so line numbers order as text rather than as numbers.
    If (_liCode.Trim < v1) Then Return -1
    If (_liCode.Trim > v1) Then Return 1
    If (_lineNo.Trim < v2) Then Return -1
    If (_lineNo.Trim > v2) Then Return 1
    Return 0
  End Function
#End Region

  ''' <summary>
  ''' Maps the lookup to the table code used for dictionary checks. A trimmed "GRN" or "AINV" both
  ''' become "POD"; any other value, for example "CJH", is returned as stored and untrimmed.
  ''' </summary>
  Public Function GetMyTableInfo() As String
    If _lookUp.Trim = "GRN" OrElse _lookUp.Trim = "AINV" Then
      Return "POD"
    Else
      Return _lookUp
    End If
  End Function

#Region " ValidationRules "

  ''' <summary>
  ''' Shared rule for the 26 ledger mappings. It reads the checked property by name and accepts
  ''' blank, whitespace-only and "=" expression values without further checks. Otherwise the
  ''' lookup's table must be known to TableInfoList and the value must be a field of that table in
  ''' SelectionList. Either failure sets a resource-based description and breaks the rule.
  ''' </summary>
  Private Shared Function NotInMyDictionary(Of T As LILine)(ByVal target As T, ByVal e As Validation.RuleArgs) As Boolean
    ' Because the value is fetched by the rule's property name, this one method serves every
    ' mapping registered in AddSharedCommonRules.
    Dim _fieldValue As String = CallByName(target, e.PropertyName, Microsoft.VisualBasic.CallType.Get)
    ' For example, "=A+B" and "   " pass here, while "ACCNT_CODE" goes on to the table checks.
    If _fieldValue.MatchesRegExp("^=|^[\s]*$", False) Then Return True
    Dim _myTableInfo As velvatix.BO.SQLBuilder.TableInfo = Nothing
    ' Uses GetMyTableInfo, so a GRN or AINV line is checked against POD, while the message still
    ' shows the raw lookup.
    If Not velvatix.BO.SQLBuilder.TableInfoList.ContainsCode(target.GetMyTableInfo, _myTableInfo) Then
      e.Description = String.Format(ResStr("Source {0} is not interfaceable"), target._lookUp)
      Return False
    End If
    Dim fld As velvatix.BO.SQLBuilder.Field = Nothing
    ' The raw mapping text is passed as the field name, so it must match a selectable field as
    ' SelectionList compares names.
    If Not velvatix.BO.SQLBuilder.SelectionList.ContainsField(target.GetMyTableInfo, _fieldValue, fld) Then
      e.Description = _
         String.Format(ResStr("Value {0} of {1} is not valid for interface.{2} Select {1} from the list"), _fieldValue, e.PropertyName, Environment.NewLine)
      Return False
    Else
      Return True
    End If
  End Function
  ''' <summary>
  ''' Registers LIInfoList.ContainsCode as the rule on LiCode and one NotInMyDictionary rule for
  ''' each ledger mapping, all at priority 1. Workspaces and LookUp get no rule here.
  ''' </summary>
  Private Sub AddSharedCommonRules()
    ValidationRules.AddRule(AddressOf LIInfoList.ContainsCode, "LiCode", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "JrnalType", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "JrnalSrce", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "Treference", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "Period", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "TransDate", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "EntryDate", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "DueDate", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "Descriptn", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AccntCode", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AssetCode", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AssetSub", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AssetInd", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "ConvCode", 1)

    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "OtherAmt", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "Amount", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "D_C", 1)

    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT0", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT1", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT2", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT3", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT4", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT5", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT6", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT7", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT8", 1)
    ValidationRules.AddRule(AddressOf NotInMyDictionary(Of LILine), "AnalT9", 1)
  End Sub
  ''' <summary>
  ''' Adds the shared rules, then walks the ClassSchema field list. Each required field gets a
  ''' string-required rule at priority 0, and each field with a pattern gets a regex rule at
  ''' priority 1. Under CSLA's default processing, rules above priority 0 for a property are skipped
  ''' once one of its priority-0 rules has failed.
  ''' </summary>
  Protected Overrides Sub AddBusinessRules()
    AddSharedCommonRules()
    For Each field As ClassField In ClassSchema(Of LILine)._fieldList
      If field.Required Then ValidationRules.AddRule(AddressOf CommonRules.StringRequired, field.FieldName, 0)
      If Not String.IsNullOrEmpty(field.RegexPattern) Then
        ValidationRules.AddRule(AddressOf CommonRules.RegExMatch, New CommonRules.RegExRuleArgs(field.FieldName, field.RegexPattern), 1)
      End If
    Next
    MyBase.AddBusinessRules()
  End Sub
#End Region

#Region " Factory Methods "
  ''' <summary>
  ''' Private, so instances come only from the factory methods, the data portal or cloning. The
  ''' business entity is fixed here for the life of the instance.
  ''' </summary>
  Private Sub New()
    _DTB = velvatixContext.CurrentBECode
  End Sub

  ''' <summary>
  ''' Returns an instance built without the data portal, so it has no key or lookup and no rules
  ''' have been checked; IsEmpty is True for it.
  ''' </summary>
  Public Shared Function BlankLILine() As LILine
    Return New LILine
  End Function
  ''' <summary>
  ''' Looks the key up in the database for the current business entity through KeyDuplicated, and
  ''' calls BusinessRuleStop with the NOACCESS and LILine resources when it is taken. Creation then
  ''' goes through DataPortal_Create.
  ''' </summary>
  Public Shared Function NewLILine(ByVal pLiCode As String, ByVal pLineNo As String) As LILine
    If KeyDuplicated(pLiCode, pLineNo) Then
      BusinessRuleStop(ResStr("NOACCESS"), ResStr("LILine"))
    End If
    Return DataPortal.Create(Of LILine)(New Criteria(pLiCode, pLineNo))
  End Function
  Public Shared Function NewBO(ByVal ID As String) As LILine
    Dim m As MatchCollection = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
    Dim pLiCode As String = m(0).Value.Trim
    Dim pLineNo As String = m(1).Value.Trim
    Return NewLILine(pLiCode, pLineNo)
  End Function
  ''' <summary>
  ''' Fetches by key. When no row matches, the object comes back with an empty key, lookup and
  ''' mappings rather than an error.
  ''' </summary>
  Public Shared Function GetLILine(ByVal pLiCode As String, ByVal pLineNo As String) As LILine
    Return DataPortal.Fetch(Of LILine)(New Criteria(pLiCode, pLineNo))
  End Function
  ''' <summary>
  ''' ID-string counterpart of GetLILine; GetBOObject calls it.
  ''' </summary>
  Public Shared Function GetBO(ByVal ID As String) As LILine
    Dim m As MatchCollection = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
    Dim pLiCode As String = m(0).Value.Trim
    Dim pLineNo As String = m(1).Value.Trim
    Return GetLILine(pLiCode, pLineNo)
  End Function
  ''' <summary>
  ''' Deletes by key through the data portal without loading the object first.
  ''' </summary>
  Public Shared Sub DeleteLILine(ByVal pLiCode As String, ByVal pLineNo As String)
    DataPortal.Delete(New Criteria(pLiCode, pLineNo))
  End Sub
  ''' <summary>
  ''' Refuses an unchanged or invalid object with a ValidationException. It then commits the pending
  ''' edit with ApplyEdit and clears the caller-side LILineInfoList cache before handing over to the
  ''' base Save.
  ''' </summary>
  Public Overrides Function Save() As LILine
    If Not IsDirty Then Throw New Validation.ValidationException(ResStr("NOTDIRTY"))
    If Not IsSavable Then Throw New Validation.ValidationException(String.Format(ResStr("INVALID"), ResStr("LILine")))
    ApplyEdit()
    LILineInfoList.InvalidateCache()
    Return MyBase.Save
  End Function
  ''' <summary>
  ''' ID-string form of the copy, parsed as in NewBO.
  ''' </summary>
  Public Function CloneLILine(ByVal ID As String) As LILine
    Dim m As MatchCollection = Regex.Matches(ID, "(?<=[\:])[^\:]*|^[^\:]*")
    Dim pLiCode As String = m(0).Value.Trim
    Dim pLineNo As String = m(1).Value.Trim
    Return CloneLILine(pLiCode, pLineNo)

  End Function
  ''' <summary>
  ''' Deep-copies this object with the base Clone, gives the copy the new key and marks it new, so
  ''' its next save writes under the new KEY_FIELDS value. Unlike NewLILine, it does not call
  ''' KeyDuplicated. The copy keeps this line's LookUp, because the key is set on the fields without
  ''' raising change events.
  ''' </summary>
  Public Function CloneLILine(ByVal pLiCode As String, ByVal pLineNo As String) As LILine
    Dim dupplicate As LILine = MyBase.Clone
    dupplicate._liCode = pLiCode
    dupplicate._lineNo = pLineNo
    dupplicate.MarkNew()
    dupplicate.ApplyEdit()

    Return dupplicate
  End Function
  ''' <summary>
  ''' Carries the key through the data portal. It is serializable so it can travel to a remote data
  ''' portal.
  ''' </summary>
  <Serializable()> _
  Private Class Criteria

    Public _liCode As String = String.Empty
    Public _lineNo As String = String.Empty

    Public Sub New(ByVal pLiCode As String, ByVal pLineNo As String)
      _liCode = pLiCode
      _lineNo = pLineNo
    End Sub

  End Class
  ''' <summary>
  ''' RunLocal keeps creation on the calling side. It copies the key, takes LookUp from the owning
  ''' LI (a blank LI when none exists), and checks all rules so a new line reports broken rules at
  ''' once.
  ''' </summary>
  <RunLocal()> _
  Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)
    _liCode = criteria._liCode
    _lineNo = criteria._lineNo
    Dim li As LI = LI.BlankLI
    If LI.Exists(_liCode) Then li = LI.GetLI(_liCode)
    _lookUp = li.LookUp
    ValidationRules.CheckRules()
  End Sub

  ''' <summary>
  ''' Loads the row that matches the current business entity, the "LIL" tag and the fitted key. If
  ''' no row matches, the loop never runs and every field stays empty; if several matched, the last
  ''' one read would win.
  ''' </summary>
  Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
    With criteria
      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
        For Each data As velvatix_RFMSC In (From _LILine In ctx.DataContext.velvatix_RFMSCs _
                                      Where _LILine.VELVATIX_DB = _DTB _
                                      AndAlso _LILine.VELVATIX_TB = _SUNTB _
                                      AndAlso _LILine.KEY_FIELDS = _
                                            Str.FitRight(._liCode, 5, " "c) + Str.FitRight(._lineNo, 5, " "c))
          ' The key is read back from KEY_FIELDS through ClassSchema's layout and right-trimmed,
          ' instead of being copied from the criteria.
          _liCode = ClassSchema(Of LILine).GetSubData("_liCode", data.KEY_FIELDS).TrimEnd
          _lineNo = ClassSchema(Of LILine).GetSubData("_lineNo", data.KEY_FIELDS).TrimEnd
          _lookUp = data.LOOKUP.Trim
          _updated.Text = data.UPDATED.Trim
          ' PSM_DATA must be well-formed XML or XElement.Parse throws. Each mapping comes from the
          ' first descendant element named after its field. A missing element yields Nothing
          ' through the Value axis property, which Nz turns into an empty string.
          Dim jalratoXML As XElement = XElement.Parse(data.PSM_DATA.Trim)
          _jrnalType = Nz(jalratoXML...<_jrnalType>.Value, String.Empty).Trim
          _jrnalSrce = Nz(jalratoXML...<_jrnalSrce>.Value, String.Empty).Trim
          ' Treference and Descriptn are only right-trimmed, so their leading spaces survive a
          ' round trip; every other mapping is trimmed on both sides.
          _treference = Nz(jalratoXML...<_treference>.Value, String.Empty).TrimEnd
          _period = Nz(jalratoXML...<_period>.Value, String.Empty).Trim
          _transDate = Nz(jalratoXML...<_transDate>.Value, String.Empty).Trim
          _entryDate = Nz(jalratoXML...<_entryDate>.Value, String.Empty).Trim
          _dueDate = Nz(jalratoXML...<_dueDate>.Value, String.Empty).Trim
          _descriptn = Nz(jalratoXML...<_descriptn>.Value, String.Empty).TrimEnd
          _accntCode = Nz(jalratoXML...<_accntCode>.Value, String.Empty).Trim
          _assetCode = Nz(jalratoXML...<_assetCode>.Value, String.Empty).Trim
          _assetSub = Nz(jalratoXML...<_assetSub>.Value, String.Empty).Trim
          _assetInd = Nz(jalratoXML...<_assetInd>.Value, String.Empty).Trim
          _convCode = Nz(jalratoXML...<_convCode>.Value, String.Empty).Trim
          _otherAmt = Nz(jalratoXML...<_otherAmt>.Value, String.Empty).Trim
          _amount = Nz(jalratoXML...<_amount>.Value, String.Empty).Trim
          _dc = Nz(jalratoXML...<_dc>.Value, String.Empty).Trim
          _analT0 = Nz(jalratoXML...<_analT0>.Value, String.Empty).Trim
          _analT1 = Nz(jalratoXML...<_analT1>.Value, String.Empty).Trim
          _analT2 = Nz(jalratoXML...<_analT2>.Value, String.Empty).Trim
          _analT3 = Nz(jalratoXML...<_analT3>.Value, String.Empty).Trim
          _analT4 = Nz(jalratoXML...<_analT4>.Value, String.Empty).Trim
          _analT5 = Nz(jalratoXML...<_analT5>.Value, String.Empty).Trim
          _analT6 = Nz(jalratoXML...<_analT6>.Value, String.Empty).Trim
          _analT7 = Nz(jalratoXML...<_analT7>.Value, String.Empty).Trim
          _analT8 = Nz(jalratoXML...<_analT8>.Value, String.Empty).Trim
          _analT9 = Nz(jalratoXML...<_analT9>.Value, String.Empty).Trim
          _workSpace0 = Nz(jalratoXML...<_workSpace0>.Value, String.Empty).Trim
          _workSpace1 = Nz(jalratoXML...<_workSpace1>.Value, String.Empty).Trim
          _workSpace2 = Nz(jalratoXML...<_workSpace2>.Value, String.Empty).Trim
          _workSpace3 = Nz(jalratoXML...<_workSpace3>.Value, String.Empty).Trim
          _workSpace4 = Nz(jalratoXML...<_workSpace4>.Value, String.Empty).Trim
          _workSpace5 = Nz(jalratoXML...<_workSpace5>.Value, String.Empty).Trim
          _workSpace6 = Nz(jalratoXML...<_workSpace6>.Value, String.Empty).Trim
          _workSpace7 = Nz(jalratoXML...<_workSpace7>.Value, String.Empty).Trim
          _workSpace8 = Nz(jalratoXML...<_workSpace8>.Value, String.Empty).Trim
          _workSpace9 = Nz(jalratoXML...<_workSpace9>.Value, String.Empty).Trim
        Next
      End Using
    End With

  End Sub


  ''' <summary>
  ''' Writes every mapping, workspaces included, as a child of a LIQD element whose names match
  ''' those DataPortal_Fetch reads. Renaming an element here without the same change in
  ''' DataPortal_Fetch loses that value on reload.
  ''' </summary>
  Protected Overrides Sub DataPortal_Insert()
    Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
      Dim _xmlData As XElement = New XElement("LIQD", "")
      With _xmlData
        .InsertUpdate(New XElement("_jrnalType", _jrnalType))
        .InsertUpdate(New XElement("_jrnalSrce", _jrnalSrce))
        .InsertUpdate(New XElement("_treference", _treference))
        .InsertUpdate(New XElement("_period", _period))
        .InsertUpdate(New XElement("_transDate", _transDate))
        .InsertUpdate(New XElement("_entryDate", _entryDate))
        .InsertUpdate(New XElement("_dueDate", _dueDate))
        .InsertUpdate(New XElement("_descriptn", _descriptn))
        .InsertUpdate(New XElement("_accntCode", _accntCode))
        .InsertUpdate(New XElement("_assetCode", _assetCode))
        .InsertUpdate(New XElement("_assetSub", _assetSub))
        .InsertUpdate(New XElement("_assetInd", _assetInd))
        .InsertUpdate(New XElement("_convCode", _convCode))
        .InsertUpdate(New XElement("_otherAmt", _otherAmt))
        .InsertUpdate(New XElement("_amount", _amount))
        .InsertUpdate(New XElement("_dc", _dc))
        .InsertUpdate(New XElement("_analT0", _analT0))
        .InsertUpdate(New XElement("_analT1", _analT1))
        .InsertUpdate(New XElement("_analT2", _analT2))
        .InsertUpdate(New XElement("_analT3", _analT3))
        .InsertUpdate(New XElement("_analT4", _analT4))
        .InsertUpdate(New XElement("_analT5", _analT5))
        .InsertUpdate(New XElement("_analT6", _analT6))
        .InsertUpdate(New XElement("_analT7", _analT7))
        .InsertUpdate(New XElement("_analT8", _analT8))
        .InsertUpdate(New XElement("_analT9", _analT9))
        .InsertUpdate(New XElement("_workSpace0", _workSpace0))
        .InsertUpdate(New XElement("_workSpace1", _workSpace1))
        .InsertUpdate(New XElement("_workSpace2", _workSpace2))
        .InsertUpdate(New XElement("_workSpace3", _workSpace3))
        .InsertUpdate(New XElement("_workSpace4", _workSpace4))
        .InsertUpdate(New XElement("_workSpace5", _workSpace5))
        .InsertUpdate(New XElement("_workSpace6", _workSpace6))
        .InsertUpdate(New XElement("_workSpace7", _workSpace7))
        .InsertUpdate(New XElement("_workSpace8", _workSpace8))
        .InsertUpdate(New XElement("_workSpace9", _workSpace9))
      End With
      ' One data-context call receives the business entity, tag, fitted key, trimmed lookup,
      ' today's date through ToSunDate and the XML text, so the whole record is written each time.
      ctx.DataContext.velvatix_RFMSC_InsertUpdate(_DTB, _
                                _SUNTB, _
                                Str.FitRight(_liCode, 5, " "c) + Str.FitRight(_lineNo, 5, " "c), _
                                _lookUp.Trim, _
                                Today.ToSunDate, _
                                _xmlData.ToString)
    End Using
  End Sub

  ''' <summary>
  ''' Updates take the same write path as inserts.
  ''' </summary>
  Protected Overrides Sub DataPortal_Update()
    DataPortal_Insert()
  End Sub

  ''' <summary>
  ''' Deletes using the object's current key fields.
  ''' </summary>
  Protected Overrides Sub DataPortal_DeleteSelf()
    DataPortal_Delete(New Criteria(_liCode, _lineNo))
  End Sub

  ''' <summary>
  ''' Queries every row for the current business entity, "LIL" tag and fitted key, and submits their
  ''' deletion. When none match, nothing is deleted and no error is raised here.
  ''' </summary>
  Private Overloads Sub DataPortal_Delete(ByVal criteria As Criteria)
    With criteria
      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
        Dim deletequery = From _LILine In ctx.DataContext.velvatix_RFMSCs _
                      Where _LILine.VELVATIX_DB = _DTB _
                      AndAlso _LILine.VELVATIX_TB = _SUNTB _
                      AndAlso _LILine.KEY_FIELDS = _
                            Str.FitRight(._liCode, 5, " "c) + Str.FitRight(._lineNo, 5, " "c)
        ctx.DataContext.velvatix_RFMSCs.DeleteAllOnSubmit(deletequery)
        ctx.DataContext.SubmitChanges()
      End Using
    End With
  End Sub
  ''' <summary>
  ''' Runs after each data-portal call. On the server it clears the LILineInfoList cache held there,
  ''' alongside the clear that Save performs on the calling side.
  ''' </summary>
  Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete(ByVal e As Csla.DataPortalEventArgs)
    If Csla.ApplicationContext.ExecutionLocation = Csla.ApplicationContext.ExecutionLocations.Server Then
      LILineInfoList.InvalidateCache()
    End If
  End Sub
#End Region

#Region "Shared Functions"
  ''' <summary>
  ''' Answers from LILineInfoList.ContainsID with a "code:line" ID, whereas KeyDuplicated queries
  ''' the database through ExistsCommand.
  ''' </summary>
  Public Shared Function Exists(ByVal ID As String) As Boolean
    Dim info As LILineInfo = Nothing
    Return LILineInfoList.ContainsID(ID, info)
  End Function
  ''' <summary>
  ''' Runs ExistsCommand through the data portal and returns its result.
  ''' </summary>
  Public Shared Function KeyDuplicated(ByVal pLiCode As String, ByVal pLineNo As String) As Boolean
    Dim _exists As ExistsCommand
    _exists = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand(pLiCode, pLineNo))
    Return _exists.Exists
  End Function
#End Region

#Region " Exists Command "

  ''' <summary>
  ''' Command that counts rows for the business entity, the "LIL" tag and the fitted key; only the
  ''' Boolean result travels back.
  ''' </summary>
  <Serializable()> _
  Private Class ExistsCommand
    Inherits CommandBase
    Public _DTB As String = String.Empty
    Public _liCode As String = String.Empty
    Public _lineNo As String = String.Empty
    Private mExists As Boolean

    Public ReadOnly Property Exists() As Boolean
      Get
        Return mExists
      End Get
    End Property

    Public Sub New(ByVal pLiCode As String, ByVal pLineNo As String)
      ' Captured where the command is constructed and serialized with it, so the server-side query
      ' uses the caller's business entity.
      _DTB = velvatixContext.CurrentBECode
      _liCode = pLiCode
      _lineNo = pLineNo
    End Sub
    Protected Overrides Sub DataPortal_Execute()
      Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
        Dim _result = From _row In ctx.DataContext.velvatix_RFMSCs _
                               Where _row.VELVATIX_DB = _DTB _
                               AndAlso _row.VELVATIX_TB = _SUNTB _
                               AndAlso _row.KEY_FIELDS = _
                                  Str.FitRight(_liCode, 5, " "c) + Str.FitRight(_lineNo, 5, " "c)
        ' Any count above zero means the key is already used.
        mExists = _result.Count > 0
      End Using
    End Sub
  End Class

#End Region

#Region "IPSMBase"
  ''' <summary>
  ''' Passes shortcut-to-command translation on to velvatix.Helper.Action.CommandOf.
  ''' </summary>
  Public Function CommandOf(ByVal shortcut As String) As String Implements IGenPartObject.CommandOf
    Return velvatix.Helper.Action.CommandOf(shortcut)
  End Function

  ''' <summary>
  ''' Lets a generic host load a line from its "code:line" ID through GetBO.
  ''' </summary>
  Public Function GetBOObject(ByVal id As String) As Object Implements IGenPartObject.getBO
    Return GetBO(id)
  End Function

  Public Function myCommands() As String() Implements IGenPartObject.myCommands
    ' Ten entries: nine command names and a "|" entry placed between Document and Test.
    Return New String() {"Create", "Amend", "Examine", "Delete", "Copy", "TransferIn", "TransferOut", "Document", "|", "Test"}
  End Function

  Public Function myFullName() As String Implements IGenPartObject.myFullName
    Return GetType(LILine).ToString
  End Function

  Public Function myName() As String Implements IGenPartObject.myName
    ' Applies the Leaf helper to the full type name that myFullName returns.
    Return GetType(LILine).ToString.Leaf
  End Function

  Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
    ' Supplies the query list from LILineInfoList.GetLILineInfoList.
    Return LILineInfoList.GetLILineInfoList
  End Function

#End Region

End Class
End Namespace
