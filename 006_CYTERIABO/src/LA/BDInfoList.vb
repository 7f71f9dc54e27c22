' Provides a read-only list of BDInfo items, cached per current entity code, plus shared lookup,
' validation-rule and XML export helpers built on it. GetBDInfoList fetches through the CSLA
' DataPortal, which runs the private constructor and then DataPortal_Fetch. The shared _list and
' _DTB hold the cache, and a change of CurrentBECode triggers a refetch. ContainsCode, GetBDInfo,
' GetDescription and TransferOut all read the cached list, while GetBDInfoListOfEntity always
' fetches a fresh, uncached list.
Option Explicit On
Option Strict On

Imports Csla
Imports Csla.Data
Imports Csla.Validation

Imports Microsoft.VisualBasic
Imports System
Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SqlTypes
Imports System.Linq

Imports CYTERIA.BO.LA

Imports velvatix.Helper
Imports velvatix.Helper.StrUtilities

Namespace LA
	<Serializable()> _
	Public Class BDInfoList
		Inherits ReadOnlyListBase(Of BDInfoList, BDInfo)

        ''' <summary>
        ''' Shared cache, reused across calls until invalidated or the entity changes.
        ''' </summary>
        Private Shared _list As BDInfoList
        ''' <summary>
        ''' Entity code the cached list was loaded for.
        ''' </summary>
        Private Shared _DTB As String = String.Empty

		''' <summary>
		''' Exports every cached item whose code lies in the inclusive range, reloading each as a
		''' full BD, and writes them as XML. Returns the number of rows written.
		''' </summary>
		Public Shared Function TransferOut(Code_From As String, Code_To As String, FileName As String) As Integer
			Dim dt As New DataTable(GetType(BD).ToString)
			Dim da As New Csla.Data.ObjectAdapter

            For Each info In GetBDInfoList()
                ' Plain string comparison, so Code_From "B01" and Code_To "B99" also take in "B5".
                If info.Code >= Code_From And info.Code <= Code_To Then
                    da.Fill(dt, BD.GetBO(info.Code))
                End If
            Next

            Try
                ' Drops CSLA state columns. If one is missing, the exception ends the removals, so
                ' later columns stay.
                dt.Columns.Remove("IsNew")
                dt.Columns.Remove("IsValid")
                dt.Columns.Remove("IsSavable")
                dt.Columns.Remove("IsDeleted")
                dt.Columns.Remove("IsDirty")
                dt.Columns.Remove("BrokenRulesCollection")
            Catch ex As Exception
            End Try

            For Each c As DataColumn In dt.Columns
				' Each field becomes an XML attribute on its row element rather than a child
				' element.
				c.ColumnMapping = MappingType.Attribute
			Next

			dt.WriteXml(FileName)
			Return dt.Rows.Count
		End Function

		Private Sub New()
			' Runs before DataPortal_Fetch and sets the entity code used there.
			_DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
		End Sub

		Public Shared Function GetBDInfoList() As BDInfoList
			' Reloads when nothing is cached or the current entity differs from the one the cache
			' was built for.
			If _list Is Nothing Or _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode Then
                _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
                _list = DataPortal.Fetch(Of BDInfoList)(New FilterCriteria)
            End If
			Return _list
		End Function

		''' <summary>
		''' Bypasses the shared cache and returns a list for the given entity only.
		''' </summary>
		Public Shared Function GetBDInfoListOfEntity(EntityCode As String) As BDInfoList
			Dim crit As New FilterCriteria()
			crit._Entity = EntityCode
			Return DataPortal.Fetch(Of BDInfoList)(crit)
		End Function

		Public Shared Function GetBDInfo(BudgetCode As String) As BDInfo
			GetBDInfo = BDInfo.EmptyBDInfo(BudgetCode)
			' ContainsCode assigns its ByRef argument either way, so an unknown code yields an
			' empty info with a blank code.
			ContainsCode(BudgetCode, GetBDInfo)
		End Function

        Public Shared Function GetDescription(BudgetCode As String) As String
            ' "A" or "a" means the actual ledger, not a budget code.
            If BudgetCode.Equals("A", StringComparison.OrdinalIgnoreCase) Then Return ResStr("Actual Ledger")
            Return GetBDInfo(BudgetCode).Description
        End Function

		Public Shared Sub InvalidateCache()
			' _DTB is kept. Clearing _list alone forces the next GetBDInfoList call to refetch.
			_list = Nothing
		End Sub

		Public Shared Function ContainsCode(Code As String, Optional ByRef RetInfo As BDInfo = Nothing) As Boolean
			' Codes match after trimming both sides, and the first match wins.
			For Each info In From i In GetBDInfoList() Where i.Code.Trim = Code.Trim
				RetInfo = info
				Return True
			Next
			RetInfo = BDInfo.EmptyBDInfo("")
			Return False
		End Function

		''' <summary>
		''' Validation rule: reads the named property from Target and sets e.Description when no
		''' such code exists.
		''' </summary>
		Public Shared Function ContainsCode(Target As Object, e As RuleArgs) As Boolean
			Dim ac = CallByName(Target, e.PropertyName, CallType.Get)
			Dim code = CStr(ac)
			If ContainsCode(code) Then
				Return True
			Else
        e.Description = String.Format(ResStr("NOSUCHITEM"), ResStr("BD"), code)
        Return False
      End If
		End Function

		Public Shared Function ValidBudgetCode(ByVal Target As Object, ByVal e As RuleArgs) As Boolean
			Dim code = CStr(CallByName(Target, e.PropertyName, CallType.Get))
			' An empty or Nothing code passes, so the field is optional.
			If String.IsNullOrEmpty(code) Then
				Return True
			Else
				Return ContainsCode(Target, e)
			End If
		End Function

		Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
            ' Suspends change events and unlocks the list so items can be added.
            Me.RaiseListChangedEvents = False
            IsReadOnly = False
            Using DataContext = ContextManager(Of REF_DATADataContext).GetDataContext()
                ' Nz combines the criteria entity with _DTB, which the constructor has just set.
                Dim entityCode = Nz(criteria._Entity, _DTB)
                Dim results =
                    From info In DataContext.DataContext.SSRFMSCs
                    Where info.SUN_TB = "BUD" And info.SUN_DB = entityCode
                    Select info
                For Each objinfo In results
                  Dim _bdinfo = BDInfo.FetchBDInfo(objinfo)
                  ' Items failing the DAG access check are left out.
                  If velvatix.Security.DAG.CanAccess(_bdinfo.Dag) Then
                    Add(_bdinfo)
                  End If
                Next
            End Using
            ' Locks the list again and restores event raising.
            IsReadOnly = True
            Me.RaiseListChangedEvents = True
		End Sub

		<Serializable()>
		Private Class FilterCriteria
			Friend _Entity As String = String.Empty
		End Class

	End Class
End Namespace
