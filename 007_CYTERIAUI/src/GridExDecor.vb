' Sets up Janus GridEX grids. GridExCol arrays name which bound columns to show, in what order,
' and with which format, total and edit flag, and the extension methods here apply those arrays.
' Decor_JQ, Decor_IQ and Decor_JEGRID first set the shared grid properties. PositioningColumns
' then hides every column and reorders the listed ones. DecorateMeWithLayout then applies formats,
' totals and captions, taking analysis captions from NDInfoList and hiding undefined analysis
' columns. The "EDIT" header tooltip written during decoration is read again by
' MakeUpColumn_EditMode when a sheet is made editable, and UISheet_Reset turns the sheet back.
Imports System.Drawing
Imports System.Text.RegularExpressions
Imports ComponentFactory.Krypton.Toolkit
Imports Janus.Windows.GridEX
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.UI
Imports CYTERIA.BO
Imports CYTERIA.BO.LA
Imports CYTERIA.BO.PI

Public Module GridExDecor


#Region " Format Constant "
    ''' <summary>
    ''' Combo code given to date columns (TransDate, DueDate, MvmntDate, AuditDate) in the column
    ''' sets below.
    ''' </summary>
    Const STR_Calendar As String = "Calendar"
    ''' <summary>
    ''' Key of the format style that Add_Highlight_Styles adds and GridEX1_HighlighStyle assigns to
    ''' new or dirty rows; both sides must use the same key.
    ''' </summary>
    Const STR_HighlightStyle As String = "Highlight"
    ''' <summary>
    ''' Key shared by Add_Explodable_Styles, which adds the style, and GridEX1_ExplodableStyle,
    ''' which assigns it.
    ''' </summary>
    Const STR_ExplodableStyle As String = "Explodable"
    ''' <summary>
    ''' Key of the disabled-look style that Add_Highlight_Styles adds beside the highlight style.
    ''' </summary>
    Const STR_Lock As String = "Lock"

#End Region

#Region " Constant Format String "
#Region "FX"
    ''' <summary>
    ''' Column set read by Decor_JEGRID; array order becomes display order, starting at position 1.
    ''' Overloads pick fields by argument types: ("Period", False) sets only the edit flag,
    ''' ("AccntCode", "CA") a combo code, ("DueDate", STR_Calendar, True) a combo code plus the edit
    ''' flag, and four arguments add a total. The format "000;000;-" pads line numbers to three
    ''' digits and shows zero as "-", so 7 reads "007".
    ''' </summary>
    Public GridExCol_JEGRID() As GridExCol = {New GridExCol("JrnalLine", String.Empty, "000;000;-", AggregateFunction.Count), _
                                New GridExCol("Period", False), _
                                New GridExCol("Treference", False), _
                                New GridExCol("TransDate", STR_Calendar, velvatixContext.FormatStr_Date), _
                                New GridExCol("DueDate", STR_Calendar, True), _
                                New GridExCol("AccntCode", "CA"), _
                                New GridExCol("Descriptn", True), _
                                New GridExCol("Amount", String.Empty, velvatixContext.FormatStr_FinanceAmount, AggregateFunction.Sum), _
                                New GridExCol("DC", False), _
                                New GridExCol("AnalT0", "T0", True), _
                                New GridExCol("AnalT1", "T1", True), _
                                New GridExCol("AnalT2", "T2", True), _
                                New GridExCol("AnalT3", "T3", True), _
                                New GridExCol("AnalT4", "T4", True), _
                                New GridExCol("AnalT5", "T5", True), _
                                New GridExCol("AnalT6", "T6", True), _
                                New GridExCol("AnalT7", "T7", True), _
                                New GridExCol("AnalT8", "T8", True), _
                                New GridExCol("AnalT9", "T9", True)
                                }
    ''' <summary>
    ''' Column set for Decor_JH: the first entry carries a format and a Count total; every entry
    ''' keeps the edit flag off.
    ''' </summary>
    Public GridExCol_JH() As GridExCol = {New GridExCol("JrnalNo", String.Empty, "000;000;-", AggregateFunction.Count), _
                                New GridExCol("JrnalType", False), _
                                New GridExCol("Lines", False), _
                                New GridExCol("Period", False), _
                                New GridExCol("Debit", False), _
                                New GridExCol("Credit", False), _
                                New GridExCol("PostingDate", False) _
    }
#End Region
#Region "IQ"
    ''' <summary>
    ''' RecptRef, the three cost columns and the ten AnalM columns are flagged editable, so
    ''' DecorateMeWithLayout puts the "EDIT" marker on them. The received, issued and value columns
    ''' are summed in the total row.
    ''' </summary>
    Public GridExCol_IQ() As GridExCol = {New GridExCol("MvmntRef", False), _
                                New GridExCol("MvmntLine", False), _
                                New GridExCol("ItemCode", False), _
                                New GridExCol("Descriptn", False), _
                                New GridExCol("Location", False), _
                                New GridExCol("MvmntDate", False), _
                                New GridExCol("RecptRef", True), _
                                New GridExCol("AuditDate", False), _
                                New GridExCol("Received", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("Issued", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("StdCost", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.None, True), _
                                New GridExCol("LatCost", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.None, True), _
                                New GridExCol("AveCost", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.None, True), _
                                New GridExCol("SValue1", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("SValue2", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("SValue3", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("Period", False), _
                                New GridExCol("AnalM0", "M0", True), _
                                New GridExCol("AnalM1", "M1", True), _
                                New GridExCol("AnalM2", "M2", True), _
                                New GridExCol("AnalM3", "M3", True), _
                                New GridExCol("AnalM4", "M4", True), _
                                New GridExCol("AnalM5", "M5", True), _
                                New GridExCol("AnalM6", "M6", True), _
                                New GridExCol("AnalM7", "M7", True), _
                                New GridExCol("AnalM8", "M8", True), _
                                New GridExCol("AnalM9", "M9", True)
                               }

    ''' <summary>
    ''' Unlike the IQ set, the analysis entries here carry combo codes but no edit flag, and the two
    ''' date columns get the STR_Calendar combo code.
    ''' </summary>
    Public GridExCol_MEGRID() As GridExCol = {New GridExCol("MvmntRef", False), _
                                New GridExCol("MvmntLine", False), _
                                New GridExCol("ItemCode", False), _
                                New GridExCol("Descriptn", False), _
                                New GridExCol("Location", False), _
                                New GridExCol("MvmntDate", STR_Calendar, False), _
                                New GridExCol("RecptRef", False), _
                                New GridExCol("AuditDate", STR_Calendar, False), _
                                New GridExCol("Quantity", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("SValue1", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("Period", False), _
                                New GridExCol("AccntCode", "CA"), _
                                New GridExCol("AssetCode", "AR"), _
                                New GridExCol("AssetSub", False), _
                                New GridExCol("AnalM0", "M0"), _
                                New GridExCol("AnalM1", "M1"), _
                                New GridExCol("AnalM2", "M2"), _
                                New GridExCol("AnalM3", "M3"), _
                                New GridExCol("AnalM4", "M4"), _
                                New GridExCol("AnalM5", "M5"), _
                                New GridExCol("AnalM6", "M6"), _
                                New GridExCol("AnalM7", "M7"), _
                                New GridExCol("AnalM8", "M8"), _
                                New GridExCol("AnalM9", "M9")
                               }

    ''' <summary>
    ''' Header-level set: only the quantity and value columns get a format and a sum; the rest are
    ''' plain read-only entries.
    ''' </summary>
    Public GridExCol_MH() As GridExCol = {New GridExCol("BatchNo", False), _
                                New GridExCol("MvmntDate", False), _
                                New GridExCol("RiInd", False), _
                                New GridExCol("MvmntType", False), _
                                New GridExCol("Quantity", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("Value1", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("Value2", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("Value3", String.Empty, velvatixContext.FormatStr_BusinessValue, AggregateFunction.Sum), _
                                New GridExCol("Period", False) _
                               }


#End Region

#Region "ST"
    ''' <summary>
    ''' Every entry after StCode is flagged editable; the school and class ids and the AnalS columns
    ''' carry combo codes.
    ''' </summary>
    Public GridExCol_ST() As GridExCol = {New GridExCol("StCode", False), _
                                       New GridExCol("StudentName", True), _
                                       New GridExCol("StudentFirstName", True), _
                                       New GridExCol("Status", True), _
                                       New GridExCol("CurrentSchoolId", "SC", True), _
                                       New GridExCol("CurrentClassId", "CL", True), _
                                       New GridExCol("StartRevPeriod", True), _
                                       New GridExCol("LastRevPeriod", True), _
                                       New GridExCol("AnalS0", "S0", True), _
                                       New GridExCol("AnalS1", "S1", True), _
                                       New GridExCol("AnalS2", "S2", True), _
                                       New GridExCol("AnalS3", "S3", True), _
                                       New GridExCol("AnalS4", "S4", True), _
                                       New GridExCol("AnalS5", "S5", True), _
                                       New GridExCol("AnalS6", "S6", True), _
                                       New GridExCol("AnalS7", "S7", True), _
                                       New GridExCol("AnalS8", "S8", True), _
                                       New GridExCol("AnalS9", "S9", True)
                                       }

#End Region
#End Region

    ''' <summary>
    ''' One column's layout entry, matched to a grid column by _Name. The constructors fill only
    ''' _Name, _ComboCode, _FormatString, _agregate and _editable. _Caption, _backColor and _hide
    ''' keep their defaults (Nothing, Color.Empty, False) unless set afterwards, so for the arrays
    ''' above PositioningColumns shows every listed column and leaves its caption alone.
    ''' </summary>
    Public Structure GridExCol
        Public _Name As String
        Public _ComboCode As String
        Public _FormatString As String
        Public _agregate As Janus.Windows.GridEX.AggregateFunction
        Public _editable As Boolean
        Public _Caption As String
        Public _backColor As System.Drawing.Color
        Public _hide As Boolean
        ''' <summary>
        ''' Full form: one format string used for both cells and the total row, plus an aggregate
        ''' that DecorateMeWithLayout applies when it is not None.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal comboCode As String, ByVal FormatStr As String, _
                       ByVal agregate As Janus.Windows.GridEX.AggregateFunction, Optional ByVal Editable As Boolean = False)
            _Name = name
            _ComboCode = comboCode
            _FormatString = FormatStr
            _agregate = agregate
            _editable = Editable
        End Sub
        ''' <summary>
        ''' Format without a total; the aggregate is fixed to None.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal comboCode As String, ByVal FormatStr As String, Optional ByVal Editable As Boolean = False)
            _Name = name
            _ComboCode = comboCode
            _FormatString = FormatStr
            _agregate = Janus.Windows.GridEX.AggregateFunction.None
            _editable = Editable
        End Sub
        ''' <summary>
        ''' Combo code only; the empty format string makes DecorateMeWithLayout leave the column's
        ''' own format in place.
        ''' </summary>
        Public Sub New(ByVal name As String, ByVal comboCode As String, Optional ByVal Editable As Boolean = False)
            _Name = name
            _ComboCode = comboCode
            _FormatString = String.Empty
            _agregate = Janus.Windows.GridEX.AggregateFunction.None
            _editable = Editable
        End Sub
        ''' <summary>
        ''' Name and edit flag only, with an empty combo code and format.
        ''' </summary>
        Public Sub New(ByVal name As String, Optional ByVal Editable As Boolean = False)
            _Name = name
            _ComboCode = String.Empty
            _FormatString = String.Empty
            _agregate = Janus.Windows.GridEX.AggregateFunction.None
            _editable = Editable
        End Sub
    End Structure

    ''' <summary>
    ''' Krypton manager whose GlobalPaletteMode selects the branch in SetKryptonThemes; it must be
    ''' set before that method runs.
    ''' </summary>
    Public KM As KryptonManager

    '*************************************** PSM Core Methods *****************************************************
#Region " Core 2"
    ''' <summary>
    ''' Same as PositioningColumns; called by Decor_JQ and Decor_IQ.
    ''' </summary>
    <Runtime.CompilerServices.Extension()> _
    Public Sub ArrangeMyColumnsWithLayout(ByRef GridEx1 As Janus.Windows.GridEX.GridEX, ByVal ColSet() As GridExCol)
        PositioningColumns(GridEx1, ColSet)
    End Sub
    <Runtime.CompilerServices.Extension()> _
    Public Sub PositioningColumns(ByRef GridEx1 As GridEX, ByVal ColSet() As GridExCol)
        If GridEx1 Is Nothing Then
            Exit Sub
        ElseIf GridEx1.RootTable Is Nothing Then
            Exit Sub
        ElseIf GridEx1.RootTable.Columns Is Nothing Then
            Exit Sub
        End If
        ' Every column is hidden first, so any column missing from ColSet stays hidden and the set
        ' alone decides what shows.
        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx1.RootTable.Columns
            col.Visible = False
        Next
        Dim i As Integer
        Dim intUB As Integer = ColSet.GetUpperBound(0)
        ' Positions follow array order from 1: the third entry gets Position 3. A name with no
        ' matching column fails inside Try and is skipped; later entries still get index + 1, so
        ' positions are not shifted up to close the gap.
        For i = 0 To intUB
            Try
                Dim aCol = GridEx1.RootTable.Columns(ColSet(i)._Name)
                ' With the defaults described on GridExCol, this shows the column and gives it an
                ' empty back color.
                aCol.Visible = Not ColSet(i)._hide
                aCol.CellStyle.BackColor = ColSet(i)._backColor
                aCol.Position = i + 1
                If Not String.IsNullOrEmpty(ColSet(i)._Caption) Then
                    aCol.Caption = ColSet(i)._Caption
                End If
                aCol = Nothing
            Catch ex As Exception
            End Try
        Next i
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub DecorateMeWithLayout(ByRef GridEx1 As Janus.Windows.GridEX.GridEX, ByVal ColSet() As GridExCol)
        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing OrElse GridEx1.RootTable.Columns Is Nothing Then
            Exit Sub
        End If
        ' Existing drop-downs are removed every time this runs.
        GridEx1.DropDowns.Clear()

        Dim i As Integer
        Dim ndName As String
        Dim LFName As String
        For i = 0 To ColSet.GetUpperBound(0)
            Try
                Dim col = GridEx1.RootTable.Columns(ColSet(i)._Name)
                ' An empty format keeps the grid's own format; the same string feeds the total
                ' row, so sums read like the cells above them.
                If Not String.IsNullOrEmpty(ColSet(i)._FormatString) Then
                    col.FormatString = ColSet(i)._FormatString
                    col.TotalFormatString = ColSet(i)._FormatString
                End If


                ' The "EDIT" tooltip is a marker: MakeUpColumn_EditMode reads it later to decide
                ' which plain columns become editable.
                If ColSet(i)._editable Then
                    col.HeaderToolTip = "EDIT"

                End If
                ' Any total other than None also right-aligns the column.
                If ColSet(i)._agregate <> AggregateFunction.None Then
                    col.AggregateFunction = ColSet(i)._agregate
                    col.TextAlignment = TextAlignment.Far
                End If
                ' Pulls an analysis code (a letter from the class plus a digit) that follows
                ' "ANAL_", "ANAL", "Anal" or any non-alphanumeric character. Matching is
                ' case-sensitive, which is why both spellings are listed. "AnalT3" gives "T3" and
                ' "ANAL_M1" gives "M1". A name like "Period" gives an empty string and falls
                ' through to the LinkSources caption below.
                ndName = Regex.Match(ColSet(i)._Name, "(?<=ANAL_)[A,T,M,I,C,Q,F,S][0-9]|(?<=ANAL)[A,T,M,I,C,Q,F,S][0-9]|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,S][0-9]|(?<=Anal)[A,T,M,I,C,Q,F,S][0-9]").ToString
                If Not String.IsNullOrEmpty(ndName) Then
                    ' A T code is skipped when its C counterpart is defined: for "T3" the list is
                    ' checked for "C3", and if found the column keeps its current caption and
                    ' visibility.
                    If ndName.StartsWith("T") Then
                        If CYTERIA.BO.LA.NDInfoList.ContainsCode(ndName.Replace("T", "C")) Then Continue For
                    End If
                    ' A defined code (non-empty Category) gives its description as caption; an
                    ' undefined code hides the column. Continue For then skips the LinkSources
                    ' lookup, so an analysis column never gets a resource caption.
                    Dim ndInfo = CYTERIA.BO.LA.NDInfoList.GetNDInfo(ndName)
                    If ndInfo.Category <> "" Then
                        col.Caption = ndInfo.Description
                    Else
                        col.Visible = False
                    End If
                    Continue For
                End If
                ' Other columns get a localized caption only when LinkSources maps the name to a
                ' source code; otherwise the caption stays as it was.
                LFName = LinkSources.GetSourceCodeByKey(ColSet(i)._Name)
                If Not String.IsNullOrEmpty(LFName) Then
                    col.Caption = SatResourceProxy.ResStr(LFName)
                End If
                col = Nothing
            Catch ex1 As Exception
                ' A failing entry is logged with its name and index and the loop goes on; the
                ' inner Try keeps a failure of that second log call from escaping.
                TextLogger.Log(ex1)
                Try
                    TextLogger.Log(String.Format("error on {0} column no : {1}", ColSet(i)._Name, i))
                Catch ex2 As Exception
                End Try
            End Try
        Next i
    End Sub


    <Runtime.CompilerServices.Extension()> _
    Public Sub Add_F5Filter(ByRef Gridex1 As GridEX, StartFormValue As String)
        If Gridex1 Is Nothing Then
            Exit Sub
        ElseIf Gridex1.RootTable Is Nothing Then
            Exit Sub
        End If
        Try


            If Not Gridex1.RootTable.Columns.Contains("Code") Then
                Exit Sub
            End If
            Gridex1.RootTable.ApplyFilter(New GridEXFilterCondition(Gridex1.RootTable.Columns("Code"), ConditionOperator.LessThan, StartFormValue))
        Catch ex As Exception
            Throw New Exception("Can not filter by Code", ex)
        End Try

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub SetKryptonThemes(ByRef GridEx1 As GridEX)
        GridEx1.AllowRemoveColumns = InheritableBoolean.True
        If GridEx1 Is Nothing Then Exit Sub

        ' Every branch and the shared styling below read colors from the current global palette;
        ' the colors are copied onto the grid at call time.
        Dim p As IPalette = KryptonManager.CurrentGlobalPalette
        Try


            ' The mode decides how much of the grid follows the palette. Office 2007 modes and
            ' Custom set a custom Office2007 scheme from the palette. Sparkle modes do the same
            ' but use a light gray header. Professional Office 2003 and System only change the
            ' visual style. Any other mode keeps the style and copies header and grid line colors.
            Select Case CInt(KM.GlobalPaletteMode)
                Case PaletteModeManager.Office2007Blue, PaletteModeManager.Office2007Silver, PaletteModeManager.Office2007Black, PaletteModeManager.Custom


                    GridEx1.VisualStyle = VisualStyle.Office2007
                    GridEx1.Office2007ColorScheme = Office2007ColorScheme.Custom
                    GridEx1.Office2007CustomColor = p.GetBackColor2(CType(45, PaletteBackStyle), PaletteState.Normal)
                    GridEx1.HeaderFormatStyle.BackColor = p.GetBackColor2(CType(45, PaletteBackStyle), PaletteState.Normal)
                    GridEx1.HeaderFormatStyle.ForeColor = p.GetContentShortTextColor1(CType(45, PaletteContentStyle), PaletteState.Normal)
                    GridEx1.GridLineColor = p.GetBorderColor1(CType(16, PaletteBorderStyle), PaletteState.Normal)
                Case PaletteModeManager.SparkleBlue, PaletteModeManager.SparkleOrange, PaletteModeManager.SparklePurple


                    GridEx1.VisualStyle = VisualStyle.Office2007
                    GridEx1.Office2007ColorScheme = Office2007ColorScheme.Custom
                    GridEx1.Office2007CustomColor = p.GetBackColor2(CType(45, PaletteBackStyle), PaletteState.Normal)
                    GridEx1.HeaderFormatStyle.BackColor = Color.LightGray
                    GridEx1.HeaderFormatStyle.ForeColor = p.GetContentShortTextColor1(CType(45, PaletteContentStyle), PaletteState.Normal)
                    GridEx1.GridLineColor = p.GetBorderColor1(CType(16, PaletteBorderStyle), PaletteState.Normal)
                Case PaletteModeManager.ProfessionalOffice2003

                    GridEx1.VisualStyle = VisualStyle.Office2007
                Case PaletteModeManager.ProfessionalSystem
                    GridEx1.VisualStyle = VisualStyle.Office2003
                Case Else
                    GridEx1.HeaderFormatStyle.BackColor = p.GetBackColor2(CType(45, PaletteBackStyle), PaletteState.Normal)
                    GridEx1.HeaderFormatStyle.ForeColor = p.GetContentShortTextColor1(CType(45, PaletteContentStyle), PaletteState.Normal)
                    GridEx1.GridLineColor = p.GetBorderColor1(CType(16, PaletteBorderStyle), PaletteState.Normal)
            End Select
            ' Selection and group-total styling apply for every mode, after the branch.
            GridEx1.SelectedFormatStyle.BackColor = p.GetBackColor2(CType(0, PaletteBackStyle), CType(4100, PaletteState))
            GridEx1.SelectedFormatStyle.ForeColor = p.GetContentShortTextColor1(CType(35, PaletteContentStyle), PaletteState.Normal)

            GridEx1.GroupTotalRowFormatStyle.BackColor = p.GetBackColor1(CType(16, PaletteBackStyle), PaletteState.Normal)
            GridEx1.GroupTotalRowFormatStyle.FontBold = Janus.Windows.GridEX.TriState.True

        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub
    <Runtime.CompilerServices.Extension()> _
    Public Sub SetGridGlobalProperties(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing Then
            Exit Sub
        End If
        With GridEx1
            .AllowRemoveColumns = InheritableBoolean.True
            .AllowAddNew = InheritableBoolean.False
            .GroupTotals = GroupTotals.Automatic
            .TotalRow = InheritableBoolean.True
            .RecordNavigator = True
            .ThemedAreas = CType(1023, ThemedArea)
            .GroupRowVisualStyle = GroupRowVisualStyle.Outlook2003
            .AlternatingColors = True
            .RowHeaders = InheritableBoolean.True
            .AcceptsEscape = True
            .GroupMode = GroupMode.Collapsible
            .HideColumnsWhenGrouped = InheritableBoolean.False
            .HideSelection = HideSelection.Highlight
        End With

    End Sub
    <Runtime.CompilerServices.Extension()> _
    Public Sub Add_UnAllocatedFilter(ByRef Gridex1 As GridEX)
        If Gridex1 Is Nothing OrElse Gridex1.RootTable Is Nothing Then Exit Sub

        If Not Gridex1.RootTable.Columns.Contains("Allocation") Then
            Exit Sub
        End If
        Try
            Gridex1.RootTable.ApplyFilter(New GridEXFilterCondition(Gridex1.RootTable.Columns("Allocation"), ConditionOperator.NotIn, "A,P,C"))
        Catch ex As Exception
            Throw New Exception("Create un allocated filter problem", ex)

        End Try
    End Sub

    ''' <summary>
    ''' Keeps rows whose Status starts with "85" or "05": the second condition is joined to the
    ''' first with Or, and the combined condition replaces the current filter.
    ''' </summary>
    Public Sub Add_FreeInventoryFilter(ByRef Gridex1 As GridEX)
        If Gridex1 Is Nothing OrElse Gridex1.RootTable Is Nothing Then Exit Sub

        If Not Gridex1.RootTable.Columns.Contains("Status") Then
            Exit Sub
        End If
        Try

            Dim col As GridEXColumn = Gridex1.RootTable.Columns("Status")
            Dim fc As New GridEXFilterCondition(col, ConditionOperator.BeginsWith, "85")
            fc.AddCondition(LogicalOperator.Or, New GridEXFilterCondition(col, ConditionOperator.BeginsWith, "05"))
            Gridex1.RootTable.ApplyFilter(fc)
        Catch ex As Exception
            Throw New Exception("Create un allocated filter problem", ex)
        End Try

    End Sub


    ''' <summary>
    ''' Adds three stored filters on Allocation that can be picked later: all rows (an empty
    ''' condition), rows not in A,P,C, and rows in A,P,C. Nothing is added when the Allocation
    ''' column is absent.
    ''' </summary>
    Public Sub Add_ViewlAllStoredFilters(ByRef Gridex1 As GridEX)
        If Gridex1 Is Nothing OrElse Gridex1.RootTable Is Nothing OrElse Not Gridex1.RootTable.Columns.Contains("Allocation") Then
            Exit Sub
        End If
        Try

            Dim col As GridEXColumn = Gridex1.RootTable.Columns("Allocation")
            Dim sfvAll As New GridEXStoredFilter
            sfvAll.Key = "ViewAll"
            sfvAll.Tag = "ViewAlls"
            sfvAll.Description = "View All Items"
            sfvAll.FilterCondition = New GridEXFilterCondition
            Gridex1.RootTable.StoredFilters.Add(sfvAll)

            Dim sfvUAllocated As New GridEXStoredFilter
            sfvUAllocated.Key = "ViewUnAllocated"
            sfvUAllocated.Tag = "ViewUnAllocated"
            sfvUAllocated.Description = "View Unallocated Items"

            sfvUAllocated.FilterCondition = New GridEXFilterCondition(col, ConditionOperator.NotIn, "A,P,C")
            Gridex1.RootTable.StoredFilters.Add(sfvUAllocated)

            Dim sfvAllocated As New GridEXStoredFilter
            sfvAllocated.Key = "ViewAllocated"
            sfvAllocated.Tag = "ViewAllocated"
            sfvAllocated.Description = "View Allocated Items"
            sfvAllocated.FilterCondition = New GridEXFilterCondition(col, ConditionOperator.In, "A,P,C")

            Gridex1.RootTable.StoredFilters.Add(sfvAllocated)
        Catch ex As Exception
            Throw New Exception("Create un allocated filter problem", ex)
        End Try
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub RemoveAllFilters(ByRef Gridex1 As GridEX)

        If Gridex1 Is Nothing OrElse Gridex1.RootTable Is Nothing Then Exit Sub

        Gridex1.RemoveFilters()
        If Gridex1.FilterMode <> FilterMode.None Then
            ' A root table without columns leaves the filter editors as they are.
            If Gridex1.RootTable.Columns Is Nothing Then

            Else
                For Each col As GridEXColumn In Gridex1.RootTable.Columns
                    If col.DataTypeCode = TypeCode.Boolean Then
                        col.FilterEditType = FilterEditType.CheckBox
                        col.FilterRowButtonStyle = FilterRowButtonStyle.CheckBox
                        col.FilterRowComparison = ConditionOperator.Equal
                    Else
                        col.FilterEditType = FilterEditType.ComboBox
                        col.FilterRowButtonStyle = FilterRowButtonStyle.ComboButton
                        col.FilterRowComparison = ConditionOperator.BeginsWith
                    End If
                Next
            End If

        End If

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub SetFirstCurrentCell(ByRef Gridex1 As Janus.Windows.GridEX.GridEX)

        If Gridex1 Is Nothing OrElse Gridex1.RootTable Is Nothing Then Exit Sub

        If Not Gridex1.CurrentRow Is Nothing Then


            Try
                Gridex1.Row = 0
            Catch ex As Exception
                TextLogger.Log(ex)
            End Try
        End If

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub OnOffColumn(ByRef GridEx1 As GridEX, ByVal colKey As String, ByVal onoff As Boolean)
        If String.IsNullOrEmpty(colKey) Then Exit Sub
        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing Then Exit Sub
        If GridEx1.RootTable.Columns.Contains(colKey) Then GridEx1.RootTable.Columns(colKey).Visible = onoff
    End Sub

#End Region

#Region " Live "
    <Runtime.CompilerServices.Extension()> _
    Public Sub DecorQDEXGrid(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)


        Try

            If GridEx1 Is Nothing Then Exit Sub
            SetGridGlobalProperties(GridEx1)
            GridEx1.AllowAddNew = InheritableBoolean.False
            GridEx1.AllowEdit = InheritableBoolean.False
            GridEx1.AllowDelete = InheritableBoolean.False

            DecorateColumnCaption(GridEx1)
            DecorateCurrencyColumnFormat(GridEx1)


        Catch ex As Exception
            TextLogger.Log(ex)
        End Try


    End Sub


    <Runtime.CompilerServices.Extension()> _
    Public Sub Decor_JQ(ByRef GridEx1 As GridEX)

        If GridEx1 Is Nothing Then Exit Sub

        Try
            SetGridGlobalProperties(GridEx1)
            RemoveAllFilters(GridEx1)
            ArrangeMyColumnsWithLayout(GridEx1, LA.JQUI.GridExCol_JQ)
            Localize(GridEx1)

            DecorateMeWithLayout(GridEx1, LA.JQUI.GridExCol_JQ)
            AddRowFormat_Base_On_AllocationMarker(GridEx1)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try

    End Sub
    ''' <summary>
    ''' Adds the Highlight and Lock styles that GridEX1_HighlighStyle needs before rows load.
    ''' ArrangeMyColumnsWithLayout then hides every unlisted column, including the Selector that
    ''' AddSelector placed at position 0, and numbers the listed columns from 1.
    ''' </summary>
    Public Sub Decor_IQ(ByRef GridEx1 As GridEX)
        If GridEx1 Is Nothing Then Exit Sub

        Try
            SetGridGlobalProperties(GridEx1)
            GridEx1.TotalRow = InheritableBoolean.True


            Add_Highlight_Styles(GridEx1)
            AddSelector(GridEx1)
            ArrangeMyColumnsWithLayout(GridEx1, PB.IQUI.GridExCol_IQ)
            DecorateMeWithLayout(GridEx1, PB.IQUI.GridExCol_IQ)
        Catch ex As Exception
            TextLogger.Log(ex)
            Exit Sub
        End Try

    End Sub
    <Runtime.CompilerServices.Extension()> _
    Public Sub Decor_MEGRID(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub
        Try
            SetGridGlobalProperties(GridEx1)
            GridEx1.TotalRow = InheritableBoolean.True
            GridEx1.ColumnAutoResize = True
            DecorateMeWithLayout(GridEx1, GridExCol_MEGRID)

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' Same steps as Decor_MEGRID, using the GridExCol_MH set.
    ''' </summary>
    Public Sub Decor_MH(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub

        Try
            SetGridGlobalProperties(GridEx1)
            GridEx1.TotalRow = InheritableBoolean.True
            GridEx1.ColumnAutoResize = True
            DecorateMeWithLayout(GridEx1, GridExCol_MH)

        Catch ex As Exception

        End Try

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub Decor_JEGRID(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub

        Try
            SetGridGlobalProperties(GridEx1)
            GridEx1.RemoveFilters()
            PositioningColumns(GridEx1, GridExCol_JEGRID)
            DecorateMeWithLayout(GridEx1, GridExCol_JEGRID)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Decorates without positioning, so columns not in GridExCol_JH keep their visibility and
    ''' order.
    ''' </summary>
    Public Sub Decor_JH(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub

        Try
            SetGridGlobalProperties(GridEx1)
            GridEx1.RemoveFilters()
            DecorateMeWithLayout(GridEx1, GridExCol_JH)
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Editable-entry setup: new rows are added at the bottom, filtering and the group-by box are
    ''' off, and Escape is not taken by the grid. The Krypton theme is applied last, so its colors
    ''' sit over these settings; failures are logged.
    ''' </summary>
    Private Sub JV_GridProperty(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        Try
            With GridEx1

                .AllowAddNew = InheritableBoolean.True
                .NewRowPosition = Janus.Windows.GridEX.NewRowPosition.BottomRow
                .FilterMode = Janus.Windows.GridEX.FilterMode.None

                .GroupTotals = Janus.Windows.GridEX.GroupTotals.Automatic

                .GroupByBoxVisible = False

                .TotalRow = InheritableBoolean.True
                .RecordNavigator = True

                .RowHeaders = InheritableBoolean.True
                .AcceptsEscape = False
                .AlternatingColors = True

            End With
            SetKryptonThemes(GridEx1)
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub AddSelector(ByVal GridEx1 As GridEX)
        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing Then Exit Sub


        If Not GridEx1.RootTable.Columns.Contains("Selector") Then
            GridEx1.RootTable.Columns.Add("Selector")
            GridEx1.RootTable.Columns("Selector").ActAsSelector = True
        End If
        With GridEx1.RootTable.Columns("Selector")
            .Position = 0
            .Visible = False
            .InvalidValueAction = InvalidValueAction.SetEditorAsInvalid
            .ShowInFieldChooser = False
        End With
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub ShowSelectColumn(ByRef GridEx1 As GridEX)

        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing Then Exit Sub
        If Not GridEx1.RootTable.Columns.Contains("Selector") Then AddSelector(GridEx1)
        Try
            With GridEx1
                .AllowAddNew = InheritableBoolean.False
                .AllowDelete = InheritableBoolean.False
                With .RootTable.Columns("Selector")
                    .Visible = True
                    .EditType = EditType.CheckBox
                    .Width = 30
                End With
                GridEx1.CurrentColumn = .RootTable.Columns("Selector")

            End With

        Catch ex As Exception

        End Try

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub HideSelectColumn(ByRef GridEx1 As GridEX)
        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing OrElse Not GridEx1.RootTable.Columns.Contains("Selector") Then
            Exit Sub
        End If
        Try
            With GridEx1
                With .RootTable.Columns("Selector")
                    .Visible = False
                End With

            End With

        Catch ex As Exception

        End Try

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub UISheet_Reset(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing OrElse GridEx1.RootTable.Columns Is Nothing Then
            Exit Sub
        End If
        SetToReadOnly(GridEx1)
        For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx1.RootTable.Columns
            col.HeaderImage = Nothing
        Next
        GridEx1.UnCheckAllRecords()
        HideSelectColumn(GridEx1)
    End Sub

#End Region

#Region " BO UI Mode "


    ''' <summary>
    ''' Locks every column, then opens only Allocation as a text box with the miniEdit header image
    ''' and a white background. Grid-level AllowEdit stays on so that one column can take input.
    ''' When the Allocation column is missing, the swallowed exception leaves every column locked.
    ''' </summary>
    Public Sub LQGridAAUIMode(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)

        If GridEx1 Is Nothing Then Exit Sub
        Try
            With GridEx1
                .AllowAddNew = InheritableBoolean.False
                .AllowDelete = InheritableBoolean.False
                .AllowEdit = InheritableBoolean.True
                For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx1.RootTable.Columns
                    col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                Next

                With .RootTable.Columns("Allocation")
                    If Not .Visible Then .Visible = True
                    .EditType = Janus.Windows.GridEX.EditType.TextBox
                    .HeaderImage = velvatix.Helper.SatResourceProxy.ResImg("miniEdit")
                    .CellStyle.BackColor = Color.White
                End With

            End With
        Catch ex As Exception

        End Try

    End Sub



    ''' <summary>
    ''' Same locking, but the only editable column is the Selector checkbox. The grid must already
    ''' hold a Selector column (see AddSelector); otherwise every column is left locked.
    ''' </summary>
    Public Sub LQGridUIGenerating(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub
        Try
            With GridEx1
                .AllowAddNew = InheritableBoolean.False
                .AllowDelete = InheritableBoolean.False
                .AllowEdit = InheritableBoolean.True
                For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx1.RootTable.Columns
                    col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                Next

                With .RootTable.Columns("Selector")
                    .Visible = True
                    .EditType = Janus.Windows.GridEX.EditType.CheckBox
                    .CellStyle.BackColor = Color.White
                End With

            End With
        Catch ex As Exception

        End Try

    End Sub



    ''' <summary>
    ''' Opens DueDate with a calendar drop-down, Descriptn as a text box, and each AnalT column
    ''' whose code is defined and amendable. Every other column is locked and shaded WhiteSmoke.
    ''' </summary>
    Public Sub LQGridUIAmend(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub
        Try
            With GridEx1
                .AllowAddNew = InheritableBoolean.False
                .AllowDelete = InheritableBoolean.False
                .AllowEdit = InheritableBoolean.True
            End With
            Dim nd As NDInfo

            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx1.RootTable.Columns
                Dim str = col.Key
                If str = "DueDate" Then
                    With col
                        .Visible = True
                        .EditType = Janus.Windows.GridEX.EditType.CalendarDropDown
                        .CellStyle.BackColor = Color.White
                    End With
                ElseIf str = "Descriptn" Then
                    With col
                        .EditType = Janus.Windows.GridEX.EditType.TextBox
                        .CellStyle.BackColor = Color.White
                    End With
                ElseIf str = "AnalT0" OrElse str = "AnalT1" OrElse str = "AnalT2" OrElse str = "AnalT3" OrElse str = "AnalT4" OrElse str = "AnalT5" OrElse str = "AnalT6" OrElse str = "AnalT7" OrElse str = "AnalT8" OrElse str = "AnalT9" Then
                    ' The regex takes the code from the key, so "AnalT4" gives "T4". An amendable
                    ' code only whitens the cell and keeps the column's current EditType. A
                    ' non-amendable code locks the column. An undefined code (empty Category)
                    ' leaves the column unchanged.
                    nd = CYTERIA.BO.LA.NDInfoList.GetNDInfo(Regex.Match(col.Key, "T[0-9]").Value)
                    If nd.Category <> "" Then
                        If nd.Amendable Then
                            col.CellStyle.BackColor = Color.White

                        Else
                            col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                        End If
                    End If
                Else
                    col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                    col.CellStyle.BackColor = Color.WhiteSmoke
                End If


            Next
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Cost and value columns are forced visible and editable, RecptRef becomes editable, and each
    ''' AnalM column with a defined, amendable code becomes a combo. Every other column is locked
    ''' and shaded WhiteSmoke.
    ''' </summary>
    Public Sub IQGridUIAmend(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub
        Try
            With GridEx1
                .AllowAddNew = InheritableBoolean.False
                .AllowDelete = InheritableBoolean.False
                .AllowEdit = InheritableBoolean.True
            End With
            Dim nd As NDInfo

            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx1.RootTable.Columns
                Dim str = col.Key
                If str = "StdCost" OrElse str = "StdValue" OrElse str = "LatCost" OrElse str = "LatValue" _
                OrElse str = "AveCost" OrElse str = "AveValue" Then

                    col.Visible = True
                    col.EditType = Janus.Windows.GridEX.EditType.TextBox
                    col.CellStyle.BackColor = Color.White
                ElseIf str = "RecptRef" Then


                    col.EditType = Janus.Windows.GridEX.EditType.TextBox
                    col.CellStyle.BackColor = Color.White

                ElseIf str = "AnalM0" OrElse str = "AnalM1" OrElse str = "AnalM2" OrElse str = "AnalM3" OrElse _
                            str = "AnalM4" OrElse str = "AnalM5" OrElse str = "AnalM6" OrElse str = "AnalM7" OrElse str = "AnalM8" OrElse str = "AnalM9" Then
                    nd = CYTERIA.BO.LA.NDInfoList.GetNDInfo(Regex.Match(col.Key, "M[0-9]").Value)
                    If nd.Category <> "" Then
                        If nd.Amendable Then
                            col.EditType = Janus.Windows.GridEX.EditType.Combo
                            col.CellStyle.BackColor = Color.White
                            ' A NonValidated code drops LimitToList, so a value outside the
                            ' combo's list can be typed; a validated code keeps the limit.
                            If nd.NonValidated Then
                                col.LimitToList = False
                            End If
                        Else
                            col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                        End If
                    End If
                Else
                    col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                    col.CellStyle.BackColor = Color.WhiteSmoke

                End If


            Next
        Catch ex As Exception

        End Try

    End Sub


    ''' <summary>
    ''' Decides one column's edit state for the amend and insert/delete modes. Analysis columns
    ''' follow their NDInfo. Other columns are editable only when DecorateMeWithLayout left the
    ''' "EDIT" tooltip, and then use a checkbox for Boolean data and a text box for everything else.
    ''' </summary>
    Private Sub MakeUpColumn_EditMode(ByRef Col As Janus.Windows.GridEX.GridEXColumn)

        If Col Is Nothing Then Exit Sub
        If Regex.IsMatch(Col.Key, "(?<=ANAL_)[A,T,M,I,C,Q,F,S][0-9]|(?<=ANAL)[A,T,M,I,C,Q,F,S][0-9]|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,S][0-9]|(?<=Anal)[A,T,M,I,C,Q,F,S][0-9]") Then
            ' This regex takes the first letter-digit pair in the key; for "AnalM2" that is "M2",
            ' because the leading "A" is followed by "n", not a digit.
            Dim ndlf = CYTERIA.BO.LA.NDInfoList.GetNDInfo(Regex.Match(Col.Key, "[A,C,I,Q,T,M,F,S][0-9]").Value)
            If ndlf.Category <> "" Then
                ' The column is editable when the code is amendable, is non-validated, or has a
                ' Category holding none of the letters A, C, F, I, Q, S, O. So Category "X" stays
                ' editable even when not amendable, while Category "A" with both flags off is
                ' locked and has its cell style reset.
                If ndlf.Amendable OrElse ndlf.NonValidated OrElse Not Regex.IsMatch(ndlf.Category, "[A,C,F,I,Q,S,O]") Then
                    Col.HeaderImage = velvatix.Helper.SatResourceProxy.ResImg("miniEdit")
                    Col.EditType = Janus.Windows.GridEX.EditType.TextBox
                Else
                    Col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                    Col.CellStyle.Reset()
                End If
            Else
                ' An undefined code (empty Category) hides the column.
                Col.Visible = False
            End If

        Else
            ' A tooltip other than "EDIT" locks the column and resets its cell style; a column
            ' with no tooltip is locked but keeps its style.
            If Col.HeaderToolTip IsNot Nothing Then
                If Col.HeaderToolTip = "EDIT" Then
                    Col.HeaderImage = velvatix.Helper.SatResourceProxy.ResImg("miniEdit")
                    If Col.DataTypeCode = TypeCode.Boolean Then
                        Col.EditType = Janus.Windows.GridEX.EditType.CheckBox
                    Else
                        Col.EditType = Janus.Windows.GridEX.EditType.TextBox
                    End If

                Else
                    Col.EditType = Janus.Windows.GridEX.EditType.NoEdit
                    Col.CellStyle.Reset()
                End If
            Else

                Col.EditType = Janus.Windows.GridEX.EditType.NoEdit
            End If

        End If
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub UISheet_Amend(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)

        If GridEx1 Is Nothing Then Exit Sub
        Try
            SetToEditable(GridEx1)
            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx1.RootTable.Columns
                MakeUpColumn_EditMode(col)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Opens one column by key, as a checkbox for Boolean data and a text box otherwise, and adds
    ''' the miniEdit header image. Any failure is ignored.
    ''' </summary>
    Public Sub MakeColumnEditable(ByRef GridEx1 As Janus.Windows.GridEX.GridEX, ByVal Key As String)
        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing Then Exit Sub
        Try

            Dim col = GridEx1.RootTable.Columns(Key)
            If col.DataTypeCode = TypeCode.Boolean Then
                col.EditType = Janus.Windows.GridEX.EditType.CheckBox
            Else
                col.EditType = Janus.Windows.GridEX.EditType.TextBox
            End If

            col.HeaderImage = velvatix.Helper.SatResourceProxy.ResImg("miniEdit")
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Reverse of MakeColumnEditable: locks the column, drops the header image and resets its cell
    ''' style.
    ''' </summary>
    Public Sub MakeColumnReadOnly(ByRef GridEx1 As Janus.Windows.GridEX.GridEX, ByVal Key As String)
        If GridEx1 Is Nothing OrElse GridEx1.RootTable Is Nothing Then Exit Sub
        Try
            With GridEx1.RootTable.Columns(Key)
                .EditType = Janus.Windows.GridEX.EditType.NoEdit
                .HeaderImage = Nothing
                .CellStyle.Reset()
            End With
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Turns on add, delete and edit for the grid, then applies the same per-column rules as
    ''' UISheet_Amend.
    ''' </summary>
    Public Sub UISheet_InsertDelete(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1 Is Nothing Then Exit Sub
        Try

            With GridEx1
                .AllowAddNew = InheritableBoolean.True
                .AllowDelete = InheritableBoolean.True
                .AllowEdit = InheritableBoolean.True
            End With
            For Each col As Janus.Windows.GridEX.GridEXColumn In GridEx1.RootTable.Columns
                MakeUpColumn_EditMode(col)
            Next

        Catch ex As Exception

        End Try

    End Sub


#End Region

#Region " LF DR UI Mode"
    <Runtime.CompilerServices.Extension()> _
    Public Sub DecorateInfoGrid(ByRef GridEx1 As GridEX)
        If GridEx1.RootTable Is Nothing OrElse GridEx1.RootTable.Columns.Count <= 0 Then
            Exit Sub
        End If
        With GridEx1
            .RowHeaders = InheritableBoolean.True
            .FilterMode = FilterMode.Automatic
            .EditMode = EditMode.OnProgrammaticChange
            .AllowAddNew = InheritableBoolean.False
            .AllowDelete = InheritableBoolean.False

            .RecordNavigator = True

            ' The search column is the first in the column collection, taken before the three
            ' moves below.
            .SearchColumn = .RootTable.Columns(0)
            .IncrementalSearchMode = IncrementalSearchMode.ColumnValue
            .AllowRemoveColumns = InheritableBoolean.True
            Dim colNamesEx As List(Of String) = .RootTable.Columns.Cast(Of GridEXColumn).Select(Function(col) col.Key).ToList
            ' The moves run in this order, so when all three keys are present Code ends at 0,
            ' LookUp at 1 and Description at 2.
            If colNamesEx.Contains("Code") Then .RootTable.Columns("Code").Position = 0
            If colNamesEx.Contains("LookUp") Then .RootTable.Columns("LookUp").Position = 1
            If colNamesEx.Contains("Description") Then .RootTable.Columns("Description").Position = 2

            For Each c As GridEXColumn In .RootTable.Columns
                c.FilterEditType = FilterEditType.ComboBox
                c.FilterRowButtonStyle = FilterRowButtonStyle.ComboButton
                c.FilterRowComparison = ConditionOperator.BeginsWith
                ' Captions come from resources keyed by the column key.
                c.Caption = SatResourceProxy.ResStr(c.Key)

                ' Whatever sits at positions 0 to 2 after the moves above is hidden, together
                ' with the listed keys, unless those three are all the list has (a SimpleInfo
                ' list, whose rows would show no column).
                If (c.Position <= 2 AndAlso .RootTable.Columns.Count > 3) _
                Or c.Key = "Status" _
                Or c.Key = "Suspend" _
                Or c.Key = "Category" _
                Or c.Key = "DataAccessGroup" _
                Or c.Key = "Telephone" _
                Or c.Key = "Contact" _
                Or c.Key = "Mode" _
                Or c.Key = "NextNumber" _
                Or c.Key = "UseDaily" _
                Or c.Key = "DayLimit" _
                Or c.Key = "FromAcct" _
                Or c.Key = "ToAcct" _
                Or c.Key = "AccntType" _
                Then
                    c.Visible = False
                End If

            Next

            ' Format conditions and the self-reference check run after the column loop, on the
            ' final column list.
            AddRowFormatCondition_ClosedItem(GridEx1)


            ShowMeAsSelfReference(GridEx1)

            .HideSelection = HideSelection.Highlight
        End With

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub DecorateColumnCaption(ByVal Gridex1 As GridEX, Optional ByVal show As Boolean = True)
        If Gridex1.RootTable Is Nothing OrElse Gridex1.RootTable.Columns.Count <= 0 Then
            Exit Sub
        End If
        Dim ndName = String.Empty
        For Each c As GridEXColumn In Gridex1.RootTable.Columns
            Dim colKey = c.Key
            ' The "txt" prefix is stripped and PascalConv applied before matching, but the
            ' resource caption below uses the original key. This class has D where
            ' DecorateMeWithLayout's has S, so D codes count as analysis codes here and S codes do
            ' not.
            colKey = PascalConv(Regex.Replace(colKey, "^txt", String.Empty))

            ndName = Regex.Match(colKey, "(?<=ANAL_)[A,T,M,I,C,Q,F,D][0-9]|(?<=ANAL)[A,T,M,I,C,Q,F,D][0-9]|(?<=[^A-Za-z0-9])[A,T,M,I,C,Q,F,D][0-9]|(?<=Anal)[A,T,M,I,C,Q,F,D][0-9]").ToString
            If Not String.IsNullOrEmpty(ndName) Then
                If CYTERIA.BO.LA.NDInfoList.ContainsCode(ndName) Then
                    If show Then c.Visible = True
                    c.Caption = CYTERIA.BO.LA.NDInfoList.GetDescription(ndName)
                Else
                    c.Visible = False
                End If
            Else
                c.Caption = SatResourceProxy.ResStr(c.Key)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Rewrites columns whose format is "c". Keys matching the amount pattern use DecimalPlaces,
    ''' other-amount keys use a fixed two decimals, and the rest use DecimalPlaces_Business. Each
    ''' rewritten column is right-aligned and summed, and the first matching branch wins.
    ''' </summary>
    Public Sub DecorateCurrencyColumnFormat(ByVal Gridex1 As GridEX)
        If Gridex1.RootTable Is Nothing OrElse Gridex1.RootTable.Columns.Count <= 0 Then
            Exit Sub
        End If
        ' Each format has three sections (positive, negative, zero), and a zero section of "#"
        ' shows zero as blank. With AmountFormat, 1234.5 shows "1,234.50", -1234.5 shows
        ' "-1,234.50" and 0 shows nothing.
        Dim BVFormat = "#,##0." & FitRight("", velvatixContext.DecimalPlaces_Business, "#"c) & ";-#,##0." & FitRight("", velvatixContext.DecimalPlaces_Business, "#"c) & ";#"
        Dim AMTFormat = "#,##0." & FitRight("", velvatixContext.DecimalPlaces, "#"c) & ";-#,##0." & FitRight("", velvatixContext.DecimalPlaces, "#"c) & ";#"
        Dim AmountFormat = "#,##0.00;-#,##0.00;#"
        For Each col As GridEXColumn In Gridex1.RootTable.Columns
            ' Every column, formatted or not, stays visible when the grid is grouped by it.
            col.HideWhenGrouped = InheritableBoolean.False
            If col.FormatString = "c" Then
                If col.Key.MatchesRegExp("AMOUNT|BASE_AMOUNT|BaseAmount", False) Then
                    col.FormatString = AMTFormat
                    col.TotalFormatString = AMTFormat
                ElseIf col.Key.MatchesRegExp("OTHER_AMT|OtherAmount", False) Then
                    col.FormatString = AmountFormat
                    col.TotalFormatString = AmountFormat
                Else
                    col.FormatString = BVFormat
                    col.TotalFormatString = BVFormat
                End If

                col.TextAlignment = TextAlignment.Far
                col.AggregateFunction = AggregateFunction.Sum
            End If
        Next
    End Sub

    ''' <summary>
    ''' Same formats and branches as DecorateCurrencyColumnFormat, but columns are chosen by Double
    ''' or Decimal data type instead of a "c" format string, so existing formats on such columns are
    ''' overwritten.
    ''' </summary>
    Public Sub DecorateDoubleColumnFormat(ByVal Gridex1 As GridEX)
        If Gridex1.RootTable Is Nothing OrElse Gridex1.RootTable.Columns.Count <= 0 Then
            Exit Sub
        End If
        Dim BVFormat = "#,##0." & FitRight("", velvatixContext.DecimalPlaces_Business, "#"c) & ";-#,##0." & FitRight("", velvatixContext.DecimalPlaces_Business, "#"c) & ";#"
        Dim AMTFormat = "#,##0." & FitRight("", velvatixContext.DecimalPlaces, "#"c) & ";-#,##0." & FitRight("", velvatixContext.DecimalPlaces, "#"c) & ";#"
        Dim AmountFormat = "#,##0.00;-#,##0.00;#"
        For Each col As GridEXColumn In Gridex1.RootTable.Columns
            col.HideWhenGrouped = InheritableBoolean.False
            If col.DataTypeCode = TypeCode.Double OrElse col.DataTypeCode = TypeCode.Decimal Then

                If col.Key.MatchesRegExp("AMOUNT|BASE_AMOUNT|BaseAmount", False) Then
                    col.FormatString = AMTFormat
                    col.TotalFormatString = AMTFormat
                ElseIf col.Key.MatchesRegExp("OTHER_AMT|OtherAmount", False) Then
                    col.FormatString = AmountFormat
                    col.TotalFormatString = AmountFormat
                Else
                    col.FormatString = BVFormat
                    col.TotalFormatString = BVFormat
                End If

                col.TextAlignment = TextAlignment.Far
                col.AggregateFunction = AggregateFunction.Sum
            End If
        Next
    End Sub

    ''' <summary>
    ''' Expects Code, LookUp and Description columns and hides them; without a Try, a failure
    ''' reaches the caller. Every column's filter editor becomes a combo.
    ''' </summary>
    Public Sub DecorateReportGrid(ByRef GridEx1 As GridEX)
        GridEx1.FilterMode = FilterMode.Automatic
        GridEx1.Focus()
        GridEx1.EditMode = EditMode.OnProgrammaticChange
        GridEx1.AllowAddNew = InheritableBoolean.False
        GridEx1.AllowDelete = InheritableBoolean.False
        GridEx1.RootTable.Columns("Code").Visible = False
        GridEx1.RootTable.Columns("LookUp").Visible = False
        GridEx1.RootTable.Columns("Description").Visible = False
        For Each c As GridEXColumn In GridEx1.RootTable.Columns
            c.FilterEditType = FilterEditType.ComboBox
        Next
    End Sub


    <Runtime.CompilerServices.Extension()> _
    Public Sub DecoratePreviewGrid(ByRef GridEx1 As GridEX)
        GridEx1.AlternatingColors = True
        GridEx1.ColumnAutoResize = False

        GridEx1.Focus()
        GridEx1.EditMode = EditMode.OnProgrammaticChange
        GridEx1.AllowAddNew = InheritableBoolean.False
        GridEx1.AllowDelete = InheritableBoolean.False
        GridEx1.RecordNavigator = True
        GridEx1.TotalRow = InheritableBoolean.True

        For Each c As GridEXColumn In GridEx1.RootTable.Columns
            c.FilterEditType = FilterEditType.ComboBox

        Next


        DecorateColumnCaption(GridEx1)


    End Sub


    <Runtime.CompilerServices.Extension()> _
    Public Sub GridEX1_GroupHeaderDescription(ByRef GridEx1 As Janus.Windows.GridEX.GridEX, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        Try


            If Not e.Row.RowType.Equals(RowType.GroupHeader) Then Exit Sub
            If Not e.Row.Table.Equals(GridEx1.RootTable) Then Exit Sub
            Dim grOldValue As String = e.Row.GroupValue.ToString
            Dim grColumn As GridEXColumn = e.Row.Group.Column
            Dim lfCode = String.Empty
            Dim LFList As Object
            If grColumn.Tag IsNot Nothing Then
                lfCode = grColumn.Tag.ToString
                LFList = LinkSources.DetectInfoListBySourceCode(lfCode)
            Else

                lfCode = grColumn.Key
                LFList = LinkSources.DetectInfoListBySourceCode(LinkSources.GetSourceCodeByKey(lfCode))
            End If
            If LFList Is Nothing Then Return
            Dim strOldVal As String = Nz(grOldValue, String.Empty).TrimEnd

            ' An empty list still labels the header: a blank value reads as the "Empty" resource,
            ' and any other value as the value plus the "No Desc" resource.
            If TypeOf (LFList) Is IList AndAlso LFList.Count = 0 Then
                If String.IsNullOrEmpty(strOldVal) Then
                    e.Row.GroupCaption = SatResourceProxy.ResStr("Empty")
                Else
                    e.Row.GroupCaption = String.Format("{0} - {1}", strOldVal, SatResourceProxy.ResStr("No Desc"))
                End If
                Return
            End If

            ' Lists of IInfo are scanned below. Any other object, or a list of other items,
            ' supplies the description through a GetDescription method when it has one, passed
            ' through DNz with an empty-string default.
            If TypeOf (LFList) Is IList AndAlso LFList.Count > 0 AndAlso TypeOf (LFList(0)) Is IInfo Then
            Else
                e.Row.GroupCaption = String.Format("{0} - {1}", strOldVal, DNz(velvatixMethodCaller.CallMethodIfImplemented(LFList, "GetDescription", strOldVal), String.Empty))

                Exit Sub
            End If
            Dim descriptionDetected As Boolean = False
            For Each LF As IInfo In LFList
                ' Codes are compared exactly against the group value with trailing spaces trimmed.
                ' For example, value "AB  " with an item coded "AB" and described "Alpha" gives
                ' "AB - Alpha"; the first match wins.
                If LF.Code.Equals(grOldValue.TrimEnd) Then
                    e.Row.GroupCaption = String.Format("{0} - {1}", strOldVal, LF.Description)
                    descriptionDetected = True
                    Exit For
                End If
            Next
            ' No matching code falls back to the same "Empty" or "No Desc" captions used for an
            ' empty list.
            If Not descriptionDetected Then
                If String.IsNullOrEmpty(strOldVal) Then
                    e.Row.GroupCaption = SatResourceProxy.ResStr("Empty")
                Else
                    e.Row.GroupCaption = String.Format("{0} - {1}", strOldVal, SatResourceProxy.ResStr("No Desc"))
                End If
            End If
        Catch ex As Exception
            TextLogger.Log(ex)
        End Try
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub GridEX1_HighlighStyle(ByRef GridEx1 As Janus.Windows.GridEX.GridEX, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        If Not e.Row.Table.Equals(GridEx1.RootTable) Then Exit Sub

        If Not e.Row.RowType = RowType.Record Then Exit Sub
        If e.Row.DataRow Is Nothing Then Exit Sub

        Try


            If TypeOf (e.Row.DataRow) Is Csla.Core.IEditableBusinessObject AndAlso (CBool(e.Row.DataRow.isNew) OrElse CBool(e.Row.DataRow.isDirty)) Then
                e.Row.RowStyle = GridEx1.FormatStyles(STR_HighlightStyle)
            End If


        Catch ex As Exception


        End Try

    End Sub


    <Runtime.CompilerServices.Extension()> _
    Public Sub GridEX1_ExplodableStyle(ByRef GridEx1 As Janus.Windows.GridEX.GridEX, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs)
        If e.Row Is Nothing OrElse e.Row.DataRow Is Nothing Then
            Exit Sub
        End If


        If TypeOf (e.Row.DataRow) Is IA Then
            If CType(e.Row.DataRow, IA).Explodable Then
                e.Row.RowStyle = GridEx1.FormatStyles(STR_ExplodableStyle)
            End If
        End If

    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub Add_Highlight_Styles(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        Dim _HighlightColor As System.Drawing.Color = Color.SlateBlue
        GridEx1.FormatStyles.Add(New GridEXFormatStyle With {.ForeColor = _HighlightColor, .Key = STR_HighlightStyle})
        Dim BackColor As System.Drawing.Color = KryptonManager.CurrentGlobalPalette.GetBackColor1(CType(0, PaletteBackStyle), PaletteState.Disabled)
        Dim ForeColor As System.Drawing.Color = KryptonManager.CurrentGlobalPalette.GetContentShortTextColor1(CType(0, PaletteContentStyle), PaletteState.Disabled)
        GridEx1.FormatStyles.Add(New GridEXFormatStyle With {.ForeColor = ForeColor, .BackColor = BackColor, .Key = STR_Lock})
    End Sub
    <Runtime.CompilerServices.Extension()> _
    Public Sub Add_Explodable_Styles(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        GridEx1.FormatStyles.Add(New GridEXFormatStyle With {.ForeColor = Color.Maroon, .FontBold = Janus.Windows.GridEX.TriState.True, .Key = STR_ExplodableStyle})
    End Sub
    ''' <summary>
    ''' Rows with Status equal to 1, or with Suspend starting with "C", render bold brown. Each
    ''' condition is added only when its column exists.
    ''' </summary>
    Private Sub AddRowFormatCondition_ClosedItem(ByRef GridEx1 As GridEX)
        If GridEx1.RootTable Is Nothing Then Exit Sub
        If GridEx1.RootTable.Columns.Contains("Status") Then
            Dim fm1 As New GridEXFormatCondition(GridEx1.RootTable.Columns("Status"), ConditionOperator.Equal, 1)
            fm1.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
            fm1.FormatStyle.ForeColor = Color.Brown
            GridEx1.RootTable.FormatConditions.Add(fm1)
        End If
        If GridEx1.RootTable.Columns.Contains("Suspend") Then
            Dim fm2 As New GridEXFormatCondition(GridEx1.RootTable.Columns("Suspend"), ConditionOperator.BeginsWith, "C")
            fm2.FormatStyle.FontBold = Janus.Windows.GridEX.TriState.True
            fm2.FormatStyle.ForeColor = Color.Brown
            GridEx1.RootTable.FormatConditions.Add(fm2)
        End If
    End Sub

    <Runtime.CompilerServices.Extension()> _
    Public Sub AddRowFormat_Base_On_AllocationMarker(ByRef GridEx1 As Janus.Windows.GridEX.GridEX)
        If GridEx1.RootTable Is Nothing Then Exit Sub
        If GridEx1.RootTable.Columns.Contains("Allocation") Then
            Dim col2 As GridEXColumn = GridEx1.RootTable.Columns("Allocation")
            Dim fm3 As New GridEXFormatCondition(col2, ConditionOperator.In, "A,P")
            fm3.FormatStyle.FontItalic = Janus.Windows.GridEX.TriState.True
            fm3.FormatStyle.ForeColor = Color.Gray
            fm3.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
            GridEx1.RootTable.FormatConditions.Add(fm3)
            Dim fm1 As New GridEXFormatCondition(col2, ConditionOperator.BeginsWith, "C")
            fm1.FormatStyle.ForeColor = Color.Red
            fm1.FormatStyle.FontStrikeout = Janus.Windows.GridEX.TriState.True
            GridEx1.RootTable.FormatConditions.Add(fm1)
        End If

    End Sub

    ''' <summary>
    ''' Turns the root table into a single-table tree when a column key starts with "Parent" (any
    ''' case) and the rest of that key names another column. With "ParentCode" and "Code",
    ''' ParentDataMember becomes "Code" and ChildDataMember "ParentCode". Only the first
    ''' Parent-prefixed key is tried, and rows whose parent is not found show at the root.
    ''' </summary>
    Public Sub ShowMeAsSelfReference(ByVal Gridex1 As GridEX)
        If Gridex1 Is Nothing OrElse Gridex1.RootTable Is Nothing Then Exit Sub
        Dim colNamesEx As List(Of String) = Gridex1.RootTable.Columns.Cast(Of GridEXColumn).Select(Function(col) col.Key).ToList

        Dim child = colNamesEx.Where(Function(colname) Regex.IsMatch(colname, "^Parent", RegexOptions.IgnoreCase)).Take(1)
        If child.Count <= 0 Then Exit Sub

        ' The prefix is removed ignoring case, but Contains compares exactly, so "PARENTcode"
        ' looks for a column named "code".
        Dim parent = Regex.Replace(child.ElementAtOrDefault(0), "^Parent", String.Empty, RegexOptions.IgnoreCase)
        If Not colNamesEx.Contains(parent) Then Exit Sub

        With Gridex1.RootTable
            .HierarchicalMode = HierarchicalMode.SingleTableSelfReference
            .SelfReferencingSettings.TreatOrphanRowsAsRoot = True

            .SelfReferencingSettings.ParentDataMember = parent
            .SelfReferencingSettings.ChildDataMember = child.ElementAtOrDefault(0)
            .SelfReferencingSettings.AutoSizeColumnOnExpand = True
        End With

    End Sub
#End Region

End Module
