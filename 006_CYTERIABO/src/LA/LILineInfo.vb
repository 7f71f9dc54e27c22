' Holds one read-only line definition, keyed by an LI code and a line number, whose string
' properties map ledger journal columns either to source columns or to "="-prefixed expressions.
' The private constructor fills the key from a downloaded RFMS row's KEY_FIELDS and every mapping
' from the XML in its PSM_DATA. FillLedgerJournal normalises a key range and has BuildQD turn the
' mappings into a query definition against the table GetMyTableInfo picks. It then extracts the
' rows and converts each one to a JILine. GetExpressionFieldOf reads mappings back by property
' name at runtime, so property names and the alias strings in BuildQD must stay identical.
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports QDBO
Imports velvatix.Helper
Imports velvatix.Data

Namespace LA
    ''' <summary>
    ''' Identity, both for CSLA and for CompareTo, is the trimmed "liCode:lineNo" pair. Instances
    ''' come only from GetLILineInfo or EmptyLILineInfo, since both constructors are private.
    ''' </summary>
    <Serializable()> _
    Public Class LILineInfo
        Inherits Csla.ReadOnlyBase(Of LILineInfo)
        Implements IComparable, IInfo

        ' to empower this class i must be able to work with qd from other classes
        ' to do that I need knowledge of keys ..

        Private Function GetDefaultFieldOf(ByVal LedgerField As String) As velvatix.BO.SQLBuilder.Field
            ' Used for a blank mapping: the column still appears in the output under its ledger
            ' name but carries the SQL empty string literal. As a result, every non-workspace
            ' ledger column is present in the extract whether it is mapped or not.
            Dim lField As New velvatix.BO.SQLBuilder.Field(, LedgerField, LedgerField)
            lField.Expression = "''"
            Return lField
        End Function

        ''' <summary>
        ''' Reads the mapping back through CallByName on the property whose name is LedgerField,
        ''' then strips only the leading "=". For example, "=ABS(X)" becomes the expression "ABS(X)"
        ''' aliased as LedgerField. The name must match a public property exactly, or CallByName
        ''' throws MissingMemberException; this is why "D_C" is passed rather than the field name.
        ''' </summary>
        Private Function GetExpressionFieldOf(ByVal LedgerField As String) As velvatix.BO.SQLBuilder.Field
            Dim lField As New velvatix.BO.SQLBuilder.Field(, LedgerField, LedgerField)
            lField.Expression = CallByName(Me, LedgerField, CallType.Get).ToString
            lField.Expression = Regex.Replace(lField.Expression, "^=", String.Empty)
            Return lField
        End Function

        ' in order to know keys in all tables, i need access to LI table db, moving instance out of here will create unecessary stress on the
        ' producing module : LiBO which is already overstretched
        Private Function BuildQD(ByVal KeyFrom As String, Optional ByVal KeyTo As String = "") As velvatix.BO.SQLBuilder.QD
            ' Each ledger column below is resolved the same way. A null or whitespace mapping
            ' gives the '' default, a value starting with "=" becomes a raw expression, and
            ' anything else is taken as a source column path aliased to the ledger name.
            Dim lQD As velvatix.BO.SQLBuilder.QD

            ' The query is identified by the LI code and the line number, each passed through
            ' Str.FitRight with width 5 and a space filler, and it is described by the line number
            ' alone.
            lQD = velvatix.BO.SQLBuilder.QD.NewQD(Str.FitRight(_liCode, 5, " "c) & Str.FitRight(_lineNo, 5, " "c))
            lQD.Descriptn = _lineNo
            ' GRN and AINV lookups are redirected to POD by GetMyTableInfo, so those lines query
            ' POD while _lookUp keeps its own value.
            lQD.AnalQ0 = GetMyTableInfo()
            lQD._Description_As_Output_Alias = True

            ' Only _ME and CJH lookups get an IMPORT_KEY range filter and an IMPORT_KEY output
            ' column. For any other lookup, an empty one included, KeyFrom and KeyTo are ignored
            ' and the query is not restricted by key. The comparison here is on the untrimmed
            ' _lookUp, which the row constructor has already trimmed.
            Select Case _lookUp
                Case "_ME"
                    ' for begin  add key filter of LookUp table (add dynamic filter
                    lQD.AddFilter("_ME\IMPORT_KEY", , KeyFrom, KeyTo)
                    ' for each, add field to link via lookup file name, it fails it if same key appears twice & never did
                    lQD.AddSelectedField(New velvatix.BO.SQLBuilder.Field(, "_ME\IMPORT_KEY", "IMPORT_KEY"))
                ' Same filter and key column as _ME, with the path prefixed by CJH instead.
                Case "CJH"
                    lQD.AddFilter("CJH\IMPORT_KEY", , KeyFrom, KeyTo)
                    lQD.AddSelectedField(New velvatix.BO.SQLBuilder.Field(, "CJH\IMPORT_KEY", "IMPORT_KEY"))
            End Select

            ' adding data fields

            With lQD
                ' The ten analysis columns are added in order AnalT0 to AnalT9, each through the
                ' blank, expression or column test.
                If String.IsNullOrEmpty(_analT0) OrElse String.IsNullOrEmpty(_analT0.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT0"))
                ElseIf _analT0.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT0"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT0, "AnalT0"))
                End If
                If String.IsNullOrEmpty(_analT1) OrElse String.IsNullOrEmpty(_analT1.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT1"))
                ElseIf _analT1.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT1"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT1, "AnalT1"))
                End If

                If String.IsNullOrEmpty(_analT2) OrElse String.IsNullOrEmpty(_analT2.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT2"))
                ElseIf _analT2.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT2"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT2, "AnalT2"))
                End If

                If String.IsNullOrEmpty(_analT3) OrElse String.IsNullOrEmpty(_analT3.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT3"))
                ElseIf _analT3.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT3"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT3, "AnalT3"))
                End If

                If String.IsNullOrEmpty(_analT4) OrElse String.IsNullOrEmpty(_analT4.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT4"))
                ElseIf _analT4.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT4"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT4, "AnalT4"))
                End If

                If String.IsNullOrEmpty(_analT5) OrElse String.IsNullOrEmpty(_analT5.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT5"))
                ElseIf _analT5.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT5"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT5, "AnalT5"))
                End If

                If String.IsNullOrEmpty(_analT6) OrElse String.IsNullOrEmpty(_analT6.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT6"))
                ElseIf _analT6.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT6"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT6, "AnalT6"))
                End If

                If String.IsNullOrEmpty(_analT7) OrElse String.IsNullOrEmpty(_analT7.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT7"))
                ElseIf _analT7.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT7"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT7, "AnalT7"))
                End If

                If String.IsNullOrEmpty(_analT8) OrElse String.IsNullOrEmpty(_analT8.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT8"))
                ElseIf _analT8.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT8"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT8, "AnalT8"))
                End If

                If String.IsNullOrEmpty(_analT9) OrElse String.IsNullOrEmpty(_analT9.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AnalT9"))
                ElseIf _analT9.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AnalT9"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _analT9, "AnalT9"))
                End If

                ' Unlike every other column, a blank workspace mapping adds no field at all, so
                ' WorkSpace0 to WorkSpace9 appear in the extract only when they are mapped.
                If String.IsNullOrEmpty(_workSpace0) OrElse String.IsNullOrEmpty(_workSpace0.Trim) Then
                ElseIf _workSpace0.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace0"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace0, "WorkSpace0"))
                End If

                If String.IsNullOrEmpty(_workSpace1) OrElse String.IsNullOrEmpty(_workSpace1.Trim) Then
                ElseIf _workSpace1.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace1"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace1, "WorkSpace1"))
                End If

                If String.IsNullOrEmpty(_workSpace2) OrElse String.IsNullOrEmpty(_workSpace2.Trim) Then
                ElseIf _workSpace2.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace2"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace2, "WorkSpace2"))
                End If

                If String.IsNullOrEmpty(_workSpace3) OrElse String.IsNullOrEmpty(_workSpace3.Trim) Then
                ElseIf _workSpace3.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace3"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace3, "WorkSpace3"))
                End If

                If String.IsNullOrEmpty(_workSpace4) OrElse String.IsNullOrEmpty(_workSpace4.Trim) Then
                ElseIf _workSpace4.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace4"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace4, "WorkSpace4"))
                End If

                If String.IsNullOrEmpty(_workSpace5) OrElse String.IsNullOrEmpty(_workSpace5.Trim) Then
                ElseIf _workSpace5.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace5"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace5, "WorkSpace5"))
                End If

                If String.IsNullOrEmpty(_workSpace6) OrElse String.IsNullOrEmpty(_workSpace6.Trim) Then
                ElseIf _workSpace6.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace6"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace6, "WorkSpace6"))
                End If

                If String.IsNullOrEmpty(_workSpace7) OrElse String.IsNullOrEmpty(_workSpace7.Trim) Then
                ElseIf _workSpace7.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace7"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace7, "WorkSpace7"))
                End If

                If String.IsNullOrEmpty(_workSpace8) OrElse String.IsNullOrEmpty(_workSpace8.Trim) Then
                ElseIf _workSpace8.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace8"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace8, "WorkSpace8"))
                End If

                If String.IsNullOrEmpty(_workSpace9) OrElse String.IsNullOrEmpty(_workSpace9.Trim) Then
                ElseIf _workSpace9.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("WorkSpace9"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _workSpace9, "WorkSpace9"))
                End If

                If String.IsNullOrEmpty(_jrnalType) OrElse String.IsNullOrEmpty(_jrnalType.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("JrnalType"))
                ElseIf _jrnalType.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("JrnalType"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _jrnalType, "JrnalType"))
                End If

                If String.IsNullOrEmpty(_jrnalSrce) OrElse String.IsNullOrEmpty(_jrnalSrce.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("JrnalSrce"))
                ElseIf _jrnalSrce.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("JrnalSrce"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _jrnalSrce, "JrnalSrce"))
                End If

                ' _treference, like _descriptn, keeps its leading spaces from the constructor. A
                ' value such as " =X" therefore does not start with "=" and is taken as a column
                ' name. TrimEnd here still treats an all-space value as blank.
                If String.IsNullOrEmpty(_treference) OrElse String.IsNullOrEmpty(_treference.TrimEnd) Then
                    .AddSelectedField(GetDefaultFieldOf("Treference"))
                ElseIf _treference.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("Treference"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _treference, "Treference"))
                End If

                If String.IsNullOrEmpty(_period) OrElse String.IsNullOrEmpty(_period.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("Period"))
                ElseIf _period.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("Period"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _period, "Period"))
                End If

                If String.IsNullOrEmpty(_transDate) OrElse String.IsNullOrEmpty(_transDate.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("TransDate"))
                ElseIf _transDate.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("TransDate"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _transDate, "TransDate"))
                End If

                If String.IsNullOrEmpty(_dueDate) OrElse String.IsNullOrEmpty(_dueDate.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("DueDate"))
                ElseIf _dueDate.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("DueDate"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _dueDate, "DueDate"))
                End If

                If String.IsNullOrEmpty(_entryDate) OrElse String.IsNullOrEmpty(_entryDate.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("EntryDate"))
                ElseIf _entryDate.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("EntryDate"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _entryDate, "EntryDate"))
                End If

                If String.IsNullOrEmpty(_descriptn) OrElse String.IsNullOrEmpty(_descriptn.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("Descriptn"))
                ElseIf _descriptn.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("Descriptn"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _descriptn, "Descriptn"))
                End If

                If String.IsNullOrEmpty(_accntCode) OrElse String.IsNullOrEmpty(_accntCode.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AccntCode"))
                ElseIf _accntCode.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AccntCode"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _accntCode, "AccntCode"))
                End If

                If String.IsNullOrEmpty(_assetCode) OrElse String.IsNullOrEmpty(_assetCode.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AssetCode"))
                ElseIf _assetCode.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AssetCode"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _assetCode, "AssetCode"))
                End If

                If String.IsNullOrEmpty(_assetSub) OrElse String.IsNullOrEmpty(_assetSub.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AssetSub"))
                ElseIf _assetSub.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AssetSub"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _assetSub, "AssetSub"))
                End If

                If String.IsNullOrEmpty(_assetInd) OrElse String.IsNullOrEmpty(_assetInd.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("AssetInd"))
                ElseIf _assetInd.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("AssetInd"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _assetInd, "AssetInd"))
                End If

                If String.IsNullOrEmpty(_convCode) OrElse String.IsNullOrEmpty(_convCode.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("ConvCode"))
                ElseIf _convCode.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("ConvCode"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _convCode, "ConvCode"))
                End If

                ' OtherAmt and Amount are the only columns whose column-name form passes "SUM" as
                ' the first Field argument; their blank and expression forms do not pass it.
                If String.IsNullOrEmpty(_otherAmt) OrElse String.IsNullOrEmpty(_otherAmt.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("OtherAmt"))
                ElseIf _otherAmt.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("OtherAmt"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field("SUM", _otherAmt, "OtherAmt"))
                End If

                If String.IsNullOrEmpty(_amount) OrElse String.IsNullOrEmpty(_amount.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("Amount"))
                ElseIf _amount.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("Amount"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field("SUM", _amount, "Amount"))
                End If

                ' The alias is "D_C", matching the property name read by GetExpressionFieldOf,
                ' while the backing field is _dc.
                If String.IsNullOrEmpty(_dc) OrElse String.IsNullOrEmpty(_dc.Trim) Then
                    .AddSelectedField(GetDefaultFieldOf("D_C"))
                ElseIf _dc.MatchesRegExp("^=") Then
                    .AddSelectedField(GetExpressionFieldOf("D_C"))
                Else
                    .AddSelectedField(New velvatix.BO.SQLBuilder.Field(, _dc, "D_C"))
                End If
            End With

            ' Column order in the returned QD follows the AddSelectedField calls. The IMPORT_KEY
            ' column comes first for _ME and CJH, then the analysis, workspace, journal, date,
            ' description, account, asset, currency, amount and D_C columns.
            Return lQD
        End Function

        ''' <summary>
        ''' Appends to the caller's list rather than replacing it. It returns the number of rows
        ''' extracted, which can exceed the number of lines added because zero lines are dropped.
        ''' </summary>
        Friend Function FillLedgerJournal(ByRef pJILines As List(Of JILine), ByVal KeyFrom As String, Optional ByVal KeyTo As String = "") As Integer
            Dim lQD As velvatix.BO.SQLBuilder.QD
            Dim lDt As DataTable

            ' With no list to fill, 0 is returned before any query is built or run.
            If pJILines Is Nothing Then
                Return 0
            End If

            ' An empty KeyTo means a single key, and a KeyTo that sorts below KeyFrom as text is
            ' raised to KeyFrom. For example, KeyFrom "B100" with KeyTo "A999" gives the range
            ' "B100" to "B100".
            If Not String.IsNullOrEmpty(KeyTo) Then
                If KeyTo < KeyFrom Then
                    KeyTo = KeyFrom
                End If
            Else
                KeyTo = KeyFrom
            End If

            lQD = BuildQD(KeyFrom, KeyTo)
            ' NoGrouping is set on the finished QD just before Extract; BuildQD itself never sets
            ' it.
            lQD.NoGrouping = True
            lDt = lQD.Extract

            For Each lDr As DataRow In lDt.Rows
                ' Map data row into an specific JI Header Line row
                Dim lJILine As JILine

                ' Each row is mapped through JILine.GetJILine with True as its second argument,
                ' and only lines whose IsZero is False are kept.
                lJILine = JILine.GetJILine(lDr, True)

                If Not lJILine.IsZero Then
                    pJILines.Add(lJILine)
                End If
            Next
            ' Counts every extracted row, including the zero lines that were not added.
            Return lDt.Rows.Count

        End Function

        ''' <summary>
        ''' First key part, trimmed on load. Together with _lineNo it forms the id and the QD name.
        ''' </summary>
        Private _liCode As String = String.Empty

        Public ReadOnly Property LiCode() As String
            Get
                Return _liCode
            End Get
        End Property

        Private _lineNo As String = String.Empty

        Public ReadOnly Property LineNo() As String
            Get
                Return _lineNo
            End Get
        End Property

        ''' <summary>
        ''' Decides both which table is queried, through GetMyTableInfo, and whether BuildQD adds
        ''' the IMPORT_KEY filter.
        ''' </summary>
        Private _lookUp As String = String.Empty

        Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
            Get
                Return _lookUp
            End Get
        End Property

        ''' <summary>
        ''' Compares the trimmed lookup, so " GRN " also maps to POD. Every other value, empty
        ''' included, is returned as stored, without trimming.
        ''' </summary>
        Public Function GetMyTableInfo() As String
            ' for non standard tables
            Select Case _lookUp.Trim
                Case "GRN", "AINV"
                    Return "POD"
                Case Else
                    Return _lookUp
            End Select
        End Function

        ''' <summary>
        ''' Filled from the row's trimmed UPDATED text. The Updated property hands back SmartDate's
        ''' text form rather than a date value.
        ''' </summary>
        Private _updated As New SmartDate

        Public ReadOnly Property Updated() As String
            Get
                Return _updated.Text
            End Get
        End Property

        Private _jrnalType As String = String.Empty


        ''' <summary>
        ''' Reports the journal type mapping, not a free-text description. The mapping for the
        ''' Descriptn column is exposed by Descriptn.
        ''' </summary>
        Public ReadOnly Property Description() As String Implements IInfo.Description
            Get
                Return _jrnalType
            End Get
        End Property

        ''' <summary>
        ''' The journal type mapping under the name that an "=" expression for it is read by.
        ''' </summary>
        Public ReadOnly Property JrnalType() As String
            Get
                Return _jrnalType
            End Get
        End Property

        Private _jrnalSrce As String = String.Empty

        Public ReadOnly Property JrnalSrce() As String
            Get
                Return _jrnalSrce
            End Get
        End Property

        ''' <summary>
        ''' Loaded with TrimEnd only, whereas most mappings are fully trimmed.
        ''' </summary>
        Private _treference As String = String.Empty

        Public ReadOnly Property Treference() As String
            Get
                Return _treference
            End Get
        End Property

        Private _period As String = String.Empty

        Public ReadOnly Property Period() As String
            Get
                Return _period
            End Get
        End Property

        Private _transDate As String = String.Empty

        Public ReadOnly Property TransDate() As String
            Get
                Return _transDate
            End Get
        End Property

        Private _entryDate As String = String.Empty

        Public ReadOnly Property EntryDate() As String
            Get
                Return _entryDate
            End Get
        End Property

        Private _dueDate As String = String.Empty

        Public ReadOnly Property DueDate() As String
            Get
                Return _dueDate
            End Get
        End Property

        Private _descriptn As String = String.Empty

        Public ReadOnly Property Descriptn() As String
            Get
                Return _descriptn
            End Get
        End Property

        Private _accntCode As String = String.Empty

        Public ReadOnly Property AccntCode() As String
            Get
                Return _accntCode
            End Get
        End Property

        Private _assetCode As String = String.Empty

        Public ReadOnly Property AssetCode() As String
            Get
                Return _assetCode
            End Get
        End Property

        Private _assetSub As String = String.Empty

        Public ReadOnly Property AssetSub() As String
            Get
                Return _assetSub
            End Get
        End Property

        Private _assetInd As String = String.Empty

        Public ReadOnly Property AssetInd() As String
            Get
                Return _assetInd
            End Get
        End Property

        Private _convCode As String = String.Empty

        Public ReadOnly Property ConvCode() As String
            Get
                Return _convCode
            End Get
        End Property

        Private _convRate As String = String.Empty

        Public ReadOnly Property ConvRate() As String
            Get
                Return _convRate
            End Get
        End Property

        Private _otherAmt As String = String.Empty

        Public ReadOnly Property OtherAmt() As String
            Get
                Return _otherAmt
            End Get
        End Property

        Private _amount As String = String.Empty

        Public ReadOnly Property Amount() As String
            Get
                Return _amount
            End Get
        End Property

        Private _dc As String = String.Empty

        Public ReadOnly Property D_C() As String
            Get
                Return _dc
            End Get
        End Property

        ''' <summary>
        ''' Each AnalT and WorkSpace mapping holds a source column path, an "=" expression or
        ''' nothing. Its property getter is what GetExpressionFieldOf reads through CallByName.
        ''' </summary>
        Private _analT0 As String = String.Empty

        Public ReadOnly Property AnalT0() As String
            Get
                Return _analT0
            End Get
        End Property

        Private _analT1 As String = String.Empty

        Public ReadOnly Property AnalT1() As String
            Get
                Return _analT1
            End Get
        End Property

        Private _analT2 As String = String.Empty

        Public ReadOnly Property AnalT2() As String
            Get
                Return _analT2
            End Get
        End Property

        Private _analT3 As String = String.Empty

        Public ReadOnly Property AnalT3() As String
            Get
                Return _analT3
            End Get
        End Property

        Private _analT4 As String = String.Empty

        Public ReadOnly Property AnalT4() As String
            Get
                Return _analT4
            End Get
        End Property

        Private _analT5 As String = String.Empty

        Public ReadOnly Property AnalT5() As String
            Get
                Return _analT5
            End Get
        End Property

        Private _analT6 As String = String.Empty

        Public ReadOnly Property AnalT6() As String
            Get
                Return _analT6
            End Get
        End Property

        Private _analT7 As String = String.Empty

        Public ReadOnly Property AnalT7() As String
            Get
                Return _analT7
            End Get
        End Property

        Private _analT8 As String = String.Empty

        Public ReadOnly Property AnalT8() As String
            Get
                Return _analT8
            End Get
        End Property

        Private _analT9 As String = String.Empty

        Public ReadOnly Property AnalT9() As String
            Get
                Return _analT9
            End Get
        End Property

        Private _workSpace0 As String = String.Empty

        Public ReadOnly Property WorkSpace0() As String
            Get
                Return _workSpace0
            End Get
        End Property

        Private _workSpace1 As String = String.Empty

        Public ReadOnly Property WorkSpace1() As String
            Get
                Return _workSpace1
            End Get
        End Property

        Private _workSpace2 As String = String.Empty

        Public ReadOnly Property WorkSpace2() As String
            Get
                Return _workSpace2
            End Get
        End Property

        Private _workSpace3 As String = String.Empty

        Public ReadOnly Property WorkSpace3() As String
            Get
                Return _workSpace3
            End Get
        End Property

        Private _workSpace4 As String = String.Empty

        Public ReadOnly Property WorkSpace4() As String
            Get
                Return _workSpace4
            End Get
        End Property

        Private _workSpace5 As String = String.Empty

        Public ReadOnly Property WorkSpace5() As String
            Get
                Return _workSpace5
            End Get
        End Property

        Private _workSpace6 As String = String.Empty

        Public ReadOnly Property WorkSpace6() As String
            Get
                Return _workSpace6
            End Get
        End Property

        Private _workSpace7 As String = String.Empty

        Public ReadOnly Property WorkSpace7() As String
            Get
                Return _workSpace7
            End Get
        End Property

        Private _workSpace8 As String = String.Empty

        Public ReadOnly Property WorkSpace8() As String
            Get
                Return _workSpace8
            End Get
        End Property

        Private _workSpace9 As String = String.Empty

        Public ReadOnly Property WorkSpace9() As String
            Get
                Return _workSpace9
            End Get
        End Property

        ''' <summary>
        ''' The key parts are trimmed and joined by a colon; for example, liCode "AB " and line "10"
        ''' give "AB:10". CompareTo parses this same form.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return String.Format("{0}:{1}", _liCode.Trim, _lineNo.Trim)
        End Function

        ''' <summary>
        ''' The argument's text must contain a colon. With "AB" alone only one match exists, so
        ''' lMatches(1) throws ArgumentOutOfRangeException; a null argument fails at ToString.
        ''' </summary>
        Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
            Dim lIDString As String = IDObject.ToString
            ' The anchored alternative takes the text before the first colon, and the lookbehind
            ' alternative takes the text after each colon. For "AB:10" the matches are "AB" then
            ' "10", and for "AB:" the second match is empty.
            Dim lMatches As MatchCollection = Regex.Matches(lIDString, "(?<=[\:])[^\:]*|^[^\:]*")
            Dim lOtherLiCode As String = lMatches(0).Value.Trim
            Dim lOtherLineNo As String = lMatches(1).Value.Trim

            ' The LI code is compared first; the line number only breaks ties between equal codes.
            If _liCode.Trim < lOtherLiCode Then
                Return -1
            ElseIf _liCode.Trim > lOtherLiCode Then
                Return 1
            End If

            ' Line numbers are compared as strings, so "10" sorts before "9".
            If _lineNo.Trim < lOtherLineNo Then
                Return -1
            ElseIf _lineNo.Trim > lOtherLineNo Then
                Return 1
            End If

            Return 0
        End Function

        ' this will be a list driven object, data will be filled by the list
        Public ReadOnly Property Code() As String Implements IInfo.Code
            Get
                ' Returns only the LI code, so all lines of one LI share the same Code even though
                ' their ids differ.
                Return _liCode
            End Get
        End Property

        ''' <summary>
        ''' Calls the shared InvalidateCache on LILineInfoList; no state of this instance is
        ''' touched.
        ''' </summary>
        Public Sub InvalidateCache() Implements IInfo.InvalidateCache
            LILineInfoList.InvalidateCache()
        End Sub

        ' to facilitate download to temp data
        Friend Shared Function GetLILineInfo(ByVal dr As velvatix_RFMSC) As LILineInfo
            ' retrieve data from downloladed RFMS data
            Return New LILineInfo(dr)

        End Function

        ''' <summary>
        ''' Sets only the key, and stores it as given without trimming. Every mapping and the lookup
        ''' stay empty, so BuildQD would produce '' columns for all non-workspace fields, no
        ''' workspace columns and no key filter, and GetMyTableInfo returns an empty name.
        ''' </summary>
        Friend Shared Function EmptyLILineInfo(Optional ByVal pLiCode As String = "", Optional ByVal pLineNo As String = "") As LILineInfo
            Dim lLILineInfo As New LILineInfo

            With lLILineInfo
                ._liCode = pLiCode
                ._lineNo = pLineNo
            End With

            Return lLILineInfo
        End Function

#Region " Data Access "

        ' velvatix_RFMSC as data row
        Private Sub New(ByVal _LILine As velvatix_RFMSC)

            ' hand code data likely to cause a problem
            _liCode = ClassSchema(Of LILine).GetSubData("_liCode", _LILine.KEY_FIELDS) ' 5 char
            ' The LI code comes from KEY_FIELDS through LILine's schema, so the layout of
            ' KEY_FIELDS is defined by LILine rather than by this class.
            _liCode = _liCode.Trim
            _liCode = _liCode.Trim
            _lineNo = ClassSchema(Of LILine).GetSubData("_lineNo", _LILine.KEY_FIELDS).Trim ' on a standard lme used to be 3 char, now could be more .. velvatix.BO.config.LILineNoLength char
            ' After trimming, the line number is Unicode-normalised to the default form C, so
            ' differently composed but equal characters yield the same id.
            _lineNo = _lineNo.TrimEnd.Normalize

            ' now read LILine's psm_data and apply value to relevent property if located

            _lookUp = _LILine.LOOKUP.Trim
            _updated.Text = _LILine.UPDATED.Trim

            ' p-data
            Dim lData As XElement = XElement.Parse(_LILine.PSM_DATA.Trim)

            ' XElement.Parse above throws on empty or malformed PSM_DATA, in which case no object
            ' is built. Descendants searches the whole tree and Value takes the first element with
            ' that tag, giving Nothing when the tag is absent; for that case Nz is handed
            ' String.Empty.
            _jrnalType = Nz(lData.Descendants("_jrnalType").Value, String.Empty).Trim
            _jrnalSrce = Nz(lData.Descendants("_jrnalSrce").Value, String.Empty).Trim
            ' Reference and description keep leading spaces through TrimEnd; every other mapping
            ' read here is fully trimmed.
            _treference = Nz(lData.Descendants("_treference").Value, String.Empty).TrimEnd
            _period = Nz(lData.Descendants("_period").Value, String.Empty).Trim
            _transDate = Nz(lData.Descendants("_transDate").Value, String.Empty).Trim
            _entryDate = Nz(lData.Descendants("_entryDate").Value, String.Empty).Trim
            _dueDate = Nz(lData.Descendants("_dueDate").Value, String.Empty).Trim
            _descriptn = Nz(lData.Descendants("_descriptn").Value, String.Empty).TrimEnd
            _accntCode = Nz(lData.Descendants("_accntCode").Value, String.Empty).Trim
            _assetCode = Nz(lData.Descendants("_assetCode").Value, String.Empty).Trim
            _assetSub = Nz(lData.Descendants("_assetSub").Value, String.Empty).Trim
            _assetInd = Nz(lData.Descendants("_assetInd").Value, String.Empty).Trim
            _convCode = Nz(lData.Descendants("_convCode").Value, String.Empty).Trim
            _otherAmt = Nz(lData.Descendants("_otherAmt").Value, String.Empty).Trim
            _amount = Nz(lData.Descendants("_amount").Value, String.Empty).Trim
            _dc = Nz(lData.Descendants("_dc").Value, String.Empty).Trim
            ' The analysis mappings are read from tags named exactly like the private fields.
            _analT0 = Nz(lData.Descendants("_analT0").Value, String.Empty).Trim
            _analT1 = Nz(lData.Descendants("_analT1").Value, String.Empty).Trim
            _analT2 = Nz(lData.Descendants("_analT2").Value, String.Empty).Trim
            _analT3 = Nz(lData.Descendants("_analT3").Value, String.Empty).Trim
            _analT4 = Nz(lData.Descendants("_analT4").Value, String.Empty).Trim
            _analT5 = Nz(lData.Descendants("_analT5").Value, String.Empty).Trim
            _analT6 = Nz(lData.Descendants("_analT6").Value, String.Empty).Trim
            _analT7 = Nz(lData.Descendants("_analT7").Value, String.Empty).Trim
            _analT8 = Nz(lData.Descendants("_analT8").Value, String.Empty).Trim
            _analT9 = Nz(lData.Descendants("_analT9").Value, String.Empty).Trim

            ' The workspace mappings follow the same pattern. An absent tag leaves the mapping
            ' blank, which BuildQD turns into no column at all.
            _workSpace0 = Nz(lData.Descendants("_workSpace0").Value, String.Empty).Trim
            _workSpace1 = Nz(lData.Descendants("_workSpace1").Value, String.Empty).Trim
            _workSpace2 = Nz(lData.Descendants("_workSpace2").Value, String.Empty).Trim
            _workSpace3 = Nz(lData.Descendants("_workSpace3").Value, String.Empty).Trim
            _workSpace4 = Nz(lData.Descendants("_workSpace4").Value, String.Empty).Trim
            _workSpace5 = Nz(lData.Descendants("_workSpace5").Value, String.Empty).Trim
            _workSpace6 = Nz(lData.Descendants("_workSpace6").Value, String.Empty).Trim
            _workSpace7 = Nz(lData.Descendants("_workSpace7").Value, String.Empty).Trim
            _workSpace8 = Nz(lData.Descendants("_workSpace8").Value, String.Empty).Trim
            _workSpace9 = Nz(lData.Descendants("_workSpace9").Value, String.Empty).Trim

        End Sub

#End Region

        ''' <summary>
        ''' Blocks creation from outside the class. EmptyLILineInfo uses this constructor and then
        ''' sets the key fields itself.
        ''' </summary>
        Private Sub New()
            ' prevent direct creation 
        End Sub
    End Class

End Namespace
