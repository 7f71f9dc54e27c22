' Loads, edits, saves and exports a CSLA editable list of IA movement lines stored in an SMMFMOV
' table whose name ends with the current business-entity code. Each shared factory builds SQL
' text, wraps it in FilterCriteria and calls DataPortal.Fetch, which reaches DataPortal_Fetch and
' ExecuteFetch; these turn every returned row into a line through IA.GetIA. Save needs unsaved
' changes, numbers and prepares lines, lets the base save reach DataPortal_Update, then writes
' audit entries on the returned list. The same list also serves as a query worksheet and runs cost
' routines that either change LatCost in memory or update the table directly.
Imports Csla
Imports Csla.Data
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports System.Data.SqlClient

Imports System.Text
Imports System.Linq
Imports System.Xml.Linq
Imports velvatix.BO.SQLBuilder
Imports System.Text.RegularExpressions
Imports velvatix.BO
Imports CYTERIA.BO.PB

Namespace PI

    <Serializable()> _
    Public Class IAList
        Inherits BusinessListBase(Of IAList, IA)
        Implements IQueryWorkSheet

#Region "Resource Strings"
        Private Const STR_IAList = "IAList"
        Private Const STR_IQ = "IQ"
        Private Const STR_MQ = "MQ"
        Private Const STR_NotValid = "NotValid"
        Private Const STR_NotDirty = "NotDirty"
#End Region
        ''' <summary>
        ''' Holds the business-entity code taken when the list was built; CalculateIss and
        ''' CalculateTrnIss use it as the table suffix, while the shared factories read the context
        ''' again at each call.
        ''' </summary>
        Public _DTB As String = String.Empty


#Region "Property"

#End Region

#Region "Create & Destroy"
        ''' <summary>
        ''' Skips Nothing; PostRevision uses it to gather changed lines into a separate list.
        ''' </summary>
        Friend Sub AddNewLine(line As IA)
            If line Is Nothing Then Return
            Me.Add(line)
        End Sub

#End Region


#Region "Override Methods"

        ''' <summary>
        ''' Throws a validation exception when nothing changed. Lines are prepared before the base
        ''' save so the adjusted fields are the ones written; the audit runs on the list the base
        ''' save returns, which is also what callers must keep using.
        ''' </summary>
        Public Overrides Function Save() As IAList
            If Not IsDirty Then
                Throw New Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
            End If
            PrepareBeforeSaving()
            Dim returnvalue = MyBase.Save()
            returnvalue.UpdateAuditTrail()
            Return returnvalue
        End Function

        ''' <summary>
        ''' Does nothing when the AudIa flag is off, and logs every line as "Update", including
        ''' lines just inserted. Errors are logged and swallowed so an audit failure cannot fail a
        ''' save that has already been written.
        ''' </summary>
        Private Sub UpdateAuditTrail()
            Try
                If Not AUDInfo.GetAUDInfo.AudIa Then Return
                For Each Line In Me
                    ALOG.Log(Line, "Update")
                Next
            Catch ex As Exception
                TextLogger.Log(ex)
            End Try

        End Sub

        ''' <summary>
        ''' Line numbering runs first; then only dirty lines are touched. An empty RiInd takes the
        ''' movement type's Rit value, and SQuantity and SValue1 to SValue3 are copied into the
        ''' stored quantity and the three value fields.
        ''' </summary>
        Private Sub PrepareBeforeSaving()
            ProcessMovementLineNumber()
            For Each line In Me
                If Not line.IsDirty Then Continue For
                If String.IsNullOrEmpty(line.RiInd) Then line._riInd = line.MvmntTypeInfo.Rit
                line._quantity.Float = line.SQuantity
                line._stdValue.Float = line.SValue1
                line._latValue.Float = line.SValue2
                line._aveValue.Float = line.SValue3
            Next
        End Sub

        ''' <summary>
        ''' Numbers only new lines, sorted by MvmntRef descending so equal refs are adjacent. The
        ''' first line of each ref gets IA.GetLowestSplitLineOfMvmntRef(ref), and every following
        ''' line with that ref gets the previous number minus one. Example: three new lines with ref
        ''' "A" where that call returns 5 receive 5, 4 and 3. Lines already saved keep their
        ''' numbers.
        ''' </summary>
        Private Sub ProcessMovementLineNumber()
            Dim Counter As Integer = 0
            Dim CurrentMvmntRef As String = String.Empty
            For Each line In From i In Me Where i.IsNew Order By i.MvmntRef Descending
                If line.MvmntRef <> CurrentMvmntRef Then
                    CurrentMvmntRef = line.MvmntRef
                    line._mvmntLine = IA.GetLowestSplitLineOfMvmntRef(CurrentMvmntRef)
                Else
                    line._mvmntLine = Counter - 1
                End If
                Counter = CInt(line._mvmntLine)
            Next
        End Sub
#End Region

#Region "Factory Methods"

#Region "================ Export ==================="

        ''' <summary>
        ''' Writes one row element per line, each field as an attribute and the dates as their
        ''' DBValue, under an InventoryMovement root. XDocument.Save replaces any existing file at
        ''' the path. Returns the number of lines, 0 for an empty list, which still produces a root
        ''' element with no rows.
        ''' </summary>
        Public Function Export(ByVal ExportFileName As String) As Integer

            Dim doc = <?xml version="1.0"?>
                      <InventoryMovement>
                          <%= From line In Me
                              Select <row
                                         MvmntType=<%= line.MvmntType %>
                                         Period=<%= line.Period %>
                                         MvmntDate=<%= line.GetMvmntDate.DBValue %>
                                         BatchNo=<%= line.BatchNo %>
                                         BatchLine=<%= line.BatchLine %>
                                         MvmntRef=<%= line.MvmntRef %>
                                         RecptRef=<%= line.RecptRef %>
                                         Location=<%= line.Location %>
                                         ItemCode=<%= line.ItemCode %>
                                         Units=<%= line.Units %>
                                         Quantity=<%= line.Quantity %>
                                         Cost1=<%= line.Cost1 %>
                                         StdValue=<%= line.StdValue %>
                                         LatValue=<%= line.LatValue %>
                                         AveValue=<%= line.AveValue %>
                                         AuditDate=<%= line.GetAuditDate.DBValue %>
                                         AccntCode=<%= line.AccntCode %>
                                         AssetCode=<%= line.AssetCode %>
                                         AssetSub=<%= line.AssetSub %>
                                         AnalM0=<%= line.AnalM0 %>
                                         AnalM1=<%= line.AnalM1 %>
                                         AnalM2=<%= line.AnalM2 %>
                                         AnalM3=<%= line.AnalM3 %>
                                         AnalM4=<%= line.AnalM4 %>
                                         AnalM5=<%= line.AnalM5 %>
                                         AnalM6=<%= line.AnalM6 %>
                                         AnalM7=<%= line.AnalM7 %>
                                         AnalM8=<%= line.AnalM8 %>
                                         AnalM9=<%= line.AnalM9 %>/> %>
                      </InventoryMovement>
            doc.Save(ExportFileName)
            Return Me.Count

        End Function

#End Region
        ''' <summary>
        ''' Private so instances come only from the factories or from inside the class; the
        ''' business-entity code is captured here for _DTB.
        ''' </summary>
        Private Sub New()
            ' require use of factory methods
            _DTB = velvatixContext.CurrentBECode

        End Sub

        ''' <summary>
        ''' Doubles each single quote so a value can sit inside a quoted SQL literal; Nothing is
        ''' returned unchanged.
        ''' </summary>
        Private Shared Function EscapeSql(ByVal value As String) As String
            If value Is Nothing Then Return value
            Return value.Replace("'", "''")
        End Function

        Public Shared Function NewIAList() As IAList

            Return (New IAList)

        End Function
        ''' <summary>
        ''' Selects rows for one item and location with RI_IND 'R' and STATUS "85" or "05". The
        ''' XElement only collects text; its Value is the concatenated SQL string.
        ''' </summary>
        Public Shared Function GetPickableList(ByVal ItemCode As String, ByVal Location As String) As IAList
            Dim Script As New XElement("script", "")
            Script.Add(vbLf & "SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode & " " & vbLf & "WHERE " & vbLf & _
            "    ITEM_CODE = '" & EscapeSql(ItemCode) & "' AND" & vbLf & _
            "    LOCATION = '" & EscapeSql(Location) & "' AND" & vbLf & _
            "    RI_IND = 'R' AND " & vbLf & "    (STATUS = '" & "85" & "' OR  STATUS = '" & "05" & "')                                   " & _
                          vbLf & "                          ")

            Dim _sqltext = Script.Value
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function
        ''' <summary>
        ''' BatchNo goes through Str.FitLeft to width 5 with '0' as the fill before the query, and
        ''' only rows whose LINKED_TEXT is empty are returned.
        ''' </summary>
        Public Shared Function GetIAListByBatchNo(ByVal BatchNo As String) As IAList
            BatchNo = Str.FitLeft(BatchNo, 5, "0"c)
            Dim Script As New XElement("script", "")
            Script.Add(" SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode & " WHERE BATCH_NO = '")
            Script.Add(EscapeSql(BatchNo))
            Script.Add("' AND [LINKED_TEXT] = ''")

            Dim _sqltext = Script.Value
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function

        ''' <summary>
        ''' ItemCode is trimmed on both sides, so a Nothing argument throws before any query runs.
        ''' </summary>
        Public Shared Function GetIAListByItemCode(ByVal ItemCode As String) As IAList
            Dim Script As New XElement("script", "")
            Script.Add(" SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode & " WHERE ITEM_CODE = '")
            Script.Add(EscapeSql(ItemCode.Trim))
            Script.Add("'")
            Dim _sqltext = Script.Value
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function
        ''' <summary>
        ''' Location is trimmed on both sides; Nothing throws as in the item-code lookup.
        ''' </summary>
        Public Shared Function GetIAListByLocation(ByVal Location As String) As IAList
            Dim Script As New XElement("script", "")
            Script.Add(" SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode & " WHERE LOCATION = '")
            Script.Add(EscapeSql(Location.Trim))
            Script.Add("'")
            Dim _sqltext = Script.Value
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function
        ''' <summary>
        ''' Only trailing spaces are removed from MvmntRef, so leading spaces still take part in the
        ''' match.
        ''' </summary>
        Public Shared Function GetIAListByMvmntRef(ByVal MvmntRef As String) As IAList
            Dim Script As New XElement("script", "")
            Script.Add(" SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode & " WHERE MVMNT_REF = '")
            Script.Add(EscapeSql(MvmntRef.TrimEnd))
            Script.Add("'")

            Dim _sqltext = Script.Value
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function
        ''' <summary>
        ''' Same lookup with an extra ANAL_M0 match; pSchoolId is escaped but not trimmed.
        ''' </summary>
        Public Shared Function GetIAListByMvmntRef(ByVal MvmntRef As String, ByVal pSchoolId As String) As IAList
            Dim Script As New XElement("script", "")
            Script.Add(" SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode & " WHERE MVMNT_REF = '")
            Script.Add(EscapeSql(MvmntRef.TrimEnd))
            Script.Add("' AND ANAL_M0='")
            Script.Add(EscapeSql(pSchoolId))
            Script.Add("'")

            Dim _sqltext = Script.Value
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function

        ''' <summary>
        ''' SQL comes entirely from QD.BuildSQL called with two empty strings.
        ''' </summary>
        Public Shared Function GetIAListByQD(ByVal _QD As QD) As IAList
            Dim _sqltext = _QD.BuildSQL("", "")
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function

        ''' <summary>
        ''' Runs the caller's SQL text exactly as given.
        ''' </summary>
        Public Shared Function GetIAListBySQLText(ByVal SqlText As String) As IAList
            Dim _sqltext = SqlText
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function

        ''' <summary>
        ''' Returns before touching Tracer when the batch has no lines. Otherwise a missing Tracer
        ''' is created, and because it is ByRef the caller receives it; each line then runs
        ''' AllocateMe with it.
        ''' </summary>
        Public Shared Sub ProcessAllocation(ByVal BatchNo As String, ByRef Tracer As StringBuilder)
            Dim batchList = GetIAListByBatchNo(BatchNo)
            If batchList.Count = 0 Then Return
            If Tracer Is Nothing Then Tracer = New StringBuilder

            For Each IA In batchList
                IA.AllocateMe(Tracer, Nothing)
            Next
        End Sub

#End Region

#Region "Data Access"

        ''' <summary>
        ''' List-changed events are turned off while rows are added so bound views are not refreshed
        ''' once per row; the Using block closes the connection after the fetch.
        ''' </summary>
        Private Sub DataPortal_Fetch(ByVal criteria As FilterCriteria)

            RaiseListChangedEvents = False
            Using Cn As New SqlConnection(Database.LanletecConnection)
                Cn.Open()
                ExecuteFetch(Cn, criteria)
            End Using
            RaiseListChangedEvents = True

        End Sub

        ''' <summary>
        ''' Runs the criteria's SQL as plain text. SafeDataReader passes each row to IA.GetIA, and
        ''' the result is appended in reader order.
        ''' </summary>
        Private Overloads Sub ExecuteFetch(ByVal cn As SqlConnection, ByVal criteria As FilterCriteria)

            Using cm As SqlCommand = cn.CreateCommand
                cm.CommandType = CommandType.Text
                cm.CommandText = criteria._SQLText
                Using dr As New SafeDataReader(cm.ExecuteReader)
                    While (dr.Read())
                        Dim T = IA.GetIA(dr)
                        Me.Add(T)
                    End While
                End Using
            End Using
        End Sub

        ''' <summary>
        ''' Uses one open connection for the whole list. New lines are inserted and all others
        ''' updated, with this list passed as the parent.
        ''' </summary>
        Protected Overrides Sub DataPortal_Update()

            RaiseListChangedEvents = False
            Using cn As New SqlConnection(Database.LanletecConnection)
                cn.Open()
                For Each Transaction As IA In Me
                    If Transaction.IsNew Then
                        Transaction.Insert(cn, Me)
                    Else
                        Transaction.Update(cn, Me)
                    End If
                Next
            End Using
            RaiseListChangedEvents = True

        End Sub

        ''' <summary>
        ''' Lines with zero SQuantity are collected first and removed afterwards, because removing
        ''' them inside the For Each would break the enumeration. Removed lines are not deleted from
        ''' the table: when any exist a single log entry is written and DeletedList is cleared. The
        ''' remaining lines are then inserted or updated on the caller's connection.
        ''' </summary>
        Friend Overloads Sub Update(ByVal cn As SqlConnection, ByVal parent As IAList)

            RaiseListChangedEvents = False
            Dim remList As New List(Of IA)
            For Each A As IA In Me
                If A.SQuantity = 0 Then remList.Add(A)
            Next
            For Each item As IA In remList
                RemoveItem(Me.IndexOf(item))
            Next

            For Each transaction As IA In DeletedList
                TextLogger.Log("Delete movement transaction is disable")
                Exit For
            Next

            DeletedList.Clear()

            For Each transaction As IA In Me
                If transaction.IsNew Then
                    transaction.Insert(cn, parent)
                Else
                    transaction.Update(cn, parent)
                End If
            Next
            RaiseListChangedEvents = True

        End Sub

#End Region

#Region "Query Worksheet"

        ''' <summary>
        ''' Passes the shortcut straight to Action.CommandOf.
        ''' </summary>
        Public Function CommandOf(shortcut As String) As String Implements IQueryWorkSheet.CommandOf
            Return velvatix.Helper.Action.CommandOf(shortcut)
        End Function

        Public Overloads Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
            Return "Inventory Allocation"
        End Function

        Public Overloads Function IconName() As String Implements IQueryWorkSheet.IconName
            Return "IA"
        End Function

        Public Overloads Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
            Return "InventoryAllocation"
        End Function

        ''' <summary>
        ''' Command names shown for the worksheet; the "|" entry sits between the editing commands
        ''' and the output commands.
        ''' </summary>
        Public Overloads Function myCommands() As String() Implements IQueryWorkSheet.myCommands
            Return {"Amend", "Split", _
                    "PostRevision", _
            "|", _
            "Report", "Document", "TransferOut"}
        End Function

        Public Overloads Function myFullName() As String Implements IQueryWorkSheet.myFullName
            Return Me.GetType.ToString
        End Function

        ''' <summary>
        ''' Throws when the list is invalid or unchanged. Only new or dirty lines are copied into a
        ''' fresh list, which is committed and saved; the result is the number of lines that list
        ''' saved.
        ''' </summary>
        Public Function PostRevision(Optional ByVal zPost As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
            If Not IsValid Then Throw New Exception(SatResourceProxy.ResStr(STR_NotValid))
            If Not IsDirty Then Throw New Exception(SatResourceProxy.ResStr(STR_NotDirty))
            Dim kkList As New IAList
            For Each item As IA In Me
                If item.IsNew OrElse item.IsDirty Then kkList.AddNewLine(item)
            Next
            kkList.ApplyEdit()
            Return kkList.Save.Count
        End Function

        ''' <summary>
        ''' Required by IQueryWorkSheet; this list holds no locks to release.
        ''' </summary>
        Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll
            ' do nothing
        End Sub
#End Region

#Region "Operators"

        ''' <summary>
        ''' Reads the SMMFMOH table, not SMMFMOV, keeping rows with ID_ALLOC 'CR'. A line is marked
        ''' explodable only when its item's ProcessComp is "D", the item is not a service, and
        ''' ASTInfoList returns at least one child for the item code; any other combination sets it
        ''' False.
        ''' </summary>
        Public Shared Function GetMHCRList() As IAList

            Dim Script As New XElement("script", "")
            Script.Add(vbLf & _
                       "SELECT * FROM SMMFMOH" & velvatixContext.CurrentBECode & _
                       " WHERE  ID_ALLOC = 'CR' " & _
                       vbLf & "                          ")
            Dim _sqltext = Script.Value
            Dim CreditReturnList = DataPortal.Fetch(Of IAList)(IAList.FilterCriteria.NewWithSQLText(_sqltext))

            ''For each item, If AST exists
            For Each line In CreditReturnList
                Dim iteminfo = line.ItemInfo
                line._explodable = (iteminfo.ProcessComp = "D" AndAlso Not iteminfo.IsService AndAlso ASTInfoList.GetASTChildOfMasterIR(line.ItemCode).Count > 0)
            Next

            Return CreditReturnList


        End Function

        ''' <summary>
        ''' The key is split on ':'. The first match is the text before the first colon, and the
        ''' next match is the text between the first and second colon. Example: "S01:123" gives
        ''' "S01" and "123", and "123" is then padded like a batch number. A key with no colon gives
        ''' an empty batch number.
        ''' </summary>
        Public Shared Function GetIAListByImportKey(ByVal Key As String) As IAList
            Dim AM0 = Regex.Match(Key, "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim BatchNo = Regex.Match(Key, "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            BatchNo = Str.FitLeft(BatchNo, 5, "0"c)
            Dim Script As New XElement("script", "")
            Script.Add(" SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode & " WHERE ANAL_M0='")
            Script.Add(EscapeSql(AM0))
            Script.Add("' AND BATCH_NO = '")
            Script.Add(EscapeSql(BatchNo))
            Script.Add("' AND [LINKED_TEXT] = ''")

            Dim _sqltext = Script.Value
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))

        End Function

        ''' <summary>
        ''' With no movement types, filters only on item and period. Otherwise each type is escaped
        ''' and quoted and joined into an IN list, so {"A","B"} becomes IN ('A','B').
        ''' </summary>
        Public Shared Function GetItemMvmntByPeriod(ByVal ItemCode As String, ByVal Period As String, ByVal mtypes As IEnumerable(Of String)) As IAList
            Dim _sqltext = String.Empty
            If mtypes Is Nothing OrElse mtypes.Count = 0 Then
                Dim Script As New XElement("script", "")
                Script.Add("SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode &
                           " WHERE ITEM_CODE = '" & EscapeSql(ItemCode.TrimEnd) & "' AND PERIOD='" & EscapeSql(Period) & "'")
                _sqltext = Script.Value
            Else
                Dim _list = String.Join(",", mtypes.Select(Function(t) $"'{EscapeSql(t)}'").ToArray)
                Dim Script As New XElement("script", "")
                Script.Add("SELECT * FROM SMMFMOV" _
                           & velvatixContext.CurrentBECode & " WHERE ITEM_CODE = '" & EscapeSql(ItemCode.TrimEnd) & "'" _
                           & " AND PERIOD='" & EscapeSql(Period) & "' " & vbLf & _
                           "                                  AND MVMNT_TYPE IN (" & _list & ")")
                _sqltext = Script.Value
            End If
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function

        ''' <summary>
        ''' Same as the item version but over all items in the period.
        ''' </summary>
        Public Shared Function GetMvmntByPeriod(ByVal Period As String, ByVal mtypes As IEnumerable(Of String)) As IAList
            Dim _sqltext = String.Empty
            If mtypes Is Nothing OrElse mtypes.Count = 0 Then
                Dim Script As New XElement("script", "")
                Script.Add("SELECT * FROM SMMFMOV" & velvatixContext.CurrentBECode &
                           " WHERE PERIOD='" & EscapeSql(Period) & "'")
                _sqltext = Script.Value
            Else
                Dim _list = String.Join(",", mtypes.Select(Function(t) $"'{EscapeSql(t)}'").ToArray)
                Dim Script As New XElement("script", "")
                Script.Add("SELECT * FROM SMMFMOV" _
                           & velvatixContext.CurrentBECode & " WHERE PERIOD='" & EscapeSql(Period) & "'" _
                           & " " & vbLf & _
                           "                                  AND MVMNT_TYPE IN (" & _list & ")")
                _sqltext = Script.Value
            End If
            Return DataPortal.Fetch(Of IAList)(FilterCriteria.NewWithSQLText(_sqltext))
        End Function


        ''' <summary>
        ''' Only lines whose movement type is a purchase take part. Those with RiInd exactly "R",
        ''' with no trimming, get the item's default purchase price as LatCost, and each one is
        ''' counted. Nothing is written to the database here; the lines must still be saved. The
        ''' message reports the count.
        ''' </summary>
        Public Function CalculateRec(ByVal Period As String) As String
            Dim iCount As Integer = 0
            Dim GroupByItemList = Me.Where(Function(line) line.MvmntTypeInfo.PurchMvmnt) _
                                    .GroupBy(Function(line) line.ItemCode _
                                             , Function(ItemCode, b) New With {ItemCode, .IALines = b}) _
                                    .ToList

            For Each itemGroup In GroupByItemList
                For Each line In itemGroup.IALines
                    If line.RiInd = "R" AndAlso line.MvmntTypeInfo.PurchMvmnt Then
                        line.LatCost = line.ItemInfo.DefPurchPrice
                        iCount += 1
                    End If
                Next
            Next
            Return $"Cập nhật giá mua cho {iCount} dòng nhập kho từ mua hàng"
        End Function

        ''' <summary>
        ''' Builds quoted lists of purchase and transfer movement types. When a list is empty, "''"
        ''' is used instead, so the IN clause stays valid.
        ''' </summary>
        Public Function CalculateIss(ByVal Period As String, ByVal pItemCode As String) As String
            Dim iCount As Integer = 0
            Dim _chargeoutMvmnt = MDInfoList.GetMDInfoList.Where(Function(info) info.PurchMvmnt) _
                                            .Select(Function(info) $"'{EscapeSql(info.MovementType)}'").ToArray
            Dim _chargeout = If(_chargeoutMvmnt.Count > 0, String.Join(",", _chargeoutMvmnt), "''")
            Dim _chargeinMvmnt = MDInfoList.GetMDInfoList _
                                            .Where(Function(info) info.TransMvmnt) _
                                            .Select(Function(info) $"'{EscapeSql(info.MovementType)}'").ToArray

            Dim _chargein = If(_chargeinMvmnt.Count > 0, String.Join(",", _chargeinMvmnt), "''")

            ' Gets a per-location average cost from IA.CalculateAveCost. Each distinct location in
            ' this list that has a cost above zero, after Math.Abs, gets an UPDATE setting
            ' LAT_VALUE to cost times QUANTITY for the item and period. Purchase and transfer
            ' movements are excluded from that update.
            Dim LocList = IA.CalculateAveCost(Period, pItemCode, True)
            Dim AffectedList = (From line In Me Select line.Location).Distinct.ToList
            For Each Location In AffectedList
                If LocList.ContainsKey(Location) Then
                    Dim AveCost = Math.Abs(LocList(Location))
                    If AveCost > 0 Then
                        ' XmlConvert writes the cost in invariant form, so 12.5 becomes
                        ' "12.5*QUANTITY" whatever the machine's culture. The update goes straight
                        ' to the table, so lines already in this list keep their old values.
                        Dim _script = New XElement("Script", _
                                                   vbLf & "UPDATE SMMFMOV" & _DTB & " SET LAT_VALUE = " & Xml.XmlConvert.ToString(AveCost) & "*QUANTITY " & vbLf & _
                                                   "WHERE ITEM_CODE = '" & EscapeSql(pItemCode) & "' AND LOCATION='" & EscapeSql(Location) & "' AND PERIOD='" & EscapeSql(Period) & "'" & vbLf & _
                                                   "    AND NOT MVMNT_TYPE IN(" & _chargeout & ") " & vbLf & _
                                                   "    AND NOT MVMNT_TYPE IN(" & _chargein & ")" & vbLf & _
                                                   "                                  ").Value.Trim

                        SQLCommander.RunInsertUpdate(_script, "")
                    End If
                End If
            Next
            Return $"Xử lý {pItemCode}."
        End Function

        ''' <summary>
        ''' Follows the same steps as CalculateIss, but calls CalculateAveCost with False and
        ''' updates only transfer movements with RI_IND 'I'.
        ''' </summary>
        Public Function CalculateTrnIss(ByVal Period As String, ByVal pItemCode As String) As String
            Dim iCount As Integer = 0
            Dim _chargeoutMvmnt = MDInfoList.GetMDInfoList.Where(Function(info) info.PurchMvmnt) _
                                            .Select(Function(info) $"'{EscapeSql(info.MovementType)}'").ToArray
            Dim _chargeout = If(_chargeoutMvmnt.Count > 0, String.Join(",", _chargeoutMvmnt), "''")

            Dim _chargeinMvmnt = MDInfoList.GetMDInfoList _
                                            .Where(Function(info) info.TransMvmnt) _
                                            .Select(Function(info) $"'{EscapeSql(info.MovementType)}'").ToArray

            Dim _chargein = If(_chargeinMvmnt.Count > 0, String.Join(",", _chargeinMvmnt), "''")

            Dim LocList = IA.CalculateAveCost(Period, pItemCode, False)
            Dim AffectedList = (From line In Me Select line.Location).Distinct.ToList
            For Each Location In AffectedList
                If LocList.ContainsKey(Location) Then
                    Dim AveCost = Math.Abs(LocList(Location))
                    If AveCost > 0 Then
                        Dim _script = New XElement("Script", _
                                                   vbLf & "UPDATE SMMFMOV" & _DTB & " SET LAT_VALUE = " & Xml.XmlConvert.ToString(AveCost) & "*QUANTITY " & vbLf & _
                                                   "WHERE ITEM_CODE = '" & EscapeSql(pItemCode) & "' AND LOCATION='" & EscapeSql(Location) & "' AND PERIOD='" & EscapeSql(Period) & "'" & vbLf & _
                                                   "      AND MVMNT_TYPE IN(" & _chargein & ") AND RI_IND = 'I'" & vbLf & _
                                                   "                                  ").Value.Trim

                        SQLCommander.RunInsertUpdate(_script, "")
                    End If
                End If
            Next
            Return $"Xử lý {pItemCode}."
        End Function

        ''' <summary>
        ''' Takes this item's transfer lines that have a receipt reference and groups them by
        ''' RecptRef. The LatCost of the first "I" line in a group (trimmed, case-insensitive) is
        ''' copied to every "R" line in that group. Example: an "I" line with LatCost 10 sets both
        ''' "R" lines of its group to 10. Groups with no "I" line are left unchanged, and all
        ''' changes stay in memory.
        ''' </summary>
        Public Function CalculateTrn(pItemCode As String) As String
            Dim _GroupByItemList = Me.Where(Function(line) line.ItemCode = pItemCode AndAlso line.MvmntTypeInfo.TransMvmnt AndAlso Not String.IsNullOrEmpty(line.RecptRef)) _
                                    .GroupBy(Function(line) line.RecptRef _
                                             , Function(RecptRef, b) New With {RecptRef, .IALines = b}) _
                                    .ToList
            Dim iCount As Integer = 0
            For Each _item In _GroupByItemList
                Dim CostLine = _item.IALines.Where(Function(i) i.RiInd.ToUpper.Trim = "I").Take(1).ToList
                If CostLine.Count = 0 Then Continue For
                Dim _Cost = CostLine(0).LatCost
                For Each line In _item.IALines
                    If line.RiInd.Trim.ToUpper = "R" Then
                        line.LatCost = _Cost
                        If line.IsDirty Then iCount += 1
                    End If
                Next
            Next
            Return $"Xử lý {pItemCode}."
        End Function

#End Region

        ''' <summary>
        ''' Serializable so it can pass through the DataPortal; it carries only the SQL text that
        ''' ExecuteFetch runs.
        ''' </summary>
        <Serializable()> _
        Private Class FilterCriteria
            Public _SQLText As String = String.Empty
            Public Shared Function NewWithSQLText(ByVal SQLText As String) As FilterCriteria
                Dim flt As New FilterCriteria
                flt._SQLText = SQLText
                Return flt
            End Function
        End Class
    End Class


End Namespace
