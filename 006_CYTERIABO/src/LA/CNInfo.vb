' Loads the currency records of the current business entity into a cached, read-only list and
' answers currency questions from that list: number format strings, exchange-rate converters and
' gain, loss and net account codes for journal lines. CNInfoList.GetCNInfoList fills the shared
' cache through DataPortal_Fetch, ExecuteFetch, CNInfo.GetCNInfo and FetchObject, and refetches
' when the business entity code changes. Every lookup goes through ContainsCode, which scans that
' cache and returns an empty placeholder CNInfo for unknown codes. Account lookups ask a daily or
' period converter first and fall back to the currency's own field when the converter gives a
' blank value. TransferOut and Report load the full CN object for each code in a range and write
' it as XML, or as XSLT output.
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports System.ComponentModel
Imports CYTERIA.BO.PI
Imports System.IO
Imports System.Xml
Imports System.Xml.Xsl
Imports CYTERIA.BO.PS
Imports CYTERIA.BO.SY
Imports Csla.Validation
Imports velvatix.Helper
Imports velvatix

Namespace LA

#Region " Root Read Only Object "

    ''' <summary>
    ''' One read-only currency row. It is created only by GetCNInfo, which reads a data reader, and
    ''' by EmptyCNInfo, which sets only the code. Both constructors are private.
    ''' </summary>
    <Serializable()> _
    Public Class CNInfo
        Inherits ReadOnlyBase(Of CNInfo)


#Region " Properties "

        ''' <summary>
        ''' The currency code is the object's identity in GetIdValue and the key that ContainsCode
        ''' matches against. FetchObject trims it.
        ''' </summary>
        Private _code As String = String.Empty
        Private _lookup As String = String.Empty
        ''' <summary> 
        ''' Code
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks>Trim right, optional</remarks>
        <DataObjectField(True, False)> _
        Public ReadOnly Property Code() As String
            Get
                Return Me._code
            End Get
        End Property

        ''' <summary> 
        ''' Lookup
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks>Trim right, optional</remarks>
        Public ReadOnly Property LookUp() As String
            Get
                Return Me._lookup
            End Get
        End Property
        Private _convName As String = String.Empty
        ''' <summary> 
        ''' ConvName
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks>Trim right, optional</remarks>
        Public ReadOnly Property ConvName() As String
            Get
                Return Me._convName
            End Get
        End Property

        ''' <summary> 
        ''' Description
        ''' </summary>
        ''' <value></value> 
        ''' <returns> System.String</returns>
        ''' <remarks>Trim right, optional</remarks>

        Public ReadOnly Property Description() As String
            Get
                ' Description and ConvName both return _convName, so they always give the same
                ' text.
                Return Me._convName
            End Get
        End Property

        ''' <summary> 
        ''' Status
        ''' </summary>
        ''' <value></value> 
        ''' <returns> System.Byte</returns>
        ''' <remarks>Trim right, optional</remarks>
        Public ReadOnly Property Status() As Byte
            Get
                ' Returns the constant 0 whatever row was fetched; no column is read into it.
                Return 0   ' number than can be use for inactive/active status
            End Get
        End Property

        ''' <summary> 
        ''' 通貨名
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _currName As String = String.Empty
        Public ReadOnly Property CurrName() As String
            Get
                Return Me._currName
            End Get
        End Property

        ''' <summary>
        ''' Holds the raw USE_DAILY text. UseDaily turns it into a Boolean, and CNInfoList uses that
        ''' Boolean to pick a daily-rate or a period-rate converter.
        ''' </summary>
        Private _useDaily As String = String.Empty
        Public ReadOnly Property UseDaily() As Boolean
            Get
                ' Trimmed and upper-cased before the test, so "y" and " Y " count as True. Empty
                ' text, "N" or any other value gives False, and that includes placeholder objects.
                Return _useDaily.ToUpper().Trim() = "Y"
            End Get
        End Property
        ''' <summary>
        '''  Validity period
        ''' </summary>
        Private _dayLimit As Integer = 0
        Public ReadOnly Property DayLimit() As Integer
            Get
                Return _dayLimit
            End Get
        End Property
        ''' <summary> 
        ''' 純損益勘定科目(実現(確定))
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _netAcctReal As String = String.Empty
        Public ReadOnly Property NetAcctReal() As String
            Get
                ' CSLA's CanReadProperty with throwOnFalse True throws when the caller may not
                ' read the property. Only the account, format and unit properties run this check;
                ' Code, LookUp, ConvName, CurrName, UseDaily and DayLimit do not.
                CanReadProperty("NetAcctReal", True)
                Return Me._netAcctReal
            End Get
        End Property

        ''' <summary> 
        ''' 損失勘定科目(実現(確定))
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _lossAcctReal As String = String.Empty
        Public ReadOnly Property LossAcctReal() As String
            Get
                CanReadProperty("LossAcctReal", True)
                Return Me._lossAcctReal
            End Get
        End Property

        ''' <summary> 
        ''' 利益勘定科目(実現(確定))
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _gainAcctReal As String = String.Empty
        Public ReadOnly Property GainAcctReal() As String
            Get
                CanReadProperty("GainAcctReal", True)
                Return Me._gainAcctReal
            End Get
        End Property

        ''' <summary> 
        ''' 純損益勘定科目(非実現)
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _netAcctNonReal As String = String.Empty
        Public ReadOnly Property NetAcctNonReal() As String
            Get
                CanReadProperty("NetAcctNonReal", True)
                Return Me._netAcctNonReal
            End Get
        End Property

        ''' <summary> 
        ''' 損失勘定科目(非実現)
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _lossAcctNonReal As String = String.Empty
        Public ReadOnly Property LossAcctNonReal() As String
            Get
                CanReadProperty("LossAcctNonReal", True)
                Return Me._lossAcctNonReal
            End Get
        End Property

        ''' <summary> 
        ''' 利益勘定科目(非実現)
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _gainAcctNonReal As String = String.Empty
        Public ReadOnly Property GainAcctNonReal() As String
            Get
                CanReadProperty("GainAcctNonReal", True)
                Return Me._gainAcctNonReal
            End Get
        End Property

        ''' <summary> 
        ''' 支払科目
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _paymentAc As String = String.Empty
        Public ReadOnly Property PaymentAc() As String
            Get
                CanReadProperty("PaymentAc", True)
                Return Me._paymentAc
            End Get
        End Property

        ''' <summary> 
        ''' 自動仕訳_借方科目
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _debitAc As String = String.Empty
        Public ReadOnly Property DebitAc() As String
            Get
                CanReadProperty("DebitAc", True)
                Return Me._debitAc
            End Get
        End Property

        ''' <summary> 
        ''' 表示小数点以下桁数
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.Int32</returns>
        ''' <remarks></remarks>
        Private _decPlaces As String = String.Empty
        ''' <summary>
        ''' The decimal places are kept as text exactly as fetched. They are converted only when
        ''' this property is read.
        ''' </summary>
        Public ReadOnly Property DecPlaces() As Int32
            Get
                CanReadProperty("DecPlaces", True)
                ' "5" is passed to StrUtilities.Nz as the fallback. The result then goes through
                ' CInt, so stored text that is not a number makes the getter throw an
                ' InvalidCastException.
                Return CInt(StrUtilities.Nz(Me._decPlaces, CStr(5)))
            End Get
        End Property

        ''' <summary> 
        ''' 通貨単位名(複数)
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks></remarks>
        Private _currUnitName As String = String.Empty
        Public ReadOnly Property CurrUnitName() As String
            Get
                CanReadProperty("CurrUnitName", True)
                Return Me._currUnitName
            End Get
        End Property

        ''' <summary> 
        ''' 名詞の性
        ''' </summary>
        ''' <value></value>
        ''' <returns> System.String</returns>
        ''' <remarks> 0:無生物, 1:男性, 2:女性, 3:中性.</remarks>
        Private _currGender As String = String.Empty
        ''' <summary>
        ''' Returns the raw gender code as fetched. The code is not mapped to a name here.
        ''' </summary>
        Public ReadOnly Property CurrGender() As String
            Get
                CanReadProperty("CurrGender", True)
                Return Me._currGender
            End Get
        End Property


#End Region

#Region " Programmable override property and method "

        ''' <summary>
        ''' CSLA uses this value for equality and identity, so two CNInfo objects with the same code
        ''' count as the same object.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return Me._code
        End Function

        ''' <summary>
        ''' ID is typed Object, so both comparisons are late-bound. For a string code the result
        ''' follows text ordering: -1 if this code sorts first, 1 if it sorts later, 0 if equal.
        ''' </summary>
        Public Function CompareTo(ByVal ID As Object) As Integer
            If Me._code < ID Then
                Return -1
            ElseIf Me._code > ID Then
                Return 1
            Else
                Return 0
            End If
        End Function


#End Region


        ''' <summary>
        ''' Reads the row the reader is on and does not advance it. ExecuteFetch calls this once per
        ''' row.
        ''' </summary>
        Friend Shared Function GetCNInfo(ByVal dr As SafeDataReader) As CNInfo
            Return New CNInfo(dr)
        End Function


        ''' <summary>
        ''' Builds a placeholder with only the code set. Its strings are empty, UseDaily is False
        ''' and DecPlaces takes the Nz fallback. Lookups return it for unknown codes so callers
        ''' never receive Nothing.
        ''' </summary>
        Friend Shared Function EmptyCNInfo(Optional ByVal code As String = "") As CNInfo
            Dim objBO As New CNInfo
            objBO._code = code
            Return objBO
        End Function

        ''' <summary>
        ''' Returns a format string acoording to number of decimal places.
        ''' </summary>
        ''' <param name="ConvCode">Currency code </param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function getFormatString(ByVal ConvCode As String) As String
            ' CNInfoList.GetCNInfo returns a placeholder for an unknown code, so even an unknown
            ' code produces a format from the DecPlaces fallback.
            Dim sDec As String = CStr(CNInfoList.GetCNInfo(ConvCode).DecPlaces)
            Dim strFormat As String
            ' The separators come from the current business entity cast to PS.DBInfo. CType throws
            ' if that entity is some other type.
            With CType(velvatix.Helper.Context.velvatixContext.CurrentBusinessEntity(), PS.DBInfo)
                Dim strThousandSeparator As String = .ThousandSeparator
                Dim strDecimalSeparator As String = .DecimalSeparator
                ' This value is overwritten by both branches of the Select below.
                strFormat = "d"
                Select Case sDec
                    Case CStr(0)
                        ' Example with 0 places and a "," thousand separator: "#,###;#,###;-". The
                        ' three sections are positive;negative;zero, so a zero value prints as
                        ' "-".
                        strFormat = "#" & strThousandSeparator & "###;#" & strThousandSeparator & "###;-"
                    Case Else
                        ' PadLeft on an empty string yields sDec zeros. Example with sDec "2", ","
                        ' and ".": "#,###.00;#,###.00;-".
                        strFormat = "#" & strThousandSeparator & "###" & strDecimalSeparator & "".PadLeft(CInt(sDec), CChar("0")) _
                                            & ";#" & strThousandSeparator & "###" & strDecimalSeparator & "".PadLeft(CInt(sDec), CChar("0")) & ";-"
                End Select
            End With

            Return strFormat
        End Function
#Region " Private Constructors "

        ''' <summary>
        ''' Used only by EmptyCNInfo. Keeping it private forces callers through the factory methods.
        ''' </summary>
        Private Sub New()
            ' require use of factory methods
        End Sub

        Private Sub New(ByVal dr As SafeDataReader)
            Fetch(dr)
        End Sub

#End Region

#Region " Data Access "

        ''' <summary>
        ''' Reads the scalar columns first, then runs FetchChildren. FetchChildren is empty, so only
        ''' FetchObject affects the result.
        ''' </summary>
        Private Sub Fetch(ByVal dr As SafeDataReader)

            FetchObject(dr)

            FetchChildren(dr)


        End Sub

        Private Sub FetchObject(ByVal dr As SafeDataReader)


            ' Every string column is trimmed. ContainsCode compares these trimmed codes with a
            ' TrimEnd'ed input. CSLA's SafeDataReader returns an empty string for a database null,
            ' so Trim does not fail on null columns.
            Me._code = dr.GetString("CODE").Trim
            Me._lookup = dr.GetString("LOOKUP").Trim
            Me._convName = dr.GetString("CONV_NAME").Trim
            Me._currName = dr.GetString("CURR_NAME").Trim
            Me._useDaily = dr.GetString("USE_DAILY").Trim
            ' DAY_LIMIT is the only column read as an integer, so it is not trimmed.
            Me._dayLimit = dr.GetInt32("DAY_LIMIT")
            Me._netAcctReal = dr.GetString("NET_ACCT_REAL").Trim
            Me._lossAcctReal = dr.GetString("LOSS_ACCT_REAL").Trim
            Me._gainAcctReal = dr.GetString("GAIN_ACCT_REAL").Trim
            Me._netAcctNonReal = dr.GetString("NET_ACCT_NON_REAL").Trim
            Me._lossAcctNonReal = dr.GetString("LOSS_ACCT_NON_REAL").Trim
            Me._gainAcctNonReal = dr.GetString("GAIN_ACCT_NON_REAL").Trim
            Me._paymentAc = dr.GetString("PAYMENT_AC").Trim
            Me._debitAc = dr.GetString("DEBIT_AC").Trim
            ' DEC_PLACES is read as text and kept as text. Only the DecPlaces getter converts it
            ' to a number.
            Me._decPlaces = dr.GetString("DEC_PLACES").Trim
            Me._currUnitName = dr.GetString("CURR_UNIT_NAME").Trim
            Me._currGender = dr.GetString("CURR_GENDER").Trim

        End Sub

        Private Sub FetchChildren(ByVal dr As SafeDataReader)

        End Sub


#End Region


    End Class

#End Region

#Region " Root Collection "

    ''' <summary>
    ''' Read-only collection of CNInfo. The loaded list is held in a shared field and reused by
    ''' every static lookup in this class.
    ''' </summary>
    <Serializable()> _
    Public Class CNInfoList
        Inherits ReadOnlyListBase(Of CNInfoList, CNInfo)

        Private Shared _list As CNInfoList
        Private Shared _DTB As String = String.Empty

        ''' <summary>トランスファーアウト処理
        ''' </summary>
        ''' <param name="Code_From"></param>
        ''' <param name="Code_To"></param>
        ''' <param name="FileName"></param>
        ''' <returns></returns>
        ''' <remarks></remarks>
        Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, _
                                    ByVal FileName As String) As Integer

            ' The table is named after the CN type's full name. Each row is filled from a full CN
            ' business object, not from the cached CNInfo.
            Dim dt As New System.Data.DataTable(GetType(CN).ToString())
            Dim oa As New ObjectAdapter()

            For Each obj As CNInfo In GetCNInfoList()
                ' The range is inclusive at both ends and uses text ordering. With Code_From "A"
                ' and Code_To "C", the codes "B" and "C" are included but "CA" is not, because
                ' "CA" sorts after "C".
                If obj.Code >= Code_From _
                    And obj.Code <= Code_To Then
                    oa.Fill(dt, CN.GetBO(obj.Code))
                End If
            Next
            ' Removes the CSLA state columns that ObjectAdapter added. Removing a missing column
            ' throws, and the empty Catch swallows it. The first missing column therefore stops
            ' the removals and leaves the later columns in the table.
            Try
                dt.Columns.Remove("IsNew")
                dt.Columns.Remove("IsValid")
                dt.Columns.Remove("IsSavable")
                dt.Columns.Remove("IsDeleted")
                dt.Columns.Remove("IsDirty")
                dt.Columns.Remove("BrokenRulesCollection")
            Catch ex As Exception
            End Try
            For Each col As DataColumn In dt.Columns
                ' Attribute mapping makes WriteXml write each field as an attribute of its row
                ' element rather than as a child element.
                col.ColumnMapping = System.Data.MappingType.Attribute
            Next
            dt.WriteXml(FileName)
            ' The result is the number of currencies exported, which is the number of codes in the
            ' range.
            Return dt.Rows.Count
        End Function

        Public Shared Sub Report(ByVal Code_From As String, ByVal Code_To As String, _
                                    ByVal FileName As String, _
                                    ByVal XslFileName As String)
            Dim objStreamWriter As StreamWriter
            Dim doc As XmlDataDocument
            Dim ds As DataSet
            Dim myXslTrans As New XslCompiledTransform()

            'Load the Xslt file
            Try
                ' If the XSLT file fails to load, the error is replaced by a new exception
                ' carrying the localized ERRORFORMAT text, and the original exception is not
                ' attached.
                myXslTrans.Load(XslFileName)
            Catch ex As Exception
                Throw New Exception(SatResourceProxy.ResStr("ERRORFORMAT"))
            End Try
            ' "DocumentElement" becomes the root element name of the XML that the stylesheet
            ' reads.
            ds = New DataSet("DocumentElement")

            Dim list As CNInfoList = CNInfoList.GetCNInfoList

            Dim oa As New ObjectAdapter()

            For Each obj As CNInfo In list
                If obj.Code >= Code_From _
                    And obj.Code <= Code_To Then
                    ' The first Fill creates a table named after the CN type, so an empty range
                    ' leaves the DataSet with no tables.
                    oa.Fill(ds, GetType(CN).ToString(), CN.GetBO(obj.Code))
                End If
            Next
            ' Tables(0) exists only after at least one currency in the range has been filled.
            If ds.Tables.Count > 0 Then
                ds.Tables(0).Columns.Remove("IsNew")
                ds.Tables(0).Columns.Remove("IsValid")
                ds.Tables(0).Columns.Remove("IsSavable")
                ds.Tables(0).Columns.Remove("IsDeleted")
                ds.Tables(0).Columns.Remove("IsDirty")
                ds.Tables(0).Columns.Remove("BrokenRulesCollection")
            End If
            ' XmlDataDocument exposes the DataSet as XML for the transform.
            doc = New XmlDataDocument(ds)
            ' File.CreateText overwrites an existing file. The file is created before the
            ' transform runs, and the Using block closes the writer even if Transform throws.
            objStreamWriter = File.CreateText(FileName)

            Using objStreamWriter
                myXslTrans.Transform(doc, Nothing, objStreamWriter)
            End Using

        End Sub


        ''' <summary>
        ''' Records the entity code at construction. GetCNInfoList has already set _DTB to the same
        ''' value just before the fetch.
        ''' </summary>
        Private Sub New()
            _DTB = Context.velvatixContext.CurrentBECode()
        End Sub

        Public Shared Function GetCNInfoList() As CNInfoList
            ' Refetches when nothing is cached or the entity has changed. For example, switching
            ' the current entity from X to Y causes a new fetch with @SUN_DB set to Y.
            If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode() Then
                _DTB = Context.velvatixContext.CurrentBECode()
                _list = DataPortal.Fetch(Of CNInfoList)(New FilterCriteria())
            End If
            Return _list
        End Function

        ''' <summary>
        ''' Never returns Nothing: an unknown code yields a placeholder. ContainsCode replaces item
        ''' through ByRef, so the placeholder built here is discarded in favour of one whose code
        ''' has trailing spaces trimmed.
        ''' </summary>
        Public Shared Function GetCNInfo(ByVal Code As String) As CNInfo

            Dim item As CNInfo = CNInfo.EmptyCNInfo(Code)

            ContainsCode(Code, item)

            Return item

        End Function

        ''' <summary>
        ''' Clearing _list makes the next GetCNInfoList call refetch, even when the entity has not
        ''' changed.
        ''' </summary>
        Public Shared Sub InvalidateCache()

            _list = Nothing

        End Sub

#Region " Checking if an code exists in the Collection "

        ''' <summary>
        ''' Linear scan of the cached list that returns the first row whose code matches. Only
        ''' trailing spaces are trimmed from the input, and a Nothing code throws on TrimEnd.
        ''' RetInfo is set to a placeholder first, so it is never Nothing on return.
        ''' </summary>
        Public Shared Function ContainsCode(ByVal code As String, Optional ByRef RetInfo As CNInfo = Nothing) As Boolean
            RetInfo = CNInfo.EmptyCNInfo(code.TrimEnd)

            For Each cnInfo As CNInfo In GetCNInfoList()
                If cnInfo.Code = code.TrimEnd Then
                    RetInfo = cnInfo
                    Return True
                End If
            Next
            Return False
        End Function

        ''' <summary>
        ''' CSLA rule handler. It reads the named property from Target through CallByName. On a miss
        ''' it sets e.Description to the localized "no such item" message, formatted with the
        ''' currency label and the code.
        ''' </summary>
        Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
            Dim code As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
            If ContainsCode(code) Then
                Return True
            Else
                e.Description = String.Format(velvatix.Helper.SatResourceProxy.ResStr("NOSUCHITEM"), _
                                    velvatix.Helper.SatResourceProxy.ResStr("CN"), code)
                Return False
            End If
        End Function
#End Region
        ' Gets the Exchange Rate Converter
        Public Shared Function GetConverter(ByVal CurrencyCode As String, ByVal line As JLine) As ICurrencyConverter

            ' A blank code gets an EmptyConverter. For a known code, UseDaily picks a DCInfoList
            ' converter keyed by SDate or a CVInfoList converter keyed by SPeriod. An unknown
            ' code, or any exception from the lookup, also falls through to an EmptyConverter.
            If String.IsNullOrEmpty(CurrencyCode) Then
                Return New EmptyConverter(CurrencyCode)
            End If
            Try
                ' This placeholder exists only so it can be passed ByRef; ContainsCode always
                ' replaces it.
                Dim cnInfo As CNInfo = CNInfo.EmptyCNInfo()
                If ContainsCode(CurrencyCode, cnInfo) Then

                    If cnInfo.UseDaily Then
                        Return DCInfoList.GetConverter(CurrencyCode, line.SDate, line.AccntCode)
                    Else
                        Return CVInfoList.GetConverter(CurrencyCode, line.SPeriod, line.AccntCode)
                    End If

                End If
            Catch ex As Exception
            End Try

            Return New EmptyConverter(CurrencyCode)
        End Function

        'Gets the Exchange Rate Converter

        Public Shared Function GetConverter(ByVal CurrencyCode As String, ByVal line As JILine) As ICurrencyConverter
            ' Same selection as the JLine overload, but reading SDate, SPeriod and AccntCode from
            ' a JILine.
            If String.IsNullOrEmpty(CurrencyCode) Then
                Return New EmptyConverter(CurrencyCode)
            End If
            Try
                Dim cnInfo As CNInfo = CNInfo.EmptyCNInfo()
                If ContainsCode(CurrencyCode, cnInfo) Then

                    If cnInfo.UseDaily Then
                        Return DCInfoList.GetConverter(CurrencyCode, line.SDate, line.AccntCode)
                    Else
                        Return CVInfoList.GetConverter(CurrencyCode, line.SPeriod, line.AccntCode)
                    End If

                End If
            Catch ex As Exception
            End Try

            Return New EmptyConverter(CurrencyCode)
        End Function

        ' Gets the Exchange Rate Converter
        Public Shared Function GetConverter(ByVal CurrencyCode As String, ByVal line As CYTERIA.BO.PI.MLine) As ICurrencyConverter

            ' Same selection as the JLine overload, but reading SDate, SPeriod and AccntCode from
            ' a PI.MLine.
            If String.IsNullOrEmpty(CurrencyCode) Then
                Return New EmptyConverter(CurrencyCode)
            End If
            Try
                Dim cnInfo As CNInfo = CNInfo.EmptyCNInfo()
                If ContainsCode(CurrencyCode, cnInfo) Then

                    If cnInfo.UseDaily Then
                        Return DCInfoList.GetConverter(CurrencyCode, line.SDate, line.AccntCode)
                    Else
                        Return CVInfoList.GetConverter(CurrencyCode, line.SPeriod, line.AccntCode)
                    End If

                End If
            Catch ex As Exception
            End Try

            Return New EmptyConverter(CurrencyCode)
        End Function

        ''' <summary>
        ''' Resolves the realized gain account in this order: empty for a blank or unknown currency;
        ''' otherwise the converter's value if it is not blank after trimming; otherwise the
        ''' currency's own GainAcctReal. A converter value of "  " therefore falls back to the
        ''' currency field.
        ''' </summary>
        Public Shared Function GainAcctReal(ByVal line As JLine) As String

            Dim curr As String = line.ConvCode
            Dim cnInfo As CNInfo = Nothing
            Dim temp As String = String.Empty

            If String.IsNullOrEmpty(curr) Then
                Return String.Empty
            End If

            If Not ContainsCode(curr, cnInfo) Then
                Return String.Empty
            End If


            ' The converter follows the same UseDaily choice as GetConverter. Here, though,
            ' exceptions from the converter lookup are not caught.
            If cnInfo.UseDaily Then
                temp = DCInfoList.GetConverter(curr, line.SDate, line.AccntCode).GainAcctReal
                If Not String.IsNullOrEmpty(temp.Trim) Then
                    Return temp
                End If

            Else
                temp = CVInfoList.GetConverter(curr, line.SPeriod, line.AccntCode).GainAcctReal
                If Not String.IsNullOrEmpty(temp.Trim) Then
                    Return temp
                End If
            End If

            ' GetCNInfo scans the list again even though cnInfo already holds this row. Both give
            ' the same GainAcctReal.
            temp = GetCNInfo(curr).GainAcctReal
            Return temp

        End Function

        ''' <summary>
        ''' Uses the same lookup order as GainAcctReal: converter value first, then the currency's
        ''' LossAcctReal, with empty text for a blank or unknown currency.
        ''' </summary>
        Public Shared Function LossAcctReal(ByVal line As JLine) As String

            Dim curr As String = line.ConvCode
            Dim cnInfo As CNInfo = Nothing
            Dim temp As String = String.Empty

            If String.IsNullOrEmpty(curr) Then
                Return String.Empty
            End If

            If Not ContainsCode(curr, cnInfo) Then
                Return String.Empty
            End If


            If cnInfo.UseDaily Then
                temp = DCInfoList.GetConverter(curr, line.SDate, line.AccntCode).LossAcctReal
                If Not String.IsNullOrEmpty(temp.Trim) Then
                    Return temp
                End If

            Else
                temp = CVInfoList.GetConverter(curr, line.SPeriod, line.AccntCode).LossAcctReal
                If Not String.IsNullOrEmpty(temp.Trim) Then
                    Return temp
                End If
            End If

            temp = GetCNInfo(curr).LossAcctReal
            Return temp
        End Function

        ''' <summary>
        ''' Uses the same lookup order as GainAcctReal, applied to the net realized account.
        ''' </summary>
        Public Shared Function NetAcctReal(ByVal line As JLine) As String
            Dim curr As String = line.ConvCode
            Dim cnInfo As CNInfo = Nothing
            Dim temp As String = String.Empty

            If String.IsNullOrEmpty(curr) Then
                Return String.Empty
            End If

            If Not ContainsCode(curr, cnInfo) Then
                Return String.Empty
            End If


            If cnInfo.UseDaily Then
                temp = DCInfoList.GetConverter(curr, line.SDate, line.AccntCode).NetAcctReal
                If Not String.IsNullOrEmpty(temp.Trim) Then
                    Return temp
                End If

            Else
                temp = CVInfoList.GetConverter(curr, line.SPeriod, line.AccntCode).NetAcctReal
                If Not String.IsNullOrEmpty(temp.Trim) Then
                    Return temp
                End If
            End If

            temp = GetCNInfo(curr).NetAcctReal
            Return temp
        End Function

        ''' <summary>
        ''' The non-realized accounts always come from the period converter (CVInfoList, keyed by
        ''' SPeriod), whatever UseDaily says. If that converter gives a blank value, the currency's
        ''' own field is used.
        ''' </summary>
        Public Shared Function NetAcctNonReal(ByVal line As JLine) As String
            'Get from Period Data
            Dim curr As String = line.ConvCode
            Dim prior As String = String.Empty
            If String.IsNullOrEmpty(curr) Then
                Return String.Empty
            End If
            If Not ContainsCode(curr) Then
                Return String.Empty
            End If
            prior = CVInfoList.GetConverter(curr, line.SPeriod, line.AccntCode).NetAcctNonReal
            If Not String.IsNullOrEmpty(prior.Trim) Then
                Return prior
            End If
            prior = GetCNInfo(curr).NetAcctNonReal
            Return prior
        End Function

        ''' <summary>
        ''' Uses the same period-first lookup as NetAcctNonReal, applied to the non-realized gain
        ''' account.
        ''' </summary>
        Public Shared Function GainAcctNonReal(ByVal line As JLine) As String
            'Get from Period Data
            Dim curr As String = line.ConvCode
            Dim prior As String = String.Empty
            If String.IsNullOrEmpty(curr) Then
                Return String.Empty
            End If
            If Not ContainsCode(curr) Then
                Return String.Empty
            End If
            prior = CVInfoList.GetConverter(curr, line.SPeriod, line.AccntCode).GainAcctNonReal
            If Not String.IsNullOrEmpty(prior.Trim) Then
                Return prior
            End If
            prior = GetCNInfo(curr).GainAcctNonReal
            Return prior
        End Function

        ''' <summary>
        ''' Uses the same period-first lookup as NetAcctNonReal, applied to the non-realized loss
        ''' account.
        ''' </summary>
        Public Shared Function LossAcctNonReal(ByVal line As JLine) As String
            ' Get from Period Data
            Dim curr As String = line.ConvCode
            Dim prior As String = String.Empty
            If String.IsNullOrEmpty(curr) Then
                Return String.Empty
            End If
            If Not ContainsCode(curr) Then
                Return String.Empty
            End If
            prior = CVInfoList.GetConverter(curr, line.SPeriod, line.AccntCode).LossAcctNonReal
            If Not String.IsNullOrEmpty(prior.Trim) Then
                Return prior
            End If
            prior = GetCNInfo(curr).LossAcctNonReal
            Return prior
        End Function


#Region " Data Access "

        ''' <summary>
        ''' Carries no filter values. The entity reaches the query through the shared _DTB field
        ''' instead.
        ''' </summary>
        <Serializable()> _
        Private Class FilterCriteria
        End Class

        ''' <summary>
        ''' List-changed events are switched off and the list is made writable while rows are added.
        ''' If ExecuteFetch throws, the two restoring lines below are skipped.
        ''' </summary>
        Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

            Me.RaiseListChangedEvents = False
            Me.IsReadOnly = False
            ' The Using block closes the connection whether the fetch succeeds or throws.
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                ExecuteFetch(cn, criteria)
            End Using
            Me.IsReadOnly = True
            Me.RaiseListChangedEvents = True

        End Sub

        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.StoredProcedure
                cm.CommandText = "velvatix_CNs_Select"
                ' _DTB has already been set by GetCNInfoList before DataPortal.Fetch runs, so the
                ' rows belong to the current entity.
                cm.Parameters.AddWithValue("@SUN_DB", _DTB)

                Using dr As New SafeDataReader(cm.ExecuteReader)
                    While dr.Read
                        ' Rows are added in the order the procedure returns them. If two rows
                        ' share a code, ContainsCode finds the first one.
                        Dim obj As CNInfo = CNInfo.GetCNInfo(dr)
                        Me.Add(obj)
                    End While
                End Using

            End Using

        End Sub


#End Region


    End Class

#End Region

End Namespace
