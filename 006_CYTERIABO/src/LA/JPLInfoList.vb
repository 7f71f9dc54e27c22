Imports Csla
Imports velvatix.Helper

Namespace LA

''' <summary>
''' The journal preset lines (JP, table AJP) of the current business entity, cached once per
''' entity. The columns are those of velvatix_JP_Select, read at the SCHEMAJP positions.
''' </summary>
<Serializable()> _
Public Class JPLInfoList
    Inherits ReadOnlyListBase(Of JPLInfoList, JPLInfo)

    ''' <summary>
    ''' The entity code of the cached lines, shared with _list by all callers.
    ''' </summary>
    Private Shared _DTB As String = String.Empty
    Private Shared _list As JPLInfoList

    Private Sub New()
    End Sub

    Public Shared Function GetJPLInfoList() As JPLInfoList
        ' Reloads after InvalidateCache, or when the current business entity has changed.
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            ' The fetch reads the whole AJP table of the entity at once; the lookups below then
            ' filter this cache in memory.
            _list = DataPortal.Fetch(Of JPLInfoList)(New Criteria(_DTB))
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()
        ' The next GetJPLInfoList call goes back to the database.
        _list = Nothing
    End Sub

    ''' <summary>
    ''' The preset lines of one journal type (preset code), in the order they are stored.
    ''' </summary>
    Public Shared Function GetJPInfoListByJrnalType(ByVal jrnalType As String) As List(Of JPLInfo)
        ' A new list is built on every call by scanning the whole cache. The caller may change it
        ' without touching the cache.
        Dim l As New List(Of JPLInfo)
        For Each jpl As JPLInfo In GetJPLInfoList()
            ' A jrnalType of Nothing is treated as empty, and the argument is trimmed before the
            ' exact compare with each line's JrnalType.
            If jpl.JrnalType = StrUtilities.Nz(jrnalType, String.Empty).Trim Then l.Add(jpl)
        Next
        Return l
    End Function

    Public Shared Function ContainsCode(ByVal jrnalType As String, ByVal lineNo As String, ByRef RetInfo As JPLInfo) As Boolean
        Dim no As Integer
        ' The line number must parse as an integer after trimming: " 3 " becomes 3, but "" or "3a"
        ' returns False at once, and RetInfo is left unchanged.
        If Not Integer.TryParse(StrUtilities.Nz(lineNo, String.Empty).Trim, no) Then Return False
        For Each jpl As JPLInfo In GetJPInfoListByJrnalType(jrnalType)
            ' Only lines of the given journal type are searched, and the first line with that
            ' number wins.
            If jpl.LineNo = no Then
                RetInfo = jpl
                Return True
            End If
        Next
        Return False
    End Function

    ''' <summary>
    ''' The preset of one line. A line without a preset gets an empty one, whose ApplyPreset does
    ''' nothing.
    ''' </summary>
    Public Shared Function GetJPLInfo(ByVal jrnalType As String, ByVal lineNo As Integer) As JPLInfo
        Dim ret As JPLInfo = Nothing
        ' The integer goes through text so that the same parse as ContainsCode applies: 7 becomes
        ' "7" and parses back to 7.
        If ContainsCode(jrnalType, CStr(lineNo), ret) Then Return ret
        ' No error is raised for a missing line; the caller gets a preset tied to the journal
        ' type.
        Return JPLInfo.EmptyJPInfo(jrnalType)
    End Function

#Region " Data Access "

    <Serializable()> _
    Private Class Criteria
        Public _DTB As String = String.Empty
        Public Sub New(ByVal DTB As String)
            _DTB = DTB
        End Sub
    End Class

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Me.RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.Text
                ' Each column is a fixed-width slice of the packed record. For example, Amount is
                ' the 20 characters of SUN_DATA from position 156 to 175, and Line_No is
                ' characters 6 to 10 of KEY_FIELDS. Ordering by the whole KEY_FIELDS puts the
                ' lines of a type together in stored key order, and GetJPInfoListByJrnalType keeps
                ' that order.
                cm.CommandText = <Script>
SELECT SUBSTRING(KEY_FIELDS, 1, 5) AS JrnalType, SUBSTRING(KEY_FIELDS, 6, 5) AS Line_No, LOOKUP, UPDATED,
       SUBSTRING(SUN_DATA, 1, 30) AS Line_Prompt, SUBSTRING(SUN_DATA, 31, 5) AS Base_Line_No,
       SUBSTRING(SUN_DATA, 36, 7) AS Period, SUBSTRING(SUN_DATA, 43, 8) AS TransDate,
       SUBSTRING(SUN_DATA, 51, 50) AS Descriptn, SUBSTRING(SUN_DATA, 101, 15) AS AccntCode,
       SUBSTRING(SUN_DATA, 116, 10) AS AssetCode, SUBSTRING(SUN_DATA, 126, 5) AS SubCode,
       SUBSTRING(SUN_DATA, 131, 5) AS ConvCode, SUBSTRING(SUN_DATA, 136, 20) AS OtherAmt,
       SUBSTRING(SUN_DATA, 156, 20) AS Amount, SUBSTRING(SUN_DATA, 176, 1) AS Force,
       SUBSTRING(SUN_DATA, 177, 1) AS Online_Alloc, SUBSTRING(SUN_DATA, 178, 8) AS DueDate,
       SUBSTRING(SUN_DATA, 186, 1) AS AccntType1, SUBSTRING(SUN_DATA, 187, 1) AS AccntType2,
       SUBSTRING(SUN_DATA, 188, 1) AS V_I_D, SUBSTRING(SUN_DATA, 189, 20) AS ConvRate,
       SUBSTRING(SUN_DATA, 209, 1) AS D_C, SUBSTRING(SUN_DATA, 210, 15) AS AnalT0,
       SUBSTRING(SUN_DATA, 225, 15) AS AnalT1, SUBSTRING(SUN_DATA, 240, 15) AS AnalT2,
       SUBSTRING(SUN_DATA, 255, 15) AS AnalT3, SUBSTRING(SUN_DATA, 270, 15) AS AnalT4,
       SUBSTRING(SUN_DATA, 285, 15) AS AnalT5, SUBSTRING(SUN_DATA, 300, 15) AS AnalT6,
       SUBSTRING(SUN_DATA, 315, 15) AS AnalT7, SUBSTRING(SUN_DATA, 330, 15) AS AnalT8,
       SUBSTRING(SUN_DATA, 345, 15) AS AnalT9
FROM SSRFMSC
WHERE (SUN_TB = 'AJP') AND (SUN_DB = @DTB)
ORDER BY KEY_FIELDS
                                 </Script>.Value.Trim
                ' Only rows of the criteria's entity are read, so the cache never mixes entities.
                cm.Parameters.AddWithValue("@DTB", criteria._DTB)
                Using dr As New Data.SafeDataReader(cm.ExecuteReader)
                    Do While dr.Read
                        ' JPLInfo.GetJPLInfo reads the aliased columns above by name, so an alias
                        ' can only be renamed together with that reader.
                        Me.Add(JPLInfo.GetJPLInfo(dr))
                    Loop
                End Using
            End Using
        End Using
        ' Change events are restored after the list is locked, so the list raises no event for
        ' each row added.
        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

#End Region

End Class
End Namespace
