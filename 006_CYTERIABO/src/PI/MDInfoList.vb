' Keeps a shared, lazily loaded list of MDInfo objects for the current business entity, plus a
' dictionary keyed by movement type for lookups. GetMDInfoList loads again through the CSLA data
' portal when the list is missing or the current BE code differs from the one kept in _DTB, and
' DataPortal_Fetch reads the "MVD" rows for that code. GetMDDic builds its dictionary from that
' list, and ContainsCode, GetMDinfo and the two validation rules read through it. InvalidateCache
' drops both caches, and TransferOut writes a range of codes to XML.
Namespace PI
    ''' <summary>
    ''' A list of MDINFO objects
    ''' </summary>
    <Serializable()> _
    Public Class MDInfoList : Inherits Csla.ReadOnlyListBase(Of MDInfoList, MDInfo)
        Private Const STR_MD As String = "MD"
#Region " Factory methods "

        ''' <summary>
        ''' BE code the cached list was loaded for; DataPortal_Fetch filters by it, so it has to be
        ''' set before a fetch.
        ''' </summary>
        Private Shared _DTB As String = String.Empty
        Private Shared _list As MDInfoList

        ''' <summary>
        ''' Transfer MDs to an XML file.
        ''' </summary>
        ''' <param name="Code_From">MD Code_From</param>
        ''' <param name="Code_To">MD Code_To</param>
        ''' <param name="FileName">The file is the output file</param>
        ''' <returns>Number of MD exported</returns>
        Public Shared Function TransferOut(ByVal Code_From As String, ByVal Code_To As String, ByVal FileName As String) As Integer
            ' Table named after the MD type; ObjectAdapter adds columns from the full MD business
            ' objects, not from the MDInfo views.
            Dim MDs As New DataTable(GetType(MD).ToString)
            Dim MDadapter As New Csla.Data.ObjectAdapter

            For Each pInfo As MDInfo In GetMDInfoList()
                ' Inclusive range on the movement type, which ReadOnlyBase.ToString returns
                ' through GetIdValue; a range "A" to "C" takes "B" and "C" but not "CA".
                If pInfo.ToString >= Code_From And pInfo.ToString <= Code_To Then
                    MDadapter.Fill(MDs, MD.GetBO(pInfo.ToString))
                End If
            Next

            ' Drops CSLA state columns the adapter took from the objects; if one is absent, the
            ' removals after it are skipped without error.
            Try
                MDs.Columns.Remove("IsNew")
                MDs.Columns.Remove("IsValid")
                MDs.Columns.Remove("IsSavable")
                MDs.Columns.Remove("IsDeleted")
                MDs.Columns.Remove("IsDirty")
                MDs.Columns.Remove("BrokenRulesCollection")
            Catch ex As Exception
            End Try

            ' Attribute mapping writes each MD row as one XML element with its values as
            ' attributes.
            For Each col As DataColumn In MDs.Columns
                col.ColumnMapping = MappingType.Attribute
            Next
            MDs.WriteXml(FileName)

            ' Number of rows written, zero when no code falls in the range.
            Return MDs.Rows.Count
        End Function

        Private Sub New()
            ' Records the current BE code whenever an instance is created.
            _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
        End Sub

        Public Shared Function GetMDinfo(ByVal MDCode As String) As MDInfo
            Dim pInfo As MDInfo = MDInfo.EmptyMDInfo
            ' ContainsCode replaces pInfo with the cached entry, or with a fresh blank one when
            ' the code is unknown.
            ContainsCode(velvatix.Helper.StrUtilities.Nz(MDCode, String.Empty), pInfo)
            Return pInfo
        End Function

        Public Shared Function GetDescription(ByVal MDCode As String) As String
            Return IIf(GetMDinfo(MDCode) Is Nothing, String.Empty, GetMDinfo(MDCode).Description)
        End Function

        Public Shared Function GetMDInfoList() As MDInfoList
            ' Load again when there is no list or the BE has changed. _DTB and _mdDic are reset
            ' before the fetch because DataPortal_Fetch filters by _DTB and the dictionary has to
            ' be rebuilt from the new list.
            If _list Is Nothing Or _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode Then
                _DTB = velvatix.Helper.Context.velvatixContext.CurrentBECode
                _mdDic = Nothing
                _list = Csla.DataPortal.Fetch(Of MDInfoList)(New FilterCriteria())
            End If
            Return _list
        End Function

        ''' <summary>
        ''' Invalidates the cache for this list and Info
        ''' </summary>
        Public Shared Sub InvalidateCache()
            ' Both caches are cleared together, so the dictionary never outlives the list it was
            ' built from.
            _list = Nothing
            _mdDic = Nothing
        End Sub

#End Region

        <Serializable()> _
        Private Class FilterCriteria
        End Class

        ''' <summary>
        ''' Used by the validation engine as a delegate to confirm existence of this object
        ''' </summary>
        ''' <param name="Code">The code to check</param>
        ''' <param name="RetInfo">ret info object (must be initialised to EmptyInfo</param>
        Public Shared Function ContainsCode(ByVal Code As String, _
                                             Optional ByRef RetInfo As MDInfo = Nothing) As Boolean
            ' The code is trimmed to match keys trimmed in MDInfo.Fetch, so " GRN " finds "GRN".
            If GetMDDic.ContainsKey(Code.Trim) Then
                RetInfo = GetMDDic(Code.Trim)
                Return True
            End If
            ' On a miss RetInfo becomes a blank MDInfo, not Nothing.
            RetInfo = MDInfo.EmptyMDInfo
            Return False
        End Function
        ''' <summary>
        ''' Check if the MD code exists. Returns TRUE if the code passed exists in the database.
        ''' </summary>
        Public Shared Function ContainsCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean

            ' Reads the property named by the rule through late binding and converts it with CStr.
            Dim value As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
            Dim tmpInfo As MDInfo = Nothing
            If ContainsCode(value, tmpInfo) Then
                Return True
            End If
            ' Builds the broken-rule text from the NOSUCHITEM resource format, the MD resource
            ' label and the rejected value.
            e.Description = String.Format(velvatix.Helper.SatResourceProxy.ResStr("NOSUCHITEM"), velvatix.Helper.SatResourceProxy.ResStr(STR_MD), value)
            Return False
        End Function
        ''' <summary>
        ''' Validation function used in BO, checking empty value is ok
        ''' </summary>
        Public Shared Function LiveOrEmptyCode(ByVal Target As Object, ByVal e As Csla.Validation.RuleArgs) As Boolean
            Dim value As String = CStr(CallByName(Target, e.PropertyName, CallType.Get))
            ' Nothing, empty or all-blank values pass without a lookup; any other value must exist
            ' in the list.
            If String.IsNullOrEmpty(value) Then
                Return True
            End If
            If String.IsNullOrEmpty(value.Trim) Then
                Return True
            End If
            Return ContainsCode(Target, e)
        End Function

#Region " Data Access "

        ''' <summary>
        ''' Creates a new list of objects
        ''' </summary>
        Private Overloads Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)
            ' Change events are off and the list is writable only during the load; both are
            ' restored at the end, so consumers see a finished read-only list.
            Me.RaiseListChangedEvents = False
            Me.IsReadOnly = False
            Using ctx As ContextManager(Of REF_DATADataContext) = ContextManager(Of REF_DATADataContext).GetDataContext()
                ' Only rows for the current BE code in the "MVD" table become definitions.
                Dim tmp = From _MD In ctx.DataContext.SSRFMSCs Where _
                          _MD.SUN_DB = _DTB AndAlso _
                          _MD.SUN_TB = "MVD"

                For Each tmpMD In tmp
                    Dim tmpMDInfo As MDInfo = MDInfo.GetMDInfo(tmpMD)
                    Add(tmpMDInfo)
                Next
            End Using
            Me.IsReadOnly = True
            Me.RaiseListChangedEvents = True
        End Sub
        Private Shared _mdDic As Dictionary(Of String, MDInfo)
        Private Shared Function GetMDDic() As Dictionary(Of String, MDInfo)
            ' Rebuilds when the dictionary is missing or the BE code changed; GetMDInfoList
            ' refreshes _DTB and the list first. A duplicate movement type in the list makes Add
            ' throw ArgumentException.
            If _mdDic Is Nothing OrElse _DTB <> velvatix.Helper.Context.velvatixContext.CurrentBECode Then
                Dim tmpList As MDInfoList = GetMDInfoList()
                _mdDic = New Dictionary(Of String, MDInfo)
                For Each tmpMDInfo As MDInfo In tmpList
                    _mdDic.Add(tmpMDInfo.MovementType, tmpMDInfo)
                Next
            End If
            Return _mdDic
        End Function
#End Region

    End Class
End Namespace
