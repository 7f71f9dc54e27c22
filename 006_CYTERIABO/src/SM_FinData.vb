' Holds one student's outstanding-balance snapshot, keyed by line number and school, in a
' per-business-entity table whose name is built as psmSTMOV + CurrentBECode + _FIN. NewSM_FinData
' sets the student code and calls FillOutStandingBalance, which sums ledger rows into an XML
' string (_finData) and a text message (_msg). The data-portal methods then load, save or delete
' that row. Saving always goes through one insert-or-update stored procedure. The key text
' "lineNo:schoolID" is shared by GetIdValue and CompareTo.
Imports Csla
Imports Csla.Data
Imports System.Data.SqlClient
Imports Csla.Validation
Imports System.Xml.Linq
Imports System.ComponentModel
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.BO

<Serializable()> _
Public Class SM_FinData
    Inherits BusinessBase(Of SM_FinData)

#Region " Static Methods "
    ''' <summary>
    ''' Builds the SQL text by concatenating the pieces through XElement.Value. For lineNo 5 and
    ''' schoolID "O'K" it yields "... WHERE [LINE_NO] = 5 AND [SchoolID] = 'O''K'". It returns True
    ''' when the count is at least one.
    ''' </summary>
    Shared Function Exists(ByVal lineNo As Integer, ByVal schoolID As String) As Boolean
        Dim stSQL As String = New XElement("Script", "SELECT count(*) FROM psmSTMOV", velvatixContext.CurrentBECode, "_FIN " & vbLf & _
                          "                          WHERE [LINE_NO] = ", lineNo, " AND [SchoolID] = '", SqlText(schoolID), "'").Value
        Return SQLCommander.GetScalarInteger(stSQL, "") > 0
    End Function

    ''' <summary>
    ''' Treats Nothing as empty and doubles each single quote, so the value can sit inside a quoted
    ''' SQL literal.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return If(value, String.Empty).Replace("'", "''")
    End Function
#End Region
#Region " Private "
    Private _stCode As String = String.Empty
    ''' <summary>
    ''' Captures the business-entity code when the object is constructed; ExecuteFetch reads the
    ''' table named from this captured code.
    ''' </summary>
    Private _DTB As String = String.Empty
    Public Function GetStudentDesc() As String
        Return String.Format("{0} - {1}", _stCode, STInfoList.GetDescription(_stCode))
    End Function

    ''' <summary>
    ''' Does nothing without a student code. It negates and sums AMOUNT and OTHER_AMT per ANAL_T8
    ''' for account 131 of the current school, skips groups whose sums are both zero, and excludes
    ''' rows whose ALLOCATION is the single character A, C, P or comma. It writes the fields
    ''' directly, bypassing PropertyHasChanged.
    ''' </summary>
    Private Sub FillOutStandingBalance()
        If String.IsNullOrEmpty(_stCode) Then Return
        Dim stSQL As String = New XElement("script", vbLf & "SELECT SUM(- AMOUNT) AS AMOUNT, SUM(- OTHER_AMT) AS OTHER_AMT, ANAL_T8 FROM SAHFLDG", velvatixContext.CurrentBECode, _
                        vbLf & "                        WHERE  ACCNT_CODE = '131' AND [ANAL_T0] = '", SqlText(psmContext.SchoolID), "' AND  ANAL_T6 = '", SqlText(Stcode), "' AND NOT [ALLOCATION] LIKE '[A,C,P]' " & vbLf & _
                        "GROUP BY ANAL_T8" & vbLf & _
                        "HAVING      (SUM(- AMOUNT) <> 0) OR (SUM(- OTHER_AMT) <> 0)" & vbLf & _
                        "                      ").Value
        Dim tb As DataTable = SQLCommander.Extract(stSQL, "")
        If Not tb Is Nothing AndAlso tb.Rows.Count > 0 Then
            ' Builds one row element per group under an SB root. GetXMLFinData parses this layout
            ' back.
            Dim xEL As XElement = New XElement("SB", From r In tb.Rows Select <row ANAL_T8=<%= r("ANAL_T8") %> AMOUNT=<%= r("AMOUNT") %> OTHER_AMT=<%= r("OTHER_AMT") %>/>)
            _finData = xEL.ToString
            For Each r In tb.Rows
                ' Appends one formatted line per group, so the message grows with each call rather
                ' than being replaced.
                _msg += String.Format("Công nợ {0} còn {1}{2}", r("ANAL_T8").ToString, CDec(r("AMOUNT")).ToFinancialAmountWithDC, vbCrLf)
            Next
        End If
    End Sub
    ''' <summary>
    ''' True only when neither a balance XML nor a message was produced, e.g. when the ledger query
    ''' returned no rows.
    ''' </summary>
    Friend Function isEmpty() As Boolean
        Return String.IsNullOrEmpty(_finData) AndAlso String.IsNullOrEmpty(_msg)
    End Function
    ''' <summary>
    ''' Marks the object dirty so the next save runs the stored procedure under the copied key even
    ''' if nothing else changed.
    ''' </summary>
    Friend Sub CloneIDFromSM(ByVal pSM As SM)
        _lineNo = pSM.LineNo
        _schoolID = pSM.SchoolID
        MarkDirty()
    End Sub
    ''' <summary>
    ''' Returns an empty SB element both when no data is stored and when the stored text is not
    ''' well-formed XML.
    ''' </summary>
    Public Function GetXMLFinData() As XElement
        Try
            If Not String.IsNullOrEmpty(_finData) Then Return XElement.Parse(_finData)
            Return New XElement("SB", "")
        Catch ex As Exception
            Return New XElement("SB", "")
        End Try
    End Function
#End Region

#Region " Properties and Methods "

    Private _lineNo As Integer = 0
    <DataObjectField(True, False)> _
    Public ReadOnly Property LineNo() As Integer
        Get
            Return _lineNo
        End Get
    End Property

    Private _schoolID As String = String.Empty
    <DataObjectField(True, False)> _
    Public ReadOnly Property SchoolID() As String
        Get
            Return _schoolID
        End Get
    End Property

    Public Property Stcode() As String
        Get
            Return _stCode
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _stCode.Equals(value) Then
                _stCode = value
                PropertyHasChanged("Stcode")
            End If
        End Set
    End Property

    Private _finData As String = String.Empty
    Public ReadOnly Property FinData() As String
        Get
            Return _finData
        End Get
    End Property

    Private _msg As String = String.Empty
    Public Property Msg() As String
        Get
            Return _msg
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _msg.Equals(value) Then
                _msg = value
                PropertyHasChanged("Msg")
            End If
        End Set
    End Property


    ''' <summary> 
    ''' Returns key.
    ''' </summary> 
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}", _lineNo, _schoolID)
    End Function
    Public Overloads Function CompareTo(ByVal ID As String) As Integer
        If String.Format("{0}:{1}", _lineNo, _schoolID) < ID Then
            Return -1
        ElseIf String.Format("{0}:{1}", _lineNo, _schoolID) > ID Then
            Return +1
        Else
            Return 0
        End If
    End Function
#End Region

#Region " Factory Methods "

    Public Shared Function NewSM_FinData(ByVal pStCode As String) As SM_FinData
        Dim tmp As SM_FinData = DataPortal.Create(Of SM_FinData)(New Criteria(0, psmContext.SchoolID))
        tmp._stCode = pStCode
        tmp.FillOutStandingBalance()
        Return tmp
    End Function
    Public Shared Function GetSM_FinData(ByVal lineNo As Integer, ByVal schoolID As String) As SM_FinData
        Return DataPortal.Fetch(Of SM_FinData)(New Criteria(lineNo, schoolID))
    End Function

    Public Shared Sub DeleteSM_FinData(ByVal lineNo As Integer, ByVal schoolID As String)
        DataPortal.Delete(New Criteria(lineNo, schoolID))
    End Sub

    ''' <summary>
    ''' Deep-copies this object, gives the copy the new key and marks it new, so saving it writes a
    ''' separate row.
    ''' </summary>
    Public Function CloneSM_FinData(ByVal lineNo As Integer, ByVal schoolID As String) As SM_FinData

        Dim objectToClone As SM_FinData = Clone()
        objectToClone._lineNo = lineNo
        objectToClone._schoolID = schoolID
        objectToClone.MarkNew()
        Return objectToClone

    End Function

    Private Sub New()
        ' require use of factory methods
        _DTB = velvatixContext.CurrentBECode
    End Sub

#End Region

#Region " Data Access "

    ''' <summary>
    ''' Serializable so it can travel through the data portal.
    ''' </summary>
    <Serializable()> _
    Private Class Criteria
        Public LineNo As Integer
        Public SchoolID As String
        Public Sub New(ByVal lineNo As Integer, ByVal schoolID As String)
            Me.LineNo = lineNo
            Me.SchoolID = schoolID
        End Sub
    End Class

    ''' <summary>
    ''' Runs on the client without a database call; it only sets the key.
    ''' </summary>
    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)

        _lineNo = criteria.LineNo
        _schoolID = criteria.SchoolID

    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using

    End Sub

    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            ' Uses the business-entity code captured at construction. Exists and ExecuteDelete use
            ' the context value at the time of the call instead.
            cm.CommandText = New XElement("Script", "SELECT * FROM psmSTMOV", _DTB, "_FIN WHERE [LINE_NO] = ", criteria.LineNo, " " & vbLf & _
                                 "                                 AND [SchoolID] = @SchoolID").Value
            cm.Parameters.AddWithValue("@SchoolID", If(criteria.SchoolID, String.Empty))
            Using dr As New SafeDataReader(cm.ExecuteReader)
                FetchObject(dr)
            End Using
        End Using

    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)

        ' Reads only the first row. SafeDataReader returns empty strings for null columns, so Trim
        ' is applied to non-null values.
        dr.Read()
        _lineNo = dr.GetInt32("LINE_NO")
        _schoolID = dr.GetString("SchoolID").Trim
        _stCode = dr.GetString("STCODE").Trim
        _finData = dr.GetString("FIN_DATA").Trim
        _msg = dr.GetString("MSG").Trim

    End Sub

    Protected Overrides Sub DataPortal_Insert()

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteInsert(cn)
        End Using

    End Sub
    Private Sub ExecuteInsert(ByVal cn As SqlConnection)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            ' The same stored procedure serves both new and existing rows, which is why
            ' DataPortal_Update reuses ExecuteInsert.
            cm.CommandText = "psm_STMOVREV_FIN_InsertUpdate"
            AddInsertParameters(cm)
            cm.ExecuteNonQuery()

        End Using

    End Sub
    Private Sub AddInsertParameters(ByVal cm As SqlCommand)

        cm.Parameters.AddWithValue("@LINE_NO", _lineNo)
        cm.Parameters.AddWithValue("@SchoolID", _schoolID)
        cm.Parameters.AddWithValue("@STCODE", _stCode)
        cm.Parameters.AddWithValue("@FIN_DATA", _finData)
        cm.Parameters.AddWithValue("@MSG", _msg)

    End Sub

    Protected Overrides Sub DataPortal_Update()

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ' A clean object opens the connection but sends nothing.
            If MyBase.IsDirty Then ExecuteInsert(cn)
        End Using

    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)

        Using cn As New SqlConnection(Database.LanletecConnection)
            cn.Open()
            ExecuteDelete(cn, criteria)
        End Using

    End Sub


    Private Sub ExecuteDelete(ByVal cn As SqlConnection, ByVal criteria As Criteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            ' Line number is concatenated into the text, while SchoolID goes in as a parameter,
            ' with Nothing sent as an empty string.
            cm.CommandText = New XElement("Script", "DELETE FROM psmSTMOV", velvatixContext.CurrentBECode, "_FIN " & vbLf & _
                          "                          WHERE [LINE_NO] = ", criteria.LineNo, " AND [SchoolID] = @SchoolID").Value
            cm.Parameters.AddWithValue("@SchoolID", If(criteria.SchoolID, String.Empty))
            cm.ExecuteNonQuery()
        End Using

    End Sub

#End Region

End Class
