Imports Csla
Imports velvatix.Helper

Namespace LA

''' <summary>
''' Read-only extended description template (SDD): the captions, entry patterns and samples of an
''' extended description record's six lines, as SDD stores them in its XML.
''' </summary>
<Serializable()> _
Public Class SDDInfo
    Inherits ReadOnlyBase(Of SDDInfo)
    Implements IInfo

    ''' <summary>
    ''' Read-only auto-properties: the constructor assigns their generated backing fields (_SdCode,
    ''' _Desc1 and so on), and nothing changes them afterwards.
    ''' </summary>
    Public ReadOnly Property SdCode As String
    Public ReadOnly Property LookUp As String Implements IInfo.LookUp
    Public ReadOnly Property Desc1 As String
    Public ReadOnly Property Regex1 As String
    Public ReadOnly Property Sample1 As String
    Public ReadOnly Property Desc2 As String
    Public ReadOnly Property Regex2 As String
    Public ReadOnly Property Sample2 As String
    Public ReadOnly Property Desc3 As String
    Public ReadOnly Property Regex3 As String
    Public ReadOnly Property Sample3 As String
    Public ReadOnly Property Desc4 As String
    Public ReadOnly Property Regex4 As String
    Public ReadOnly Property Sample4 As String
    Public ReadOnly Property Desc5 As String
    Public ReadOnly Property Regex5 As String
    Public ReadOnly Property Sample5 As String
    Public ReadOnly Property Desc6 As String
    Public ReadOnly Property Regex6 As String
    Public ReadOnly Property Sample6 As String

    Public ReadOnly Property Code() As String Implements IInfo.Code
        Get
            Return SdCode
        End Get
    End Property

    ''' <summary>
    ''' The first line's caption serves as the IInfo description, so an empty Desc1 gives an empty
    ''' description.
    ''' </summary>
    Public ReadOnly Property Description() As String Implements IInfo.Description
        Get
            Return Desc1
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        ' The trimmed code alone is the identity.
        Return SdCode
    End Function

    ''' <summary>
    ''' Clears the whole shared list through SDDInfoList, not just this entry.
    ''' </summary>
    Public Sub InvalidateCache() Implements IInfo.InvalidateCache
        SDDInfoList.InvalidateCache()
    End Sub

    ''' <summary>
    ''' One velvatix_RFMSC row of table SDD: the code, its lookup and the XML in PSM_DATA.
    ''' </summary>
    Friend Sub New(ByVal code As String, ByVal lookUp As String, ByVal data As String)
        _SdCode = code.Trim
        _LookUp = lookUp.Trim
        ' Empty or whitespace data becomes an empty SD element, so every caption, pattern and
        ' sample below is empty. Any other data must be well-formed XML, or XElement.Parse throws.
        Dim x As XElement = If(String.IsNullOrEmpty(data.Trim), <SD/>, XElement.Parse(data))
        ' The descendant axis finds the element at any depth, and Value takes the first match. A
        ' missing element gives Nothing, which DNz turns into an empty string.
        _Desc1 = StrUtilities.DNz(x...<Desc1>.Value, String.Empty)
        _Regex1 = StrUtilities.DNz(x...<Regex1>.Value, String.Empty)
        _Sample1 = StrUtilities.DNz(x...<Sample1>.Value, String.Empty)
        _Desc2 = StrUtilities.DNz(x...<Desc2>.Value, String.Empty)
        _Regex2 = StrUtilities.DNz(x...<Regex2>.Value, String.Empty)
        _Sample2 = StrUtilities.DNz(x...<Sample2>.Value, String.Empty)
        _Desc3 = StrUtilities.DNz(x...<Desc3>.Value, String.Empty)
        _Regex3 = StrUtilities.DNz(x...<Regex3>.Value, String.Empty)
        _Sample3 = StrUtilities.DNz(x...<Sample3>.Value, String.Empty)
        _Desc4 = StrUtilities.DNz(x...<Desc4>.Value, String.Empty)
        _Regex4 = StrUtilities.DNz(x...<Regex4>.Value, String.Empty)
        _Sample4 = StrUtilities.DNz(x...<Sample4>.Value, String.Empty)
        _Desc5 = StrUtilities.DNz(x...<Desc5>.Value, String.Empty)
        _Regex5 = StrUtilities.DNz(x...<Regex5>.Value, String.Empty)
        _Sample5 = StrUtilities.DNz(x...<Sample5>.Value, String.Empty)
        _Desc6 = StrUtilities.DNz(x...<Desc6>.Value, String.Empty)
        _Regex6 = StrUtilities.DNz(x...<Regex6>.Value, String.Empty)
        _Sample6 = StrUtilities.DNz(x...<Sample6>.Value, String.Empty)
    End Sub

End Class

''' <summary>
''' The extended description templates of the current business entity, cached once per entity.
''' </summary>
<Serializable()> _
Public Class SDDInfoList
    Inherits ReadOnlyListBase(Of SDDInfoList, SDDInfo)

    ''' <summary>
    ''' Entity code the cached list was loaded for; GetSDDInfoList loads again when it differs from
    ''' the current code.
    ''' </summary>
    Private Shared _DTB As String = String.Empty
    Private Shared _list As SDDInfoList

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Returns the cached list unless it was cleared or the business entity changed; in either case
    ''' it fetches the rows for the current entity.
    ''' </summary>
    Public Shared Function GetSDDInfoList() As SDDInfoList
        If _list Is Nothing OrElse _DTB <> Context.velvatixContext.CurrentBECode Then
            _DTB = Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of SDDInfoList)(New Criteria(_DTB))
        End If
        Return _list
    End Function

    ''' <summary>
    ''' Leaves _DTB as it is; the next GetSDDInfoList sees Nothing and loads again.
    ''' </summary>
    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub

    ''' <summary>
    ''' A linear scan of the cached list for the first template whose code equals the argument after
    ''' trimming, with Nothing counting as empty. Example: " AB " matches a template loaded with key
    ''' "AB". The comparison is case-sensitive, and RetInfo is left unchanged when nothing matches.
    ''' </summary>
    Public Shared Function ContainsCode(ByVal code As String, ByRef RetInfo As SDDInfo) As Boolean
        For Each info As SDDInfo In GetSDDInfoList()
            If info.SdCode = StrUtilities.Nz(code, String.Empty).Trim Then
                RetInfo = info
                Return True
            End If
        Next
        Return False
    End Function

    <Serializable()> _
    Private Class Criteria
        Public _DTB As String = String.Empty
        Public Sub New(ByVal DTB As String)
            _DTB = DTB
        End Sub
    End Class

    ''' <summary>
    ''' ReadOnlyListBase refuses Add while IsReadOnly is True, so the flag is lifted for the load
    ''' and set back afterwards. List-changed events are off meanwhile, so no event fires for each
    ''' added row.
    ''' </summary>
    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Me.RaiseListChangedEvents = False
        IsReadOnly = False
        Using cn As New SqlClient.SqlConnection(Database.LanletecConnection)
            cn.Open()
            Using cm As SqlClient.SqlCommand = cn.CreateCommand
                ' Rows come back in key order, so the list, and ContainsCode's first match, follow
                ' KEY_FIELDS order.
                cm.CommandText = "SELECT KEY_FIELDS, LOOKUP, PSM_DATA FROM velvatix_RFMSC WHERE VELVATIX_DB = @DTB AND VELVATIX_TB = 'SDD' ORDER BY KEY_FIELDS"
                cm.Parameters.AddWithValue("@DTB", criteria._DTB)
                Using dr As New Data.SafeDataReader(cm.ExecuteReader)
                    Do While dr.Read
                        Me.Add(New SDDInfo(dr.GetString("KEY_FIELDS"), dr.GetString("LOOKUP"), dr.GetString("PSM_DATA")))
                    Loop
                End Using
            End Using
        End Using
        IsReadOnly = True
        Me.RaiseListChangedEvents = True
    End Sub

End Class
End Namespace
