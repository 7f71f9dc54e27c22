Imports System.Data.SqlClient

Imports Csla
Imports Csla.Data
Imports Csla.Core

Imports velvatix.Helper
Imports velvatix.Helper.Enumeration
Imports velvatix.BO

Namespace PB
''' <summary>
''' Shared, read-only cache of every item/location balance for the current business-entity code.
''' Lookups, export and quantity queries all read through GetIBInfoList, which reloads when the
''' cache is cleared or the entity code changes.
''' </summary>
<Serializable()> _
Public Class IBInfoList
    Inherits ReadOnlyListBase(Of IBInfoList, IBInfo)

    ''' <summary>
    ''' _list holds the cached list. _DTB records which entity code it was loaded for, and
    ''' ExecuteFetch also filters on it.
    ''' </summary>
    Private Shared _list As IBInfoList
    Private Shared _DTB As String = String.Empty

#Region "Read Only Properties"

#End Region

#Region " Factory Methods "
    Public Shared Function TransferOut(ByVal Code_From As String, _
                                       ByVal Code_To As String, _
                                       ByVal FileName As String) As Integer
        Dim dt As New DataTable(GetType(IB).ToString)
        Dim oAdp As New ObjectAdapter

        For Each itm As IBInfo In IBInfoList.GetIBInfoList
            ' The range is inclusive and compares item codes as strings. Every location of a
            ' matching item is exported.
            If itm.Code >= Code_From And itm.Code <= Code_To Then
                ' ToString gives the "item:location" key, so the full IB business object is loaded
                ' for each row.
                oAdp.Fill(dt, IB.GetBO(itm.ToString))
            End If
        Next

        ' Removal stops at the first missing column name, and any columns listed after it are
        ' kept.
        Try
            dt.Columns.Remove("IsNew")
            dt.Columns.Remove("IsValid")
            dt.Columns.Remove("IsSavable")
            dt.Columns.Remove("IsDeleted")
            dt.Columns.Remove("IsDirty")
            dt.Columns.Remove("BrokenRulesCollection")
        Catch ex As Exception
        End Try

        For Each dc As DataColumn In dt.Columns
            ' Mapping as attributes writes each row as a single XML element with one attribute per
            ' field.
            dc.ColumnMapping = MappingType.Attribute
        Next
        dt.WriteXml(FileName)

        Return dt.Rows.Count

    End Function

    Public Shared Function GetPhysicalQtyByKey(ByVal Key As String) As Decimal
        Dim Rt As Decimal = 0
        For Each itm As IBInfo In GetIBInfoList()
            ' Matches compare against the "item:location" key. A key with no match gives 0, and a
            ' duplicated key adds up.
            If itm.ToString = Key Then Rt += itm.Physical
        Next
        Return Rt
    End Function

    Private Sub New()
        ' DataPortal.Fetch creates the list through this constructor, so _DTB is set before
        ' ExecuteFetch reads it.
        _DTB = Velvatix.Helper.Context.velvatixContext.CurrentBECode
    End Sub

    Public Shared Function GetIBInfoList() As IBInfoList
        ' A change of business entity forces a reload, so callers never see another entity's
        ' balances.
        If _list Is Nothing OrElse _DTB <> Velvatix.Helper.Context.velvatixContext.CurrentBECode Then
            _DTB = Velvatix.Helper.Context.velvatixContext.CurrentBECode
            _list = DataPortal.Fetch(Of IBInfoList)(New FilterCriteria())
            Dim TmpIR As IRInfo = IRInfo.EmptyIRInfo("")
            For Each itm As IBInfo In _list
                ' Descriptions are copied from the item list by item code. Items missing there
                ' keep an empty description.
                If IRInfoList.ContainsCode(itm.ItemCode, TmpIR) Then itm._descriptn = TmpIR.Descriptn
            Next
        End If
        Return _list
    End Function

    Public Shared Sub InvalidateCache()

        _list = Nothing
        IRInfoList.InvalidateCache()

    End Sub

    Public Overloads Shared Function GetIBInfo(ByVal IBCode As String) As IBInfo

        ' If the key is not found, the blank IBInfo is returned, never Nothing. GetDescription
        ' therefore returns that blank's empty description.
        Dim TmpSup As IBInfo = IBInfo.EmptyIBInfo
        ContainsCode(IBCode, TmpSup)
        Return TmpSup

    End Function

    Public Overloads Shared Function GetDescription(ByVal IBCode As String) As String

        Return IIf(GetIBInfo(IBCode) Is Nothing, String.Empty, GetIBInfo(IBCode).Description)

    End Function

    Public Overloads Shared Function ContainsCode(ByVal ID As String, _
                                                  Optional ByRef RetInfo As IBInfo = Nothing) As Boolean

        Dim RtBoolean As Boolean
        ' The query is lazy, so GetIBInfoList runs, and may reload, only when the loop starts.
        Dim StoreInfos = From info As IBInfo In _
                            GetIBInfoList Where info.ToString.Equals(ID)

        For Each info As IBInfo In StoreInfos
            If info.ToString = ID Then
                RetInfo = info
                RtBoolean = True
                Exit For
            End If
        Next
        Return RtBoolean

    End Function

    Public Overloads Shared Function ContainsItem(ByVal Code As String, _
                                                  Optional ByRef RetInfo As IBInfo = Nothing) As Boolean

        Dim StoreInfos = From info As IBInfo In _
                            GetIBInfoList Where info.ItemCode.Trim.Equals(Code.Trim)

        For Each info As IBInfo In StoreInfos
            RetInfo = info
            Return True
        Next
        Return False

    End Function

    ' little class to take parameters as little packet. it should be
    ' processed in dataportal_fetch in List.
    <Serializable()> _
    Private Class FilterCriteria
    End Class

    Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

        ' List-change events are muted and the read-only lock lifted only while rows are added,
        ' then restored.
        Me.RaiseListChangedEvents = False
        IsReadOnly = False

        Using cn As New SqlConnection(Velvatix.Helper.Database.LanletecConnection)
            cn.Open()
            ExecuteFetch(cn, criteria)
        End Using

        IsReadOnly = True
        Me.RaiseListChangedEvents = True

    End Sub

    '=========================================================================
    Private Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)
        Using cm As SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.Text
            Dim oX As XElement = New XElement("Script")
            oX.Add("SELECT * FROM SSRFLIT WHERE SUN_DB = @SUN_DB")
            oX.Add(" ORDER BY ITEM_CODE, LOCATION")
            cm.CommandText = oX.Value
            ' The entity code is passed as a parameter, and Nothing is sent as an empty string.
            cm.Parameters.AddWithValue("@SUN_DB", If(_DTB, String.Empty))

            Using dr As New SafeDataReader(cm.ExecuteReader())

                Dim oIB As IBInfo
                While dr.Read()
                    oIB = IBInfo.GetIBInfo(dr)
                    Me.Add(oIB)
                End While

            End Using
        End Using

    End Sub

#End Region

End Class
End Namespace
