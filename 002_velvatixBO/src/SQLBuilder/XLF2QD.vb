Imports System.Text.RegularExpressions

Namespace SQLBuilder
''' <summary>
''' Turns one formula string into a QD query definition and runs it. The text is parsed lazily and
''' only once into a cached QD template. Each BuildQD, Extract or ExtractScalar call clones that
''' template and fills "{P}n" placeholders from the parameters added beforehand.
''' </summary>
Public Class XLF2QD
    ''' <summary>
    ''' These aggregate keywords are assigned by OutputInfo.BuildField from the numeric E= codes 1
    ''' to 8.
    ''' </summary>
    Friend Const STR_SUM As String = "SUM"
    Friend Const STR_COUNT As String = "COUNT"
    Friend Const STR_AVERAGE As String = "AVG"
    Friend Const STR_MINIMUM As String = "MIN"
    Friend Const STR_MAXIMUM As String = "MAX"
    Friend Const STR_DISTINCTSUM As String = "DISTINCT SUM"
    Friend Const STR_DISTINCTCOUNT As String = "DISTINCT COUNT"
    Friend Const STR_DISTINCTAVERAGE As String = "DISTINCT AVG"
    Private _QD As QD
    Private _formularText As String = String.Empty
    Private _database As String = String.Empty
    Private _ledger As String = String.Empty
    Private _databaseValue As String = String.Empty
    Private _ledgerValue As String = String.Empty
    ''' <summary>
    ''' Holds values keyed by index, looked up when a database, ledger or filter bound reads "{P}n",
    ''' where n is the key.
    ''' </summary>
    Private _parameters As New Dictionary(Of Integer, String)

    ''' <summary>
    ''' The database and ledger codes are extracted here, but parsing waits until first use. Because
    ''' _formularText is still empty at this point, _QD stays Nothing for any non-empty text.
    ''' </summary>
    Public Sub New(ByVal pFormularText As String)
        If _formularText <> pFormularText Then
            _QD = Nothing
        End If

        _formularText = pFormularText
        _database = GetDatabaseCode(_formularText)
        _ledger = GetLedgerCode(_formularText)


    End Sub

    Private Shared Function GetDatabaseCode(ByVal pFormular As String) As String
        ' Takes the run of non-comma characters right after "0,2,". For example, "0,2,DB1,X"
        ' yields "DB1". With no match, Value is an empty string.
        Dim _rgex As String = "(?<=0\,2\,)[^\,]+"
        Return Regex.Match(pFormular, _rgex).Value.ToString()
    End Function

    Private Shared Function GetLedgerCode(ByVal pFormular As String) As String
        ' Takes the F= value whose next pair is K=/LA/Ledger or K=\LA\Ledger, so either slash
        ' style is accepted.
        Dim _rgex As String = "(?<=F\=)[^\,]+(?=\,K\=\/LA\/Ledger)|(?<=F\=)[^\,]+(?=\,K\=\\LA\\Ledger)"
        Return Regex.Match(pFormular, _rgex).Value.ToString()
    End Function

    'method to parse formular text into QD object
    Private Sub Parse()
        ' Once parsed, the cached template is reused; callers clone it so it keeps its "{P}"
        ' tokens.
        If Not _QD Is Nothing Then Return

        ' With empty text, _QD is left as Nothing.
        If String.IsNullOrEmpty(_formularText) Then Return

        'Analy qdo object 
        Dim _analQ0 As String = Regex.Match(_formularText, "(?<=0\,2\,[^\,]+\,)[_A-Z0-9]{1,}").Value.ToString
        ' _analQ0 is the token after the database code, made of uppercase letters, digits and
        ' underscores. It is handed to every FilterInfo for the field lookup.
        _QD = QD.NewQD("temporary")
        _QD.Descriptn = "temporary"
        _QD.AnalQ0 = _analQ0

        '****************************************************************************************************
        ' BEGIN coding for Filters 
        '****************************************************************************************************

        'list contains the  stuff = ["F=","K=","T="] + value 
        Dim _list As New List(Of String)
        ' RightToLeft returns matches from the end of the text backwards, so a K= arrives before
        ' the T= and F= that precede it in the text. For example, ",F=A,T=B,K=X" gives the list
        ' K=X, T=B, F=A, and both A and B attach to the filter for X.
        For Each _s As Match In Regex.Matches(_formularText, "\,F=[^\,]+|\,T=[^\,]+|\,K=[^\,]+", RegexOptions.RightToLeft)
            _list.Add(_s.Value.Replace(",", String.Empty))
        Next

        Dim _pFilterInfo As FilterInfo = Nothing

        'loop for items in _list previous
        For Each _filterItem In _list

            'when the current item likes:  [k=]+ value
            'add a filter object to _qd 
            If _filterItem.StartsWith("K=") Then

                ' A new K= closes the previous group. Ledger groups are never added as filters;
                ' the ledger value comes from GetLedgerCode and FillParameters instead.
                If Not _pFilterInfo Is Nothing AndAlso _pFilterInfo.isLedgerField = False Then
                    _QD.AddFilter(_pFilterInfo.BuildField)
                End If

                Dim _fi As New FilterInfo
                _fi._K = _filterItem.Replace("K=", String.Empty)
                _fi._AnalQ0 = _QD.AnalQ0
                _pFilterInfo = _fi

                'after add filter info , check the next item   
                ' if that item is begin with 'T=' then set value for '_t' change
            ElseIf _filterItem.StartsWith("T=") Then
                'set value for '_t' of the filter info object      
                If Not _pFilterInfo Is Nothing Then
                    ' A T= or F= that arrives before any K= has no group to join and is dropped.
                    _pFilterInfo._T = _filterItem.Replace("T=", String.Empty)
                End If

            ElseIf _filterItem.StartsWith("F=") Then
                If Not _pFilterInfo Is Nothing Then
                    _pFilterInfo._F = _filterItem.Replace("F=", String.Empty)
                End If

            End If
        Next

        ' Flushes the last group, which no later K= would otherwise close.
        If Not _pFilterInfo Is Nothing AndAlso _pFilterInfo.isLedgerField() = False Then
            _QD.AddFilter(_pFilterInfo.BuildField)
        End If

        '****************************************************************************************************
        ' END begin coding for Filters 
        '****************************************************************************************************

        '****************************************************************************************************
        ' BEGIN  coding for Output 
        '****************************************************************************************************

        _list.Clear()
        'get all item like [,O=]+value or [,E=]+value or [,C=]+value 
        For Each _s As Match In Regex.Matches(_formularText, "\,O=[^\,]+|\,E=[^\,]*|\,C=[^\,]+")
            ' Matches are taken left to right, so each E= opens a group and the O= and C= after it
            ' fill that group. E= may be empty, which gives a field with no aggregate. For
            ' example, ",E=1,O=\X" yields field X with SUM.
            _list.Add(_s.Value.Replace(",", String.Empty))
        Next

        Dim _pOutputInfo As OutputInfo = Nothing
        For Each _outputItem In _list

            'if item likes: 'E=' + value                      
            ' add a new outputInfo                             
            If _outputItem.StartsWith("E=") Then
                If Not _pOutputInfo Is Nothing Then
                    ' The previous output group is completed when the next E= begins.
                    _QD.Selected.AddField(_pOutputInfo.BuildField)
                End If

                Dim _oi As New OutputInfo
                _oi._E = _outputItem.Replace("E=", String.Empty)
                _pOutputInfo = _oi
                'set value for the '_O' change 
            ElseIf _outputItem.StartsWith("O=") Then
                If Not _pOutputInfo Is Nothing Then
                    _pOutputInfo._O = _outputItem.Replace("O=", String.Empty)
                End If
                'set value for '_C' when item like C=value  
            ElseIf _outputItem.StartsWith("C=") Then
                If Not _pOutputInfo Is Nothing Then
                    _pOutputInfo._C = _outputItem.Replace("C=", String.Empty)
                End If
            End If
        Next

        'add field to output fields for last outputInfo 
        If Not _pOutputInfo Is Nothing Then
            ' Adds the final output group, since no later E= closes it.
            _QD.Selected.AddField(_pOutputInfo.BuildField)

        End If
        '****************************************************************************************************
        ' END  begin code  coding for Output 
        '****************************************************************************************************
    End Sub

    ''' <summary>
    ''' The first value for an index wins and later duplicates are ignored. Values must be added
    ''' before BuildQD or Extract, because the Dictionary indexer throws for an index that was never
    ''' added.
    ''' </summary>
    Public Sub AddParameter(ByVal ParamIndex As Integer, ByVal ParamValue As String)
        If _parameters.ContainsKey(ParamIndex) Then Return
        _parameters.Add(ParamIndex, ParamValue)
    End Sub

    Private Sub FillParameters(ByRef pQD As QD)
        If pQD Is Nothing Then Return

        ' Without "{P}", the code from the text is not used and the current context supplies the
        ' database. With "{P}3", the value comes from _parameters(3), and CInt throws if the rest
        ' is not numeric.
        If Not _database.StartsWith("{P}") Then
            _databaseValue = velvatix.Helper.Context.velvatixContext.CurrentBECode()
        Else
            _databaseValue = _parameters(CInt(_database.Replace("{P}", String.Empty)))
        End If

        If Not _ledger.StartsWith("{P}") Then
            _ledgerValue = velvatix.Helper.Context.velvatixContext.CurrentLDG()
        Else
            _ledgerValue = _parameters(CInt(_ledger.Replace("{P}", String.Empty)))
        End If

        ' Only bounds that start with "{P}" are replaced, and the whole bound becomes the
        ' parameter value.
        For Each _field As Field In pQD.Filters
            If _field.FilterFrom.StartsWith("{P}") Then
                _field.FilterFrom = _parameters(CInt(_field.FilterFrom.Replace("{P}", String.Empty)))
            End If

            If _field.FilterTo.StartsWith("{P}") Then
                _field.FilterTo = _parameters(CInt(_field.FilterTo.Replace("{P}", String.Empty)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Filling the clone keeps the cached template reusable with different parameters. As a side
    ''' effect, this also sets _databaseValue and _ledgerValue.
    ''' </summary>
    Public Function BuildQD() As QD
        'Parse QD
        Parse()
        Dim _QD As QD = Me._QD.Clone
        FillParameters(_QD)
        Return _QD
    End Function

    Public Function Extract() As DataTable
        'Parse QD
        Parse()

        Dim _QD As QD = Me._QD.Clone()
        FillParameters(_QD)
        ' BuildSQL depends on _databaseValue and _ledgerValue, so FillParameters must run first.
        Dim _strSQL As String = _QD.BuildSQL(_databaseValue, _ledgerValue)

        ' An empty statement returns an empty table without querying.
        If String.IsNullOrEmpty(_strSQL) Then Return New DataTable
        Return SQLCommander.Extract(_strSQL, "")

    End Function

    Public Function ExtractScalar() As Decimal
        'Parse QD
        Parse()

        Dim _QD As QD = Me._QD.Clone()
        FillParameters(_QD)
        Dim _strSQL As String = _QD.BuildSQL(_databaseValue, _ledgerValue)
        ' Unlike Extract, this passes the statement on without checking for an empty string.
        Return SQLCommander.GetScalarDecimal(_strSQL, "")
    End Function


    ''' <summary>
    ''' private class for store input formular when scan it 
    ''' </summary>
    ''' <remarks></remarks>
    Private Class FilterInfo
        Public _K As String = String.Empty
        Public _F As String = String.Empty
        Public _T As String = String.Empty
        Public _AnalQ0 As String = String.Empty

        ''' <summary>
        ''' Copies the dictionary field for _K under the analysis code and sets its From and To
        ''' bounds from _F and _T. A key missing from SelectionList throws
        ''' InvalidConstraintException.
        ''' </summary>
        Friend Function BuildField() As Field
            ' Strips one leading backslash or slash, so "\X" and "/X" both become "X".
            _K = Regex.Replace(_K, "^\\|^\/", String.Empty)

            Dim _field As Field = Nothing

            Dim _f As Field = Nothing

            If SelectionList.ContainsField(_AnalQ0, _K, _f) Then
                _field = _f.CloneFilter()
                _field.FilterFrom = Me._F
                _field.FilterTo = _T
            Else
                Throw New InvalidConstraintException(String.Format("Dictionary of {0} doesnot contains field {1}", _AnalQ0, _K))
            End If

            Return _field

        End Function

        Friend Function isLedgerField() As Boolean
            ' Detects the ledger key in backslash or slash form, ignoring case, so Parse can skip
            ' it as a filter.
            Return Regex.IsMatch(_K, "LA\\Ledger|LA\\Ldg|LA\/Ledger|LA\/Ldg", RegexOptions.IgnoreCase)
        End Function
    End Class

    Private Class OutputInfo
        Public _E As String = String.Empty
        Public _O As String = String.Empty
        Public _C As String = String.Empty

        Public Function BuildField() As Field
            _O = Regex.Replace(_O, "^\\|^\/", String.Empty)
            ' The output field is created from the stripped O= value alone; C= is stored but not
            ' read here.
            Dim _f As New Field("", _O, "", "", False)


            ' Codes "1" to "8" select an aggregate; any other value, including an empty E=, leaves
            ' Agregate empty.
            Select Case _E
                Case "1"
                    _f.Agregate = XLF2QD.STR_SUM
                Case "2"
                    _f.Agregate = XLF2QD.STR_COUNT
                Case "3"
                    _f.Agregate = XLF2QD.STR_AVERAGE
                Case "4"
                    _f.Agregate = XLF2QD.STR_MINIMUM
                Case "5"
                    _f.Agregate = XLF2QD.STR_MAXIMUM
                Case "6"
                    _f.Agregate = XLF2QD.STR_DISTINCTSUM
                Case "7"
                    _f.Agregate = XLF2QD.STR_DISTINCTCOUNT
                Case "8"
                    _f.Agregate = XLF2QD.STR_DISTINCTAVERAGE
                Case Else
                    _f.Agregate = String.Empty
            End Select

            Return _f

        End Function

    End Class
End Class
End Namespace
