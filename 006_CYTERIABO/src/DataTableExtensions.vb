' Turns DataTable rows into business-object lists, and replaces nulls in a table's string columns.
' Both builders first call MyColumns to map converted column names to ordinals. They then make one
' JILine or CRItem per row, copying only the columns that exist and using DNz to put an empty
' string or zero in place of DBNull. Journal lines also get their amounts sign-flipped, their
' debit/credit side normalized and possibly reversed, and an import key built from the journal
' number and the row position.
Imports CYTERIA.BO.LA
Imports CYTERIA.BO.PI
Imports velvatix.Helper

Public Module DataTableExtensions

    ''' <summary>
    ''' Builds a lookup from converted column name (PascalConv, then Trim) to ordinal, so the
    ''' builders can test for optional columns by name. A null table gives an empty dictionary, and
    ''' two columns that convert to the same name make Add throw.
    ''' </summary>
    Public Function MyColumns(dt As DataTable) As Dictionary(Of String, Integer)
        Dim Cols As New Dictionary(Of String, Integer)
        If dt IsNot Nothing Then
            For Each SCol As DataColumn In dt.Columns
                Cols.Add(SCol.ColumnName.PascalConv.Trim, SCol.Ordinal)
            Next
        End If
        Return Cols
    End Function
    ''' <summary>
    ''' Makes one JILine per row, in row order, and columns missing from the table leave the item's
    ''' defaults in place. JrnalType is read only when IsSystemJrnal is False.
    ''' </summary>
    Public Function Build_JILines(ByVal dt As DataTable, Optional ByVal IsSystemJrnal As Boolean = True) As List(Of JILine)
        Dim RetV As New List(Of JILine)

        Dim Lns As Dictionary(Of String, Integer) = MyColumns(dt)
        Dim jrnlNo As Integer
        For Each SDR As DataRow In dt.Rows
            Dim itm As JILine = JILine.NewJILine("SYSTM", True)
            If Not IsSystemJrnal Then
                If Lns.ContainsKey("JrnalType") Then itm.JrnalType = DNz(SDR(Lns("JrnalType")), String.Empty)
            End If
            If Lns.ContainsKey("Treference") Then itm.Treference = DNz(SDR(Lns("Treference")), String.Empty)
            If Lns.ContainsKey("Period") Then itm.Period = DNz(SDR(Lns("Period")), String.Empty)
            If Lns.ContainsKey("TransDate") Then itm.TransDate = DNz(SDR(Lns("TransDate")), String.Empty)
            If Lns.ContainsKey("DueDate") Then itm.DueDate = DNz(SDR(Lns("DueDate")), String.Empty)
            If Lns.ContainsKey("Descriptn") Then itm.Descriptn = DNz(SDR(Lns("Descriptn")), String.Empty)
            If Lns.ContainsKey("AccntCode") Then itm.AccntCode = DNz(SDR(Lns("AccntCode")), String.Empty)
            If Lns.ContainsKey("AssetCode") Then itm.AssetCode = DNz(SDR(Lns("AssetCode")), String.Empty)
            If Lns.ContainsKey("AssetSub") Then itm.AssetSub = DNz(SDR(Lns("AssetSub")), String.Empty)
            If Lns.ContainsKey("AssetInd") Then itm.AssetInd = DNz(SDR(Lns("AssetInd")), String.Empty)
            If Lns.ContainsKey("ConvCode") Then itm.ConvCode = DNz(SDR(Lns("ConvCode")), String.Empty)
            ' Amounts are negated before Normalize_DC runs, so the normalized debit/credit side
            ' reflects the flipped sign, and a DBNull amount becomes 0.
            If Lns.ContainsKey("OtherAmt") Then itm.OtherAmt = -1 * DNz(SDR(Lns("OtherAmt")), 0)
            If Lns.ContainsKey("Amount") Then itm.Amount = -1 * DNz(SDR(Lns("Amount")), 0)
            itm.Normalize_DC()
            ' A non-empty DC value overrides the side chosen by Normalize_DC: if it differs from
            ' D_C, ignoring case, the line is reversed. An empty or null DC keeps the normalized
            ' side.
            If Lns.ContainsKey("DC") Then
                'Check if this DC needs to be changed:
                Dim MyDC As String = DNz(SDR(Lns("DC")), String.Empty)
                If Not String.IsNullOrEmpty(MyDC) AndAlso Not itm.D_C.Equals(MyDC, StringComparison.OrdinalIgnoreCase) Then
                    itm.ReverseMe()
                End If

            End If
            If Lns.ContainsKey("AnalT0") Then itm.AnalT0 = DNz(SDR(Lns("AnalT0")), String.Empty).Trim
            If Lns.ContainsKey("AnalT1") Then itm.AnalT1 = DNz(SDR(Lns("AnalT1")), String.Empty).Trim
            If Lns.ContainsKey("AnalT2") Then itm.AnalT2 = DNz(SDR(Lns("AnalT2")), String.Empty).Trim
            If Lns.ContainsKey("AnalT3") Then itm.AnalT3 = DNz(SDR(Lns("AnalT3")), String.Empty).Trim
            If Lns.ContainsKey("AnalT4") Then itm.AnalT4 = DNz(SDR(Lns("AnalT4")), String.Empty).Trim
            If Lns.ContainsKey("AnalT5") Then itm.AnalT5 = DNz(SDR(Lns("AnalT5")), String.Empty).Trim
            If Lns.ContainsKey("AnalT6") Then itm.AnalT6 = DNz(SDR(Lns("AnalT6")), String.Empty).Trim
            If Lns.ContainsKey("AnalT7") Then itm.AnalT7 = DNz(SDR(Lns("AnalT7")), String.Empty).Trim
            If Lns.ContainsKey("AnalT8") Then itm.AnalT8 = DNz(SDR(Lns("AnalT8")), String.Empty).Trim
            If Lns.ContainsKey("AnalT9") Then itm.AnalT9 = DNz(SDR(Lns("AnalT9")), String.Empty).Trim

            ' Reset on each row, so a missing column or a null or zero journal number falls back
            ' to a key built from the row index alone.
            jrnlNo = 0
            If Lns.ContainsKey("JrnalNo") Then jrnlNo = DNz(SDR(Lns("JrnalNo")), 0)
            ' Key example: journal 42 at row index 7 gives 000042000000007, and with no journal
            ' number row 7 gives 000000007. IndexOf scans the rows, so its cost grows with the
            ' row's position.
            If jrnlNo = 0 Then
                itm._importkey = String.Format("{0:000000000}", dt.Rows.IndexOf(SDR))
            Else
                itm._importkey = String.Format("{0:000000}{1:000000000}", jrnlNo, dt.Rows.IndexOf(SDR))
            End If

            RetV.Add(itm)
        Next
        Return RetV
    End Function

    ''' <summary>
    ''' Sets every DBNull in plain string columns to an empty string. Computed columns, which have a
    ''' non-empty Expression, are skipped because they cannot be assigned. Any exception is logged
    ''' and swallowed, and rows already changed stay changed.
    ''' </summary>
    <System.Runtime.CompilerServices.Extension()>
    Public Sub ReplaceNullValuesOfStringColumns(dt As DataTable)
        Try
            Dim stringCols As New List(Of String)
            For Each C As DataColumn In dt.Columns
                If C.DataType.Name = "String" AndAlso String.IsNullOrEmpty(C.Expression) Then
                    stringCols.Add(C.ColumnName) 'this is a string column of regular type that can be updated
                    C.ReadOnly = False ' just in case
                End If
            Next
            'Replace all DBNulls with Empty 
            For Each DR As DataRow In dt.Rows
                For Each Cl As String In stringCols
                    If IsDBNull(DR(Cl)) Then DR(Cl) = String.Empty
                Next
            Next
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Makes one CRItem per row and trims every text value except Qty, and a null table returns an
    ''' empty list. The AnalI3 column feeds ItemGroup, and Descriptn is written straight to the
    ''' _descriptn member.
    ''' </summary>
    Public Function Build_CrItems(ByVal dt As DataTable, Optional ByVal IsSystemJrnal As Boolean = True) As List(Of CRItem)
        Dim RetV As New List(Of CRItem)
        If dt Is Nothing Then Return RetV
        Dim Lns = MyColumns(dt)

        For Each Srow As DataRow In dt.Rows
            Dim Itm As New CRItem
            If Lns.ContainsKey("ItemCode") Then Itm.ItemCode = DNz(Srow(Lns("ItemCode")), String.Empty).Trim
            If Lns.ContainsKey("AnalI3") Then Itm.ItemGroup = DNz(Srow(Lns("AnalI3")), String.Empty).Trim
            If Lns.ContainsKey("Descriptn") Then Itm._descriptn = DNz(Srow(Lns("Descriptn")), String.Empty).Trim
            If Lns.ContainsKey("Treference") Then Itm.Treference = DNz(Srow(Lns("Treference")), String.Empty).Trim
            If Lns.ContainsKey("Qty") Then Itm.Qty = DNz(Srow(Lns("Qty")), String.Empty)
            If Lns.ContainsKey("Stcode") Then Itm.Stcode = DNz(Srow(Lns("Stcode")), String.Empty).Trim
            If Lns.ContainsKey("CurrentClassId") Then Itm.CurrentClassId = DNz(Srow(Lns("CurrentClassId")), String.Empty).Trim
            If Lns.ContainsKey("ProcessComp") Then Itm.ProcessComp = DNz(Srow(Lns("ProcessComp")), String.Empty).Trim

            RetV.Add(Itm)
        Next
        Return RetV
    End Function


End Module
