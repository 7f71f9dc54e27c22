Imports System.ComponentModel
Imports Csla
Imports Csla.Data
Imports velvatix.Data
Imports Csla.Core
Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Text.RegularExpressions
Imports velvatix.Helper
Imports velvatix.BO.SQLBuilder
Imports System.Text
Imports System.Xml.Linq
Imports velvatix.Security
Imports System.Linq

Namespace SQLBuilder
    ''' <summary>
    ''' Query Definitions information.
    ''' </summary>
    <Serializable()> _
    Public Class QDinfo
        Inherits ReadOnlyBase(Of QDinfo)
        Implements IInfo

#Region " Properties and Methods "

        ''' <summary>
        ''' Gets the Query Definitions code.
        ''' </summary>
        <DataObjectField(True, False)> _
        Public ReadOnly Property QdId() As String
            Get
                Return mQdId
            End Get
        End Property

        ''' <summary>
        ''' Same value as QdId; this is the key the IInfo lookups use.
        ''' </summary>
        Public ReadOnly Property Code As String Implements IInfo.Code
            Get
                Return mQdId
            End Get
        End Property

        Private mQdId As String = String.Empty

        ''' <summary>
        ''' Gets the Query Definitions Description.
        ''' </summary>
        Public ReadOnly Property Description As String Implements IInfo.Description
            Get
                ' Converted with StrUtilities.VNI2UniCode on every read; mDescriptn keeps the
                ' stored form.
                Return velvatix.Helper.StrUtilities.VNI2UniCode(mDescriptn)
            End Get
        End Property
        Private mDescriptn As String = String.Empty

        ''' <summary>
        ''' Gets the Query Definitions OWNER .
        ''' </summary>
        Public ReadOnly Property LookUp As String Implements IInfo.LookUp
            Get
                Return mOwner
            End Get
        End Property

        Private mOwner As String = String.Empty
        ''' <summary>
        ''' Gets the Query Definitions OWNER.
        ''' </summary>
        Public ReadOnly Property Owner() As String
            Get
                Return mOwner
            End Get
        End Property

        Private mDag As String = String.Empty
        ''' <summary>
        ''' Gets the Query Definitions DAG.
        ''' </summary>
        Public ReadOnly Property DAG() As String
            Get
                Return mDag
            End Get
        End Property

        Private mShare As Boolean
        ''' <summary>
        ''' Gets and sets the Query Definitions SHARED.
        ''' </summary>
        Public Property Share() As Boolean
            Get
                Return mShare
            End Get
            Set(ByVal value As Boolean)
                ' Only the in-memory flag changes; MarkingShared is what writes SHARED to the
                ' database.
                If Not mShare.Equals(value) Then
                    mShare = value
                End If
            End Set
        End Property

        Private mAnalQ0 As String = String.Empty
        Public ReadOnly Property QuerySource As String
            Get
                Return mAnalQ0
            End Get
        End Property
        Public ReadOnly Property AnalQ0() As String
            Get
                Return mAnalQ0
            End Get
        End Property

        Public ReadOnly Property AnalQ9() As String
            Get
                Return mAnalQ9
            End Get
        End Property
        Private mAnalQ9 As String = String.Empty

        Public ReadOnly Property AnalQ8() As String
            Get
                Return mAnalQ8
            End Get
        End Property

        Private mAnalQ8 As String = String.Empty
        Public ReadOnly Property AnalQ7() As String
            Get
                Return mAnalQ7
            End Get
        End Property

        Private mAnalQ7 As String = String.Empty
        Public ReadOnly Property AnalQ6() As String
            Get
                Return mAnalQ6
            End Get
        End Property

        Private mAnalQ6 As String = String.Empty
        Public ReadOnly Property AnalQ5() As String
            Get
                Return mAnalQ5
            End Get
        End Property

        Private mAnalQ5 As String = String.Empty
        Public ReadOnly Property AnalQ4() As String
            Get
                Return mAnalQ4
            End Get
        End Property

        Private mAnalQ4 As String = String.Empty
        Public ReadOnly Property AnalQ3() As String
            Get
                Return mAnalQ3
            End Get
        End Property

        Private mAnalQ3 As String = String.Empty
        Public ReadOnly Property AnalQ2() As String
            Get
                Return mAnalQ2
            End Get
        End Property

        Private mAnalQ2 As String = String.Empty
        Public ReadOnly Property AnalQ1() As String
            Get
                Return mAnalQ1
            End Get
        End Property

        Private mAnalQ1 As String = String.Empty
        ''' <summary>
        ''' QdId is the identity value handed to the CSLA base class.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return mQdId
        End Function

        ''' <summary>So sánh giá trị định danh này với giá trị đã nhập vào
        ''' </summary>
        ''' <param name="ID">Giá trị đã nhập đã nhập vào để so sánh</param>
        Public Function CompareTo(ByVal ID As Object) As Integer
            ' ID must not be Nothing; it is compared through its ToString against QdId.
            If mQdId < ID.ToString Then Return -1
            If mQdId > ID.ToString Then Return 1
            Return 0
        End Function

        ''' <summary>
        ''' Luôn luôn gọi invalidcache() sau khi update DB lookup được thực hiện. 29.07.2010
        ''' </summary>
        Public Sub InvalidateCache() Implements IInfo.InvalidateCache
            QDInfoList.InvalidateCache()
        End Sub

        Public Sub MarkingShared(ByVal share As Boolean)
            Try
                ' SHARED is written as 1 or 0 for the current BE code only, with quotes in QD_ID
                ' doubled. The update neither changes mShare nor clears the cached list; call
                ' InvalidateCache so later reads see it.
                Dim sql = <Script>
                              <![CDATA[
                                  UPDATE velvatix_QD SET SHARED=]]><%= If(share, 1, 0) %><![CDATA[ WHERE DTB=']]><%= velvatix.Helper.Context.velvatixContext.CurrentBECode %><![CDATA[' AND QD_ID=']]><%= If(mQdId, String.Empty).Replace("'", "''") %><![CDATA['
                              ]]>
                          </Script>.Value.Trim
                ' Errors are logged and then passed on to the caller.
                SQLCommander.RunInsertUpdate(sql, "")
            Catch ex As Exception
                TextLogger.Log(ex)
                Throw
            End Try
        End Sub

#End Region

#Region " Factory Methods "
        ''' <summary>Generate an empty instance of QDInfo with the given code.
        ''' </summary>
        ''' <param name="Code"></param>
        Friend Shared Function EmptyQDInfo(ByVal Code As String) As QDinfo
            ' Only the code is set; Description, Owner, DAG and the AnalQ fields stay empty and
            ' Share is False.
            Dim tmp As New QDinfo
            tmp.mQdId = Code
            Return tmp
        End Function

        Friend Shared Function GetQDinfo(ByVal dr As SafeDataReader) As QDinfo
            Return New QDinfo(dr)
        End Function


#End Region

#Region " Constructor "

        Private Sub New()
        End Sub
        Private Sub New(ByVal dr As SafeDataReader)
            Fetch(dr)
        End Sub
#End Region

#Region " Data Access Method "

        Private Sub Fetch(ByVal dr As SafeDataReader)
            FetchObject(dr)

        End Sub

        Private Sub FetchObject(ByVal dr As SafeDataReader)
            ' QD_ID and DESCRIPTN are trimmed here, so lookups match on the trimmed code.
            Me.mQdId = dr.GetString("QD_ID").Trim
            Me.mDescriptn = dr.GetString("DESCRIPTN").Trim
            ' OWNER is not trimmed before splitting because the split depends on character
            ' positions.
            Dim _owner_dag As String = dr.GetString("OWNER")
            ' The owner code is the leading run of up to 5 letters or digits, e.g. "ABC  SYSTM"
            ' gives "ABC".
            mOwner = Regex.Match(_owner_dag, "^[A-Za-z0-9]{0,5}").Value.Trim
            ' The DAG is whatever follows the first 5 characters, e.g. "ABC  SYSTM" gives "SYSTM";
            ' a value shorter than 5 characters gives an empty DAG.
            mDag = Regex.Match(_owner_dag, "(?<=^[A-Za-z0-9\s]{5}).*").Value.Trim
            Me.mShare = dr.GetBoolean("SHARED")
            Me.mAnalQ0 = dr.GetString("ANAL_Q0").Trim
            Me.mAnalQ9 = dr.GetString("ANAL_Q9").Trim
            Me.mAnalQ8 = dr.GetString("ANAL_Q8").Trim
            Me.mAnalQ7 = dr.GetString("ANAL_Q7").Trim
            Me.mAnalQ6 = dr.GetString("ANAL_Q6").Trim
            Me.mAnalQ5 = dr.GetString("ANAL_Q5").Trim
            Me.mAnalQ4 = dr.GetString("ANAL_Q4").Trim
            Me.mAnalQ3 = dr.GetString("ANAL_Q3").Trim
            Me.mAnalQ2 = dr.GetString("ANAL_Q2").Trim
            Me.mAnalQ1 = dr.GetString("ANAL_Q1").Trim
        End Sub

#End Region

    End Class

    ''' <summary>
    ''' QDs (Query Definitions) List.
    ''' </summary>
    <Serializable()> _
    Public Class QDInfoList
        Inherits ReadOnlyListBase(Of QDInfoList, QDinfo)


#Region "String, Const, Enum"
        Private Const STR_QD As String = "QD"
#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' Writes a QDs root holding one element per code, in the order given. An empty QDCodes
        ''' still writes a file with an empty root, and an existing file is overwritten.
        ''' </summary>
        Public Shared Sub TransferOut(ByVal QDCodes As IEnumerable(Of String), ByVal XFileName As String)

            Dim newdoc As XDocument = New XDocument(New XDeclaration("1.0", "UTF-8", "yes"))
            newdoc.Add(<QDs></QDs>)
            For Each i In QDCodes
                Dim qd = SQLBuilder.QD.GetQD(i)
                Dim xe = qd.ToXElement
                newdoc.Root.Add(xe)
            Next
            newdoc.Save(XFileName)

        End Sub

        Private Sub New()
            ' Every instance, including those created by the data portal, overwrites the shared
            ' _DTB with the current BE code, dropping the cached list when the code differs.
            If Not _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode Then _list = Nothing
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
            ' require use of factory methods
        End Sub

        Public Shared Function EmptyQDInfoList() As QDInfoList
            Return New QDInfoList
        End Function
        ''' <summary>
        ''' One cached list per application domain, holding a single BE code at a time.
        ''' </summary>
        Private Shared _list As QDInfoList
        Private Shared _DTB As String = String.Empty
        Private Shared _User As String = String.Empty

        Public Shared Function GetQDInfoList() As QDInfoList
            ' Reloads only when nothing is cached or the BE code or user changed. Rows are filtered for
            ' the user current at load time, so a change of user also reloads.
            If _list Is Nothing OrElse
               Not _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode OrElse
               Not _User = velvatix.Helper.Context.velvatixContext.CurrentUserCode Then
                _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
                _User = velvatix.Helper.Context.velvatixContext.CurrentUserCode

                Dim sqlText = <script><![CDATA[SELECT * FROM velvatix_QD WHERE DTB=']]><%= _DTB %><![CDATA[']]></script>.Value

                _list = GetQDInfoList_ByScript(sqlText)
            End If
            Return _list
            ' lưu ý là ở đây cơ chế làm rỗng cache hơi khác so các class lookup khác
        End Function

        Public Shared Function GetQDInfoList_Users() As QDInfoList
            ' The five underscores are single-character wildcards for the owner part, so this
            ' selects rows whose DAG part is SYSTM. The result is never cached; every call queries
            ' the database.
            Dim sqlText = <script><![CDATA[SELECT * FROM velvatix_QD WHERE [DTB]=']]><%= velvatix.Helper.Context.velvatixContext.CurrentBECode %><![CDATA[' AND [OWNER] like '_____SYSTM' ORDER BY [DESCRIPTN]]]></script>.Value

            ' _isSYSTM makes ExecuteFetch keep only SYSTM rows, even after the SQL filter.
            Dim _criteria As New QDInfoList.FilterCriteria(sqlText) With {._isSYSTM = True}
            Return DataPortal.Fetch(Of QDInfoList)(_criteria)

        End Function

        Private Shared Function GetQDInfoList_ByScript(ByVal sqlText As String) As QDInfoList
            Dim criteria = New QDInfoList.FilterCriteria(sqlText)
            Return DataPortal.Fetch(Of QDInfoList)(criteria)
        End Function
        ''' <summary>
        ''' Luôn luôn gọi invalidcache() sau khi update DB lookup được thực hiện. 29.07.2010
        ''' </summary>
        Public Shared Sub InvalidateCache()
            ' The next GetQDInfoList call reloads from the database.
            _list = Nothing
        End Sub    '// cơ chế làm rỗng cache hơi khác so các class lookup khác

        ''' <summary>Trả về object QDInfo khớp với QDCode được truyền vào.
        ''' </summary>
        ''' <param name="QDCode"></param>
        ''' <returns>Trả về object QDInfo khớp với QDCode được truyền vào, nếu không có trả về Empty QDInfo (trả về object QDInfo khớp với QDCode được truyền vào)</returns>
        Public Shared Function GetQDInfo(ByVal QDCode As String) As QDinfo
            ' Never returns Nothing; an unknown code yields a placeholder from EmptyQDInfo that
            ' carries only that code.
            Dim RetInfo As QDinfo = QDinfo.EmptyQDInfo(QDCode)
            ContainsCode(QDCode, RetInfo)
            Return RetInfo
        End Function

        ''' <summary> Tìm trong Cache trên Server. Mỗi BECode có một cache.
        ''' Trả về nguyên dạng KHÔNG format với các khoảng trống, tìm chính xác kể cả khoảng trống nêu có.
        ''' Trả về rỗng nếu không tìm thấy. Cú pháp gọn hơn để lấy giá trị của GetQDInfo
        ''' </summary>
        ''' <param name="QDCode"></param>
        Public Shared Function GetDescription(ByVal QDCode As String) As String
            ' IIf evaluates both branches, so GetQDInfo runs twice. The Nothing test never holds,
            ' and an unknown code yields the placeholder's Description.
            Return IIf(GetQDInfo(QDCode) Is Nothing, String.Empty, GetQDInfo(QDCode).Description)
        End Function
        ''' <summary>
        ''' Tìm trong Cache trên Server. Mỗi BECode có một cache. Chỉ nạp khi không có trong Cache trên Server... nên cần highly likely tìm đúng.
        ''' </summary>
        ''' <param name="Code">Code cần tìm</param>
        ''' <param name="RetInfo">object QDInfo khớp với Code được truyền vào, Nếu không có trả về Nothing (trả về object QDInfo khớp với Code được truyền vào)</param>
        ''' <returns>True nếu tìm thấy, False nếu không tìm thấy</returns>
        ''' <remarks>Cú pháp rúm ró. GetQDinfo tiện lợi hơn về cú pháp</remarks>
        Public Shared Function ContainsCode(ByVal Code As String,
                                            Optional ByRef RetInfo As QDinfo = Nothing) As Boolean

            ' Going through GetQDInfoList may reload the cache first.
            For Each ListInfo As QDinfo In GetQDInfoList()
                ' Code is used as given, with no trimming, while QdId was trimmed at fetch; padded
                ' codes do not match.
                If ListInfo.ToString = Code Then
                    ' RetInfo is left untouched when no match is found.
                    RetInfo = ListInfo

                    Return True
                End If
            Next

            Return False

        End Function
        ''' <summary>Validation Rule: Rule checking value must exist in QDInfo LookUp
        ''' </summary>
        ''' <param name="Target"></param>
        ''' <param name="e"></param>
        Public Shared Function ContainsCode(ByVal Target As Object,
                                        ByVal e As Validation.RuleArgs) As Boolean
            ' The late-bound read of the property named by e.PropertyName, and its conversion to
            ' String, rely on this file not using Option Strict On.
            Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)

            If QDInfoList.ContainsCode(Code) Then
                Return True
            Else
                ' The rule fails with the NOSUCHITEM message filled with the QD resource name and
                ' the code.
                e.Description =
                    String.Format(SatResourceProxy.ResStr("NOSUCHITEM"),
                                  SatResourceProxy.ResStr(STR_QD),
                                  Code)
            End If

            Return False
        End Function

#End Region

#Region " Data Access Portal "
        ''' <summary>
        ''' Criteria.
        ''' </summary>
        <Serializable()>
        Private Class FilterCriteria
            Friend _sqlText As String = String.Empty
            Friend _isSYSTM As Boolean = False
            Public Sub New(ByVal sqlText As String)
                _sqlText = sqlText
            End Sub
        End Class

        ''' <summary>
        ''' Loads QDInfoList.
        ''' </summary>
        Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
            ' The list is writable and silent only while rows are added, and is made read-only
            ' again afterwards.
            RaiseListChangedEvents = False
            IsReadOnly = False
            Using sqlConnection As New SqlConnection(Database.LanletecConnection)
                sqlConnection.Open()
                ExecuteFetch(sqlConnection, criteria)
            End Using
            IsReadOnly = True
            RaiseListChangedEvents = True
        End Sub

        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)
            Using sqlCommand As SqlCommand = cn.CreateCommand
                sqlCommand.CommandType = CommandType.Text
                sqlCommand.CommandText = criteria._sqlText

                Using dr As New SafeDataReader(sqlCommand.ExecuteReader)
                    While dr.Read

                        Dim info As QDinfo = QDinfo.GetQDinfo(dr)
                        ' A row is visible if it is shared, owned by the current user, or the user
                        ' is VELVATIX. The DAG test below applies on top of that.
                        If info.Share OrElse
                            info.Owner = velvatix.Helper.Context.velvatixContext.CurrentUserCode OrElse
                            velvatix.Helper.Context.velvatixContext.CurrentUserCode = "VELVATIX" Then
                            If criteria._isSYSTM = True Then
                                ' only system qd
                                If info.DAG = "SYSTM" Then Add(info)
                            Else
                                ' user logged can not view system qd
                                If velvatix.Security.DAG.CanAccess(info.DAG) Then Add(info)
                            End If
                        End If

                    End While
                End Using
            End Using
        End Sub

#End Region

    End Class

End Namespace
