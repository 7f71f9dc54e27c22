' Keeps one shared, read-only cache of a user table's entries, loaded from the reference master
' rows of type "UTE" for the current business entity, and offers lookups, XML export and tabular
' views over it. GetUTEInfoList is the gate: the lookups and GetDataTable go through it, and it
' refetches through the data portal when the cache was cleared, the business entity changed or
' another table code is asked for. An entry ID is the table code padded to 15 characters followed
' by the key values, the layout that ContainsID splits and DataPortal_Fetch filters on.
Option Explicit On
Imports System.Text.RegularExpressions
Imports QXS.BO
Imports CYTERIA.BO.ProcessingMode
Imports Csla
Imports CYTERIA.QDBO
Imports CYTERIA.QDBO.UTD

Namespace TM
    <Serializable()> _
       Public Class UTEInfoList
        Inherits Csla.ReadOnlyListBase(Of UTEInfoList, UTEInfo)

        Private Const _SUNTB As String = "UTE"
        ''' <summary>
        ''' These three fields are shared by all callers, so the cache holds one table code at a
        ''' time: asking for "A", then "B", then "A" again fetches three times.
        ''' </summary>
        Private Shared _DTB As String = String.Empty
        Private Shared _list As UTEInfoList

        Private Shared _utdCode As String = String.Empty

        <Serializable()> _
        Private Class FilterCriteria
            Public _utdCode As String = String.Empty
            Public Sub New()
            End Sub
        End Class

        ' added for TransferOUT to physical XML files
        Public Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
            Dim dt As New DataTable(GetType(UTE).ToString)
            Dim fit As New Csla.Data.ObjectAdapter

            ' Returns before anything is written, so an empty list creates no file.
            If Me.Count = 0 Then Return 0

            For Each uTEi As UTEInfo In Me
                ' Codes are compared as strings and both bounds are inclusive.
                If uTEi.Code >= Code_From AndAlso uTEi.Code <= Code_To Then
                    ' Each entry in range loads its full UTE business object, so the columns come
                    ' from UTE, not from UTEInfo.
                    fit.Fill(dt, UTE.GetBO(uTEi.ToString))
                End If
            Next
            ' All six removals share one Try, so the first column that is missing ends the
            ' removals and any columns after it are written to the file.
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
                ' With every column mapped as an attribute, each row becomes one XML element
                ' carrying its values as attributes.
                dc.ColumnMapping = MappingType.Attribute
            Next
            dt.WriteXml(FileName)
            Return dt.Rows.Count
        End Function

        Public Function GetMyReportDataset() As List(Of DataTable)
            ' Only the shared cache is cleared; the entries of this instance are shredded as they
            ' stand.
            InvalidateCache()
            Dim l As List(Of UTEInfo) = Me.ToList
            Dim shredder As New ObjectShredder(Of UTEInfo)()
            Dim dtList As New List(Of DataTable)
            Dim dt As DataTable = shredder.Shred(l, Nothing, LoadOption.OverwriteChanges)
            dtList.Add(dt)
            Return dtList
        End Function

        Private Sub New()
            ' Runs inside DataPortal.Fetch, so the business entity read here is the one that
            ' DataPortal_Fetch then filters on.
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
        End Sub

        Public Shared Function GetUTEInfo(ByVal pUtdCode As String, ByVal pKeys As String) As UTEInfo
            Dim Result As UTEInfo
            ' When nothing matches, ContainsID leaves an empty entry that carries pUtdCode and
            ' pKeys.
            Result = UTEInfo.EmptyUTEInfo(pUtdCode, pKeys)
            Dim Key As String = Result.ToString
            '		if the object already exists in the collection, return the copy.
            '		This is necessary when the object is edited but has not yet been
            '		saved. So reloading the collection would not get a new copy of 
            '		the object.
            ContainsID(Key, Result)
            Return Result
        End Function

        Public Shared Function GetUTEInfoList(ByVal pUtdCode As String) As UTEInfoList
            ' A refetch is needed when the cache was cleared, the current business entity changed
            ' since the last load, or a different table code is requested.
            If _list Is Nothing OrElse _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode OrElse Not _utdCode.Equals(pUtdCode) Then
                _utdCode = pUtdCode
                _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
                Dim crit As New FilterCriteria
                crit._utdCode = _utdCode
                _list = DataPortal.Fetch(Of UTEInfoList)(crit)
            End If
            Return _list
        End Function

        Public Shared Sub InvalidateCache()
            _list = Nothing
        End Sub

        Public Shared Function ContainsCode(ByVal pUtdCode As String, ByVal pKeys As String, Optional ByRef RetInfo As UTEInfo = Nothing) As Boolean
            Dim Srch As UTEInfo = UTEInfo.EmptyUTEInfo(pUtdCode, pKeys)
            Dim FL As IEnumerable(Of UTEInfo) = From info In GetUTEInfoList(pUtdCode) Where info.CompareTo(Srch) = 0
            ' Only the first entry that compares equal is returned.
            For Each NUTEInfo As UTEInfo In FL
                RetInfo = NUTEInfo
                Return True
            Next
            ' On a miss RetInfo gets the empty search entry, so the caller receives an entry that
            ' is not Nothing either way.
            RetInfo = Srch
            Return False
        End Function

        Public Shared Function ContainsID(ByVal ID As String, Optional ByRef RetInfo As UTEInfo = Nothing) As Boolean
            ' An ID shorter than 15 characters makes Substring throw; for "ABC" padded to 15
            ' characters followed by "K1", the table code is "ABC" and the keys are "K1".
            Dim Uteid As String = ID.Substring(0, 15).Trim
            Dim KeysOnly As String = Regex.Replace(ID, "^.{15}", String.Empty).Trim
            Dim Srch As UTEInfo = UTEInfo.EmptyUTEInfo(Uteid, KeysOnly)
            Dim FL As IEnumerable(Of UTEInfo) = From info In GetUTEInfoList(Uteid) Where info.Keys = KeysOnly
            For Each NUTEInfo As UTEInfo In FL
                RetInfo = NUTEInfo
                Return True
            Next
            RetInfo = Srch
            Return False
        End Function

        Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
            ' List-changed events are silenced and the read-only flag lifted so Add works during
            ' the load; both are restored once loading ends.
            Me.RaiseListChangedEvents = False
            IsReadOnly = False

            Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
                ' KEY_FIELDS is matched by the table code padded to its full 15 characters, so
                ' only entries of this table are loaded.
                Dim codePrefix As String = _utdCode.PadRight(15)
                Dim lst0 = From info In ctx.DataContext.velvatix_RFMSCs _
                           Where info.VELVATIX_DB = _DTB AndAlso info.VELVATIX_TB = _SUNTB AndAlso info.KEY_FIELDS.StartsWith(codePrefix)

                For Each row As velvatix_RFMSC In lst0
                    Dim c As UTEInfo = UTEInfo.GetUTEInfo(row)
                    Me.Add(c)
                Next
            End Using
            IsReadOnly = True
            RaiseListChangedEvents = True
        End Sub

        Public Shared Function GetDataTable(ByVal pUtdCode As String) As DataTable
            Dim result As New DataTable
            result.TableName = pUtdCode
            ' Clearing first makes GetUTEInfoList below fetch fresh entries.
            InvalidateCache()
            Dim utdi As UTDInfo = UTDInfoList.GetUTDInfo(pUtdCode)
            Dim keycols As New List(Of DataColumn)
            For Each UtdF As UserTableField In utdi.GetMyFields
                Dim newColumn As DataColumn = New DataColumn(UtdF._fieldId)
                newColumn.Caption = UtdF._caption
                newColumn.MaxLength = UtdF.Len
                result.Columns.Add(newColumn)
                If UtdF.IsPK Then keycols.Add(newColumn)
            Next
            ' With a primary key set, two entries that carry the same key values make Rows.Add
            ' throw.
            If keycols.Count > 0 Then result.PrimaryKey = keycols.ToArray()
            For Each Utei As UTEInfo In GetUTEInfoList(pUtdCode)
                Dim row As DataRow = result.NewRow()
                ' The entry's packed key and data strings are spread over the field columns by the
                ' table definition.
                utdi.SetKeys(row, Utei.Keys)
                utdi.SetData(row, Utei.Data)
                result.Rows.Add(row)
            Next

            Return result
        End Function


    End Class ' UTEInfoList
End Namespace
