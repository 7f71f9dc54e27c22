' Edits a single settings record per BE code, stored as one SSRFMSC row whose SUN_DB and
' KEY_FIELDS both hold the code and whose SUN_TB is "MVV". The seven text properties are unpacked
' from and packed back into the row's SUN_DATA string by ClassSchema field name, and the
' validation rules come from the same schema. Fetch reads the row through a LINQ data context,
' while insert and update both pack the fields and call one stored procedure. An Exists command
' checks for the row, and the IGenPartObject members let generic code load and name this object.
Imports Csla
Imports Csla.Data
Imports System.Data.SqlClient

Imports System.Windows.Forms
Imports velvatix.Helper
Imports System.Linq
Imports System.Linq.Expressions
Imports HE = velvatix.BO.HE

Namespace PI
<Serializable()> _
Public Class MV
	Inherits BusinessBase(Of MV)
    Implements IGenPartObject

#Region "Shared Variables, Constants"
    Private Const STR_MVV = "MVV"
	Private Const STR_MAC As String = "MAC"
	Private Const STR_MV As String = "MV"
#End Region

#Region "Business Interface"

    ''' <summary>
    ''' BE code the record belongs to; it is the fetch filter, the key for saves and the object
    ''' identity, and CloneMV is the only member here that changes it after construction.
    ''' </summary>
    Friend _DTB As String = String.Empty
    Private _value1Name As String = String.Empty
    Private _value1 As String = String.Empty
    Private _value2Name As String = String.Empty
    Private _value2 As String = String.Empty
    Private _value3Name As String = String.Empty
    Private _value3 As String = String.Empty
    ''' <summary>
    ''' Packed SUN_DATA text as last read; the properties are written back into it before each save.
    ''' </summary>
    Private _data As String = String.Empty
    Private _purchasingCost As String = String.Empty

    Public Property Value1Name() As String
        Get
            CanReadProperty("Value1Name", True)
            Return _value1Name
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value1Name", True)
            ' Null is stored as empty so the Equals check never meets Nothing, and
            ' PropertyHasChanged fires only on a real change, marking the object dirty and
            ' rerunning its rules; the other properties follow the same pattern.
            If Value Is Nothing Then Value = String.Empty
            If Not _value1Name.Equals(Value) Then
                _value1Name = Value
                PropertyHasChanged("Value1Name")
            End If
        End Set
    End Property

    Public Property Value1() As String
        Get
            CanReadProperty("Value1", True)
            Return _value1
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value1", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value1.Equals(Value) Then
                _value1 = Value
                PropertyHasChanged("Value1")
            End If
        End Set
    End Property

    Public Property Value2Name() As String
        Get
            CanReadProperty("Value2Name", True)
            Return _value2Name
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value2Name", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value2Name.Equals(Value) Then
                _value2Name = Value
                PropertyHasChanged("Value2Name")
            End If
        End Set
    End Property

    Public Property Value2() As String
        Get
            CanReadProperty("Value2", True)
            Return _value2
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value2", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value2.Equals(Value) Then
                _value2 = Value
                PropertyHasChanged("Value2")
            End If
        End Set
    End Property

    Public Property Value3Name() As String
        Get
            CanReadProperty("Value3Name", True)
            Return _value3Name
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value3Name", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value3Name.Equals(Value) Then
                _value3Name = Value
                PropertyHasChanged("Value3Name")
            End If
        End Set
    End Property

    Public Property Value3() As String
        Get
            CanReadProperty("Value3", True)
            Return _value3
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("Value3", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _value3.Equals(Value) Then
                _value3 = Value
                PropertyHasChanged("Value3")
            End If
        End Set
    End Property

    Public Property PurchasingCost() As String
        Get
            CanReadProperty("PurchasingCost", True)
            Return _purchasingCost
        End Get
        Set(ByVal Value As String)
            CanWriteProperty("PurchasingCost", True)
            If Value Is Nothing Then Value = String.Empty
            If Not _purchasingCost.Equals(Value) Then
                _purchasingCost = Value
                PropertyHasChanged("PurchasingCost")
            End If
        End Set
    End Property

    ''' <summary>
    ''' Identity is the BE code, so two MV objects for the same code count as the same object.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object

        Return _DTB

    End Function

#End Region

#Region "Validation Rules"

    Private Sub AddSharedCommonRules()
        ' Rules are driven by the field schema: a Required field gets StringRequired and a field
        ' with a regex pattern gets RegExMatch, so changing the schema changes validation without
        ' touching this class.
        For Each fld As ClassField In ClassSchema(Of MV)._fieldList
            If fld.Required Then
                Me.ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, fld.FieldName)
            End If
            If Not String.IsNullOrEmpty(fld.RegexPattern) Then
                Me.ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.RegExMatch, _
                    New Csla.Validation.CommonRules.RegExRuleArgs(fld.FieldName, fld.RegexPattern))
            End If
        Next
    End Sub

    Protected Overrides Sub AddBusinessRules()

        AddSharedCommonRules()

        MyBase.AddBusinessRules()

    End Sub

#End Region

#Region "Authorization Rules"

    Protected Overrides Sub AddAuthorizationRules()
    End Sub

#End Region

#Region "Constructor and DataPortal Create"

	Private Sub New()

        _DTB = Context.CurrentBECode

	End Sub

    ''' <summary>
    ''' Builds an instance directly, without the data portal, so DataPortal_Create is skipped and
    ''' rules are not checked up front, unlike NewMV.
    ''' </summary>
    Public Shared Function BlankMV() As MV
        Return New MV
    End Function

	Public Shared Function NewMV() As MV
		Return DataPortal.Create(Of MV)(New Criteria)
	End Function

#End Region

#Region "Factory Methods"

    Public Shared Function NewBO() As MV
        Return NewMV()
    End Function

    Public Shared Function GetMV() As MV
        Return DataPortal.Fetch(Of MV)(New Criteria)
    End Function

    Public Shared Function GetBO() As MV
        Return GetMV()
    End Function

    Public Shared Sub DeleteMV()
    End Sub

    Public Overrides Function Save() As MV
        ' A clean object is refused with NOTDIRTY and an invalid one with INVALID, before any
        ' cache is touched.
        If Not Me.IsDirty Then
            Throw New Csla.Validation.ValidationException(SatResourceProxy.ResStr("NOTDIRTY"))
        ElseIf Not Me.IsSavable Then
            Throw New Csla.Validation.ValidationException(String.Format(SatResourceProxy.ResStr("INVALID"), SatResourceProxy.ResStr(STR_MV)))
        End If

        ' Clears the cached MVInfo data ahead of the write. ApplyEdit then commits any open edit
        ' levels, because CSLA will not save an object that is still being edited.
        MVInfo.InvalidateCache()
        Me.ApplyEdit()
        Return MyBase.Save

    End Function
#End Region

#Region "Shared Methods"

#End Region

#Region "Clone"

	Public Function CloneMV(ByVal sunDb As String) As MV
		' The copy keeps every value but is keyed to sunDb, so saving it writes under that BE code
		' rather than the original one.
		Dim ret As MV = Me.Clone()
		ret._DTB = sunDb
        Return ret
	End Function

#End Region

#Region "Data Access"

    <Serializable()> _
    Private Class Criteria

        ''' <summary>
        ''' Captures the BE code, though the fetch filters on the object's own _DTB, which the
        ''' constructor sets.
        ''' </summary>
        Public SunDb As String
		Public Sub New()
			SunDb = Context.CurrentBECode
		End Sub
    End Class

    ''' <summary>
    ''' Runs on the client with no database work; checking rules here makes a new object with empty
    ''' required fields start out invalid.
    ''' </summary>
    <RunLocal()> _
    Private Overloads Sub DataPortal_Create(ByVal criteria As Criteria)

        ValidationRules.CheckRules()
    End Sub

    Private Overloads Sub DataPortal_Fetch(ByVal criteria As Criteria)

        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
            ' SUN_DB and KEY_FIELDS both hold the BE code; if no row matches, every property stays
            ' empty, and if several match, the last one read wins.
            Dim res = From _row In ctx.DataContext.SSRFMSCs _
                      Where _row.SUN_DB = _DTB _
					  And _row.KEY_FIELDS = _DTB _
					  And _row.SUN_TB = STR_MVV _
                      Select _row

            For Each SSRFMSC_row As SSRFMSC In res
                ' Each value is cut out of SUN_DATA by its schema field name and trimmed, while
                ' the whole record is kept with only trailing spaces removed so PopulateFields can
                ' write back into it.
                Me._value1Name = ClassSchema(Of MV).GetSubData("_value1Name", SSRFMSC_row.SUN_DATA).Trim
                Me._value1 = ClassSchema(Of MV).GetSubData("_value1", SSRFMSC_row.SUN_DATA).Trim
                Me._value2Name = ClassSchema(Of MV).GetSubData("_value2Name", SSRFMSC_row.SUN_DATA).Trim
                Me._value2 = ClassSchema(Of MV).GetSubData("_value2", SSRFMSC_row.SUN_DATA).Trim
                Me._value3Name = ClassSchema(Of MV).GetSubData("_value3Name", SSRFMSC_row.SUN_DATA).Trim
                Me._value3 = ClassSchema(Of MV).GetSubData("_value3", SSRFMSC_row.SUN_DATA).Trim
                Me._purchasingCost = ClassSchema(Of MV).GetSubData("_purchasingCost", SSRFMSC_row.SUN_DATA).Trim
                Me._data = SSRFMSC_row.SUN_DATA.TrimEnd
			Next
		End Using
	End Sub

    ''' <summary>
    ''' Hands each property, under its backing-field name, to ClassSchema.SetSubData along with
    ''' _data, so these names must match those used in the fetch.
    ''' </summary>
    Private Sub PopulateFields()
        ClassSchema(Of MV).SetSubData("_value1Name", _value1Name, _data)
        ClassSchema(Of MV).SetSubData("_value1", _value1, _data)
        ClassSchema(Of MV).SetSubData("_value2Name", _value2Name, _data)
        ClassSchema(Of MV).SetSubData("_value2", _value2, _data)
        ClassSchema(Of MV).SetSubData("_value3Name", _value3Name, _data)
        ClassSchema(Of MV).SetSubData("_value3", _value3, _data)
        ClassSchema(Of MV).SetSubData("_purchasingCost", _purchasingCost, _data)

    End Sub

    Protected Overrides Sub DataPortal_Insert()

        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
            ' Fields are packed before the call so the record sent carries the current values;
            ' insert and update pass identical arguments to the same procedure, with the current
            ' date converted by ToSunDate.
            PopulateFields()
            ctx.DataContext.velvatix_SSRFMSC_InsertUpdate( _
                _DTB, STR_MVV, _DTB, String.Empty, Now.ToSunDate, _data)
        End Using

    End Sub

    Protected Overrides Sub DataPortal_Update()

        Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
            PopulateFields()
            ctx.DataContext.velvatix_SSRFMSC_InsertUpdate( _
                _DTB, STR_MVV, _DTB, String.Empty, Now.ToSunDate, _data)
        End Using

    End Sub

    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase

        Public SunDb As String
        Private mExists As Boolean

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Public Sub New()
			SunDb = Context.CurrentBECode
        End Sub

        Protected Overrides Sub DataPortal_Execute()

            Using ctx = ContextManager(Of REF_DATADataContext).GetDataContext
                Dim res = From _setting In ctx.DataContext.SSRFMSCs _
                          Where _setting.SUN_DB = SunDb _
                          And _setting.KEY_FIELDS = SunDb _
                          And _setting.SUN_TB = STR_MVV
                ' Counts the matching rows where the command executes and keeps only the flag, so
                ' the row itself is not carried back.
                mExists = res.Count > 0
            End Using

        End Sub

    End Class

    Public Shared Function Exists() As Boolean
        ' Returns the flag from the instance the portal hands back, which is the one that ran
        ' DataPortal_Execute.
        Dim cmd As ExistsCommand = DataPortal.Execute(Of ExistsCommand)(New ExistsCommand)
        Return cmd.Exists
    End Function

#End Region

#Region "Interfaces"

	Public Function CommandOf(shortcut As String) As String Implements IGenPartObject.CommandOf
		Return Action.CommandOf(shortcut)
	End Function

    ''' <summary>
    ''' The id is ignored; the record for the current BE code is fetched.
    ''' </summary>
    Public Function getBO(id As String) As Object Implements IGenPartObject.getBO
		Return GetMV()
	End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands
		' Amend is the only command offered for this object.
		Dim comms() As String = {"Amend"}
		Return comms
    End Function

    Public Function myFullName() As String Implements IGenPartObject.myFullName
        Return Me.GetType.ToString
	End Function

    Public Function myName() As String Implements IGenPartObject.myName
		Return STR_MV
	End Function

	Public Function myQueryList() As IList Implements IGenPartObject.myQueryList
        Return Nothing
    End Function
#End Region

End Class
End Namespace
