' Holds the read-only journal-type records and the shared list that caches them per current BE
' code. The list loads all rows through the CSLA data portal, and each row becomes a JSInfo. A
' JSInfo takes its key from KEY_FIELDS and all other values from the packed PSM_DATA column,
' decoded through the SCHEMAJS schema. Lookups, validation rules, XML export and XSL reports all
' read from the cached list. The cache is rebuilt only when it is cleared or when the current BE
' code changes.
Imports System.ComponentModel
Imports System.Collections.Generic
Imports System.Text
Imports System.Xml
Imports System.Xml.XPath
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Config
Imports Csla.Data
Imports Helper.Data
Imports velvatix.Helper
Imports QDBO
Imports PSM.DGM
Imports System.Xml.Xsl
Imports System.IO



''' <summary>
''' One journal type. Code and JournalType return the same key, and Description and JournalName
''' return the same name.
''' </summary>
<Serializable()> _
Public Class JSInfo
    Inherits ReadOnlyBase(Of JSInfo)

#Region "Business Methods"

    Private _journalType As String = String.Empty
    Private _lookup As String = String.Empty
    Private _updated As String = String.Empty
    Private _journalName As String = String.Empty
    Private _journalPresetCode As String = String.Empty
    Private _t0 As String = String.Empty
    Private _t1 As String = String.Empty
    Private _t2 As String = String.Empty
    Private _t3 As String = String.Empty
    Private _t4 As String = String.Empty
    Private _t5 As String = String.Empty
    Private _t6 As String = String.Empty
    Private _t7 As String = String.Empty
    Private _t8 As String = String.Empty
    Private _t9 As String = String.Empty
    Private _reversal As String = String.Empty
    Private _sequenceCode As String = String.Empty
    Private _dag As String = String.Empty
    Private _reportDefinition As String = String.Empty
    Private _mvmntType As String = String.Empty
    Private _dueDateLimit As Integer

    Private _glInterface As String = String.Empty

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property JournalType() As String
        Get
            Return _journalType
        End Get
    End Property

    Public ReadOnly Property Code() As String
        Get
            Return _journalType
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return _lookup
        End Get
    End Property

    Public ReadOnly Property Updated() As String
        Get
            Return _updated
        End Get
    End Property

    Public ReadOnly Property JournalName() As String
        Get
            Return _journalName
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _journalName
        End Get
    End Property
    Public ReadOnly Property JournalPresetCode() As String
        Get
            Return _journalPresetCode
        End Get
    End Property

    Public ReadOnly Property T0() As String
        Get
            Return _t0
        End Get
    End Property

    Public ReadOnly Property T1() As String
        Get
            Return _t1
        End Get
    End Property

    Public ReadOnly Property T2() As String
        Get
            Return _t2
        End Get
    End Property

    Public ReadOnly Property T3() As String
        Get
            Return _t3
        End Get
    End Property

    Public ReadOnly Property T4() As String
        Get
            Return _t4
        End Get
    End Property

    Public ReadOnly Property T5() As String
        Get
            Return _t5
        End Get
    End Property

    Public ReadOnly Property T6() As String
        Get
            Return _t6
        End Get
    End Property

    Public ReadOnly Property T7() As String
        Get
            Return _t7
        End Get
    End Property

    Public ReadOnly Property T8() As String
        Get
            Return _t8
        End Get
    End Property

    Public ReadOnly Property T9() As String
        Get
            Return _t9
        End Get
    End Property

    Public ReadOnly Property Reversal() As Boolean
        Get
            ' Reads as True only when the stored value, trimmed and upper-cased, equals "Y". For
            ' example, "y " gives True, while "N", blank or Nothing (turned into an empty string
            ' by Nz) give False.
            Return IIf(Nz(_reversal, String.Empty).Trim.ToUpper = "Y", True, False)
        End Get
    End Property

    Public ReadOnly Property SequenceCode() As String
        Get
            Return _sequenceCode
        End Get
    End Property

    Public ReadOnly Property Dag() As String
        Get
            Return _dag
        End Get
    End Property

    Public ReadOnly Property ReportDefinition() As String
        Get
            Return _reportDefinition
        End Get
    End Property

    Public ReadOnly Property MvmntType() As String
        Get
            Return _mvmntType
        End Get
    End Property

    Public ReadOnly Property DueDateLimit() As Integer
        Get
            Return _dueDateLimit
        End Get

    End Property

    Public ReadOnly Property GlInterface() As String
        Get
            Return _glInterface
        End Get
    End Property


    ''' <summary>
    ''' CSLA uses this value as the object's identity, so two infos with the same journal type count
    ''' as the same object.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _journalType
    End Function

    ''' <summary>
    ''' Compares the key with VB string operators, so the result follows the project's Option
    ''' Compare setting. For example, "GL" compared with "PJ" returns -1.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal ID As String) As Integer

        If _journalType < ID Then
            Return -1
        ElseIf _journalType > ID Then
            Return 1
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Looks the code up in SQNInfoList on every read. Nothing is cached on this object.
    ''' </summary>
    Public ReadOnly Property SequenceInfo() As SQNInfo
        Get
            Return SQNInfoList.GetSQInfoByCode(Me._sequenceCode)
        End Get
    End Property

    ''' <summary>
    ''' Checks whether any of the ten T slots equals the category, stopping at the first match. The
    ''' "SYSTM" type never needs one. An empty category matches any slot that holds an empty string.
    ''' </summary>
    Public Function NeedT(ByVal TCategory As String) As Boolean

        If _journalType = "SYSTM" Then Return False

        If T0 = TCategory Then Return True

        If T1 = TCategory Then Return True

        If T2 = TCategory Then Return True

        If T3 = TCategory Then Return True

        If T4 = TCategory Then Return True

        If T5 = TCategory Then Return True

        If T6 = TCategory Then Return True

        If T7 = TCategory Then Return True

        If T8 = TCategory Then Return True

        If T9 = TCategory Then Return True

        Return False

    End Function

#End Region

#Region "Factory Methods"

    ''' <summary>
    ''' The only way to build an info from a data row. The list's ExecuteFetch calls it once per
    ''' row.
    ''' </summary>
    Friend Shared Function GetJSInfo(ByVal dr As SafeDataReader) As JSInfo

        Return New JSInfo(dr)

    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    ''' <summary>
    ''' Used for the placeholder returned when a lookup fails. Its name is the localized "EMPTY"
    ''' text and all other fields stay empty.
    ''' </summary>
    Private Sub New()
        ' require use of factory methods
        _journalName = SatResourceProxy.ResStr("EMPTY")
    End Sub

    Friend Shared Function EmptyJSInfo() As JSInfo
        Return New JSInfo
    End Function

#End Region

#Region "Data Access"

    Private Sub Fetch(ByVal dr As SafeDataReader)

        FetchObject(dr)

    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)

        ' The key column is trimmed and then also passed through the SCHEMAJS schema, like the
        ' values taken from PSM_DATA.
        _journalType = dr.GetString("KEY_FIELDS").Trim
        _journalType = TableSchema.GetSubData("SCHEMAJS", "_journalType", _journalType)

        _lookup = dr.GetString("LOOKUP").Trim
        _updated = dr.GetString("UPDATED").Trim


        '  ******************************************
        '  Implementation of DataSchema = SCHEMAJS
        '  ******************************************

        Dim PSM_Data As String = dr.GetString("PSM_DATA")
        _journalName = TableSchema.GetSubData("SCHEMAJS", "_journalName", PSM_Data)
        _journalPresetCode = TableSchema.GetSubData("SCHEMAJS", "_journalPresetCode", PSM_Data)
        _t0 = TableSchema.GetSubData("SCHEMAJS", "_T0", PSM_Data)
        _t1 = TableSchema.GetSubData("SCHEMAJS", "_T1", PSM_Data)
        _t2 = TableSchema.GetSubData("SCHEMAJS", "_T2", PSM_Data)
        _t3 = TableSchema.GetSubData("SCHEMAJS", "_T3", PSM_Data)
        _t4 = TableSchema.GetSubData("SCHEMAJS", "_T4", PSM_Data)
        _t5 = TableSchema.GetSubData("SCHEMAJS", "_T5", PSM_Data)
        _t6 = TableSchema.GetSubData("SCHEMAJS", "_T6", PSM_Data)
        _t7 = TableSchema.GetSubData("SCHEMAJS", "_T7", PSM_Data)
        _t8 = TableSchema.GetSubData("SCHEMAJS", "_T8", PSM_Data)
        _t9 = TableSchema.GetSubData("SCHEMAJS", "_T9", PSM_Data)
        _reversal = TableSchema.GetSubData("SCHEMAJS", "_reversal", PSM_Data)
        _sequenceCode = TableSchema.GetSubData("SCHEMAJS", "_sequenceCode", PSM_Data)

        _dag = TableSchema.GetSubData("SCHEMAJS", "_dag", PSM_Data)
        _reportDefinition = TableSchema.GetSubData("SCHEMAJS", "_reportDefinition", PSM_Data)
        _mvmntType = TableSchema.GetSubData("SCHEMAJS", "_mvmntType", PSM_Data)
        _glInterface = TableSchema.GetSubData("SCHEMAJS", "_glInterface", PSM_Data)
        ' The decoded text is converted with ToInteger, so the limit is held as a number rather
        ' than a string.
        _dueDateLimit = TableSchema.GetSubData("SCHEMAJS", "_dueDateLimit", PSM_Data).ToInteger

    End Sub

#End Region

End Class

''' <summary>
''' A read-only list of all journal types, held in a shared cache together with the BE code it was
''' loaded for.
''' </summary>
<Serializable()> _
Public Class JSInfoList
    Inherits ReadOnlyListBase(Of JSInfoList, JSInfo)

#Region "Business Methods"

    ''' <summary>
    ''' The single cached list shared by every caller in the process, paired with the BE code in
    ''' _DTB.
    ''' </summary>
    Private Shared _list As JSInfoList
    Private Shared _DTB As String = String.Empty

    ''' <summary>
    ''' Exports every journal type whose string form falls between Code_From and Code_To, inclusive,
    ''' to an XML file and returns the row count. Bounds are compared as strings. For example, "A"
    ''' to "C" takes "B" and "BANK" but not "C1", because "C1" sorts after "C".
    ''' </summary>
    Public Shared Function TransferOut(ByVal Code_From As String, _
                                          ByVal Code_To As String, _
                                          ByVal FileName As String) _
                                          As Integer

        Dim dt As New DataTable(GetType(JS).ToString)
        Dim oaAdapter As New ObjectAdapter

        For Each info As JSInfo In GetJSInfoList()
            If info.ToString >= Code_From And _
                info.ToString <= Code_To Then
                ' Each match is reloaded as a full JS business object, and the ObjectAdapter turns
                ' its public properties into columns.
                oaAdapter.Fill(dt, JS.GetBO(info.ToString))
            End If
        Next

        ' Removes the CSLA state properties so that only business data is written. If one of these
        ' columns is missing, the removals stop there and no error is raised.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try

        dt.WriteXml(FileName)

        Return dt.Rows.Count

    End Function


    ''' <summary>
    ''' Builds the same range of JS objects as TransferOut and writes an XSL-transformed report to
    ''' FileName.
    ''' </summary>
    Public Shared Sub Report(ByVal Code_From As String, _
                             ByVal Code_To As String, _
                             ByVal FileName As String, _
                             ByVal XslFileName As String)


        Dim cmplTransform As New XslCompiledTransform()
        ' The stylesheet is loaded first, so a bad XSL file fails with the localized "InvalidXSL"
        ' message before any data is read.
        Try
            cmplTransform.Load(XslFileName)
        Catch ex As Exception
            Throw New Exception(SatResourceProxy.ResStr("InvalidXSL"))
        End Try

        ' The dataset name becomes the root element of the XML given to the stylesheet, so the XSL
        ' must match "DocumentElement".
        Dim ds As New DataSet("DocumentElement")
        Dim jsList As JSInfoList = GetJSInfoList()
        Dim oaAdapter As New ObjectAdapter

        For Each info As JSInfo In GetJSInfoList()
            If info.Code >= Code_From And _
                info.Code <= Code_To Then
                oaAdapter.Fill(ds, GetType(JS).ToString, JS.GetBO(info.Code))
            End If
        Next

        Try
            ds.Tables(0).Columns.Remove("IsNew")
            ds.Tables(0).Columns.Remove("IsValid")
            ds.Tables(0).Columns.Remove("IsSavable")
            ds.Tables(0).Columns.Remove("IsDeleted")
            ds.Tables(0).Columns.Remove("IsDirty")
            ds.Tables(0).Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try

        ' XmlDataDocument exposes the dataset as XML that the transform can navigate. The Using
        ' block closes the output file even if the transform throws.
        Dim xmlDoc As New XmlDataDocument(ds)

        Using sw As StreamWriter = File.CreateText(FileName)
            cmplTransform.Transform(CType(xmlDoc, IXPathNavigable), Nothing, sw)
        End Using

    End Sub

#End Region

#Region "Factory Methods"

    ''' <summary>
    ''' The data portal calls this when it creates the list during a fetch, so _DTB is set to the BE
    ''' code being loaded.
    ''' </summary>
    Private Sub New()
        'require use of the factory methods
        _DTB = Context.velvatixContext.CurrentBECode
    End Sub

    ''' <summary>
    ''' Reloads when nothing is cached or when the current BE code differs from the one cached. For
    ''' example, after switching from BE "A" to "B", the next call fetches B's journal types and
    ''' replaces the shared list.
    ''' </summary>
    Public Shared Function GetJSInfoList() As JSInfoList
        If _list Is Nothing OrElse
        _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of JSInfoList)(New FilterCriteria)
        End If
        Return _list
    End Function

    Public Shared Function GetFilteredJSInfoList() As FilteredBindingList(Of JSInfo)
        Dim list As FilteredBindingList(Of JSInfo) = New FilteredBindingList(Of JSInfo)(GetJSInfoList)

        Return list
    End Function

    ''' <summary>
    ''' Clears only the list, so the next GetJSInfoList call fetches again even if the BE code has
    ''' not changed.
    ''' </summary>
    Public Shared Sub InvalidateCache()
        ' called to reload list data
        _list = Nothing
    End Sub

    ''' <summary>
    ''' Starts from the empty placeholder, so a code that is not found returns an info whose
    ''' Description is the localized "EMPTY" text.
    ''' </summary>
    Public Shared Function GetJSInfo(ByVal JSCode As String) As JSInfo
        Dim info As JSInfo = JSInfo.EmptyJSInfo
        ContainsCode(JSCode, info)
        Return info
    End Function

    Public Shared Function GetDescription(ByVal JSCode As String) As String
        Return IIf(GetJSInfo(JSCode) Is Nothing, _
            String.Empty, _
            GetJSInfo(JSCode).Description)
    End Function

#End Region

#Region "Validation"

    ''' <summary>
    ''' Linear search by string form. On the first match it stores the item in RetInfo and returns
    ''' True. Otherwise it falls through to the function's default value, False, and leaves RetInfo
    ''' unchanged.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Code As String, Optional ByRef RetInfo As JSInfo = Nothing) As Boolean

        For Each info As JSInfo In GetJSInfoList()
            If info.ToString() = Code Then
                RetInfo = info
                Return True
            End If
        Next

    End Function

    ''' <summary>
    ''' A CSLA validation rule. It reads the named property from the target by late binding and
    ''' accepts "SYSTM" without looking in the list.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) _
        As Boolean

        Dim Code As String = CallByName(Target, e.PropertyName, CallType.Get)
        If Code.Equals("SYSTM") Then Return True
        If ContainsCode(Code) Then Return True
        ' Fills the broken-rule text from the "NOSUCHITEM" format string, using the localized "JS"
        ' label and the rejected code.
        e.Description = String.Format(SatResourceProxy.ResStr("NOSUCHITEM"), SatResourceProxy.ResStr("JS"), Code)
        Return False

    End Function

#End Region

#Region "Data Access"

    <Serializable()> _
    Private Class FilterCriteria
    End Class

    ''' <summary>
    ''' List-changed events are turned off and the list is unlocked while rows are added, then both
    ''' are restored so that callers receive a read-only list. The Using block closes the connection
    ''' whether or not the fetch succeeds.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        Me.RaiseListChangedEvents = False
        Me.IsReadOnly = False
        Using cn As New SqlConnection(velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using
        Me.IsReadOnly = True
        Me.RaiseListChangedEvents = True

    End Sub

    Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

        Using cm As SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            ' The SQL text is supplied by QDFactory. Each row it returns is read with KEY_FIELDS,
            ' LOOKUP, UPDATED and PSM_DATA.
            cm.CommandText = QDFactory.GlobalParameters.GetJSs()

            Using dr As New SafeDataReader(cm.ExecuteReader)
                While dr.Read
                    Dim item As JSInfo = JSInfo.GetJSInfo(dr)
                    Me.Add(item)
                End While
            End Using

        End Using

    End Sub

#End Region

End Class
