' Keeps one shared, lazily loaded list of ESRInfo items for the current BE code and ledger,
' fetched through the CSLA data portal from SSRFMSC rows tagged with the ESR table name.
' GetESRInfoList reloads when the context's BE code or ledger differs from the values stored at
' the last load, or after InvalidateCache clears the list. Lookups build a blank ESRInfo probe and
' scan the cached list with CompareTo. TransferOut exports a range of codes as full ESR objects to
' an XML file.
Option Strict Off

Imports System.Data.SqlClient
Imports Csla
Imports velvatix.Helper.Context

Namespace LA
    <Serializable()> _
    Public Class ESRInfoList
        Inherits ReadOnlyListBase(Of ESRInfoList, ESRInfo)

#Region " Business Methods "
        Const _SUNTB As String = "ESR"
        Private Shared _list As ESRInfoList
        Private Shared _DTB As String = String.Empty
        Private Shared _LDG As String = String.Empty

        ''' <summary>
        ''' Only items whose account code lies in the inclusive range, by binary string order, are
        ''' exported; each one is reloaded in full with ESR.GetBO from its colon ID. Returns the
        ''' number of rows written.
        ''' </summary>
        Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
            Dim _DT As New DataTable(GetType(ESR).ToString)

            Dim oa As New Csla.Data.ObjectAdapter
            For Each _info As ESRInfo In GetESRInfoList()
                If _info.Code >= Code_From AndAlso _info.Code <= Code_To Then
                    oa.Fill(_DT, ESR.GetBO(_info.ToString()))
                End If
            Next
            ' Drops the CSLA state properties that the adapter copied as columns. If nothing was
            ' filled, the table has no columns, so the first Remove throws and an empty table is
            ' written with a count of 0.
            Try
                _DT.Columns.Remove("IsNew")
                _DT.Columns.Remove("IsValid")
                _DT.Columns.Remove("IsSavable")
                _DT.Columns.Remove("IsDeleted")
                _DT.Columns.Remove("IsDirty")
                _DT.Columns.Remove("BrokenRulesCollection")
            Catch ex As Exception
                'So be it
            End Try


            ' With attribute mapping, each row is written as one element with its values as
            ' attributes.
            For Each _C As DataColumn In _DT.Columns
                _C.ColumnMapping = MappingType.Attribute
            Next
            _DT.WriteXml(FileName)
            Return _DT.Rows.Count
        End Function


        Private Sub New()
            _DTB = velvatixContext.CurrentBECode
            _LDG = velvatixContext.CurrentLDG
        End Sub


        ''' <summary>
        ''' ContainsID replaces result by reference: with the cached item on a match, or otherwise
        ''' with a blank whose keys are all empty rather than the requested ones.
        ''' </summary>
        Public Shared Function GetESRInfo(ByVal pAccntCode As String, ByVal pTreference As String, ByVal pJrnalNo As String, ByVal pJrnalLine As String) As ESRInfo
            Dim result As ESRInfo = ESRInfo.EmptyESRInfo(pAccntCode, pTreference, pJrnalNo, pJrnalLine)
            Dim crit As String = result.ToString()
            ContainsID(crit, result)
            Return result
        End Function

        Public Shared Function GetESRInfoList() As ESRInfoList
            ' The stored BE code and ledger are updated before the fetch because DataPortal_Fetch
            ' filters on them.
            If _list Is Nothing OrElse _DTB <> velvatixContext.CurrentBECode OrElse _LDG <> velvatixContext.CurrentLDG Then
                _DTB = velvatixContext.CurrentBECode
                _LDG = velvatixContext.CurrentLDG
                _list = DataPortal.Fetch(Of ESRInfoList)(New FilterCriteria())
            End If
            Return _list
        End Function

        Public Shared Sub InvalidateCache()
            _list = Nothing
        End Sub

        ''' <summary>
        ''' Returns True with RetInfo set to the first cached item whose keys equal the given ones.
        ''' Otherwise RetInfo becomes the probe that holds those keys, and the function returns its
        ''' default of False.
        ''' </summary>
        Public Shared Function ContainsCode(ByVal pAccntCode As String, ByVal pTreference As String, ByVal pJrnalNo As String, ByVal pJrnalLine As String, ByVal pLdg As String, Optional ByRef RetInfo As ESRInfo = Nothing) As Boolean
            Dim result = ESRInfo.EmptyESRInfo(pAccntCode, pTreference, pJrnalNo, pJrnalLine)
            Dim Q = From info In GetESRInfoList Where info.CompareTo(result) = 0
            For Each inf In Q
                RetInfo = inf
                Return True
            Next
            RetInfo = result
        End Function

        ''' <summary>
        ''' Same linear scan as ContainsCode, but it matches a colon-form ID string, and on a miss
        ''' it hands back a blank with empty keys.
        ''' </summary>
        Public Shared Function ContainsID(ByVal ID As String, Optional ByRef RetInfo As ESRInfo = Nothing) As Boolean
            Dim result = ESRInfo.EmptyESRInfo()
            Dim Q = From info In GetESRInfoList Where info.CompareTo(ID) = 0
            For Each inf In Q
                RetInfo = inf
                Return True
            Next
            RetInfo = result
        End Function
#End Region

#Region " Data Access "

        <Serializable()> _
        Private Class FilterCriteria
        End Class

        ''' <summary>
        ''' List-changed events and the read-only state are lifted only while rows are added, then
        ''' restored so callers get a frozen list.
        ''' </summary>
        Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
            Me.RaiseListChangedEvents = False
            Me.IsReadOnly = False

            Using CTX = ContextManager(Of REF_DATADataContext).GetDataContext()
                Dim Ldg As String = _LDG
                Dim Q = From _row In CTX.DataContext.SSRFMSCs _
                              Where _row.SUN_DB = _DTB AndAlso _
                              _row.SUN_TB = _SUNTB AndAlso _
                              _row.LOOKUP = Ldg


                For Each _ESR In Q
                    Dim ff As ESRInfo = ESRInfo.GetESRInfo(_ESR)
                    Me.Add(ff)
                Next
            End Using

            Me.IsReadOnly = True
            Me.RaiseListChangedEvents = True
        End Sub
#End Region

    End Class

End Namespace
