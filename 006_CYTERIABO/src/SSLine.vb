' Represents one editable subscription of a student to an item, keyed also by its EFFECTIVE_FROM
' value, and marked as a child of an SS parent. NewSSLine creates an instance with defaults, and
' GetSSLine creates one from a data reader. Insert, Update and DeleteSelf each take an open
' connection and the SS parent. Insert and Update both call the same psm_Subscription_InsertUpdate
' procedure. DeleteSelf issues a DELETE keyed by the three parts of GetIdValue plus the PSM_DB
' value taken from the shared SS._DTB.
Imports velvatix
Imports velvatix.Helper

<Serializable()> _
Partial Public Class SSLine
    Inherits Csla.BusinessBase(Of SSLine)
#Region "Constants"
    Public Const RES_SchemaSSLine As String = "SCHEMASSLine"

#End Region

#Region "Properties"
    Private _DTB As String

    Private _stcode As String
    Private _itemCode As String

    Private _subscriptionDate As New SmartDate
    Private _enterBy As String
    Private _enterDate As New SmartDate

    ''' <summary>
    ''' The EFFECTIVE_FROM column is held as plain text and exposed as SchoolYear. EFFECTIVE_TO is
    ''' held as a SmartFloat and exposed as Coefficent.
    ''' </summary>
    Private _effectiveFrom As String
    Private _effectiveTo As New SmartFloat
    Private _live As Boolean

    ''' <summary>
    ''' Looked up once in each constructor from the item code and kept for the ItemInfo property.
    ''' </summary>
    Friend _itemInfo As CYTERIA.BO.PB.IRInfo

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property Stcode() As String
        Get
            Return _stcode
        End Get
    End Property

    Public ReadOnly Property Student() As String
        Get
            Return _stcode
        End Get
    End Property


    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ItemCode() As String
        Get
            Return _itemCode
        End Get
    End Property

    Public ReadOnly Property ItemInfo() As CYTERIA.BO.PB.IRInfo
        Get
            Return _itemInfo
        End Get
    End Property


    Public ReadOnly Property Description() As String
        Get
            Return _itemCode
        End Get
    End Property

    Public Property SubscriptionDate() As String
        Get
            Return _subscriptionDate.Text
        End Get
        Set(ByVal value As String)
            ' Throws when the current user may not write this property, before any change is made.
            CanWriteProperty("SubscriptionDate", True)
            If value Is Nothing Then value = String.Empty
            If Not _subscriptionDate.Equals(value) Then
                _subscriptionDate.Text = value

                PropertyHasChanged("SubscriptionDate")
            End If
        End Set
    End Property

    Public Property EnterBy() As String
        Get
            Return _enterBy
        End Get
        Set(ByVal value As String)
            ' Changing EnterBy does not call PropertyHasChanged, so it does not mark the line
            ' dirty. Saves also send the current user code instead of this value.
            If value Is Nothing Then value = String.Empty
            If Not _enterBy.Equals(value) Then
                _enterBy = value
            End If
        End Set
    End Property

    Public ReadOnly Property EnterDate() As String
        Get
            Return _enterDate.Text
        End Get
    End Property

    Public Property SchoolYear() As String
        Get
            Return _effectiveFrom
        End Get
        Set(ByVal value As String)
            If value Is Nothing Then value = String.Empty
            If Not _effectiveFrom.Equals(value) Then
                _effectiveFrom = value
                PropertyHasChanged("SchoolYear")
            End If
        End Set
    End Property

    Public Property Coefficent() As Decimal
        Get
            Return _effectiveTo.Float
        End Get
        Set(ByVal value As Decimal)
            If Not _effectiveTo.Equals(value) Then
                ' The stored value is kept between 0 and 1 by taking the absolute value and
                ' capping it: -0.4 becomes 0.4, and 2.5 becomes 1.
                _effectiveTo.Float = Math.Min(Math.Abs(value), 1D)
                PropertyHasChanged("Coefficent")
            End If
        End Set
    End Property
    Public Property Live() As Boolean
        Get
            Return _live
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("Live", True)
            If Not _live.Equals(value) Then
                _live = value
                PropertyHasChanged("Live")
            End If
        End Set
    End Property

#End Region

#Region " Business Methods "
    Protected Overrides Function GetIdValue() As Object
        ' The EFFECTIVE_FROM value is part of the identity. Lines for the same student and item
        ' with different values, for example "S1:MATH:Y1" and "S1:MATH:Y2", therefore get distinct
        ' IDs.
        Return String.Format("{0}:{1}:{2}", _stcode, _itemCode, _effectiveFrom)
    End Function

    Public Function CompareTo(ByVal ID As String) As Integer
        ' Compares the composite ID text against the given ID as one string, rather than part by
        ' part as SSInfo.CompareTo does.
        If GetIdValue < ID Then
            Return -1
        ElseIf GetIdValue > ID Then
            Return 1
        End If
        Return 0
    End Function
#End Region

#Region " Validation Rules "

    Private Sub AddSharedCommonRules()
        ' Both key parts must be non-empty for the line to be valid.
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "Stcode")
        ValidationRules.AddRule(AddressOf Csla.Validation.CommonRules.StringRequired, "ItemCode")
    End Sub


#End Region

#Region "Authorizazations Rules"

#End Region

#Region "Factory Methods"

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        MyBase.AddBusinessRules()
    End Sub

    Friend Shared Function NewSSLine(ByVal SchoolYear As String, ByVal stcode As String, ByVal itemCode As String) As SSLine
        Dim obj As New SSLine(stcode, itemCode)
        ' Assigned straight to the field, so setting the period here does not raise
        ' PropertyHasChanged.
        obj._effectiveFrom = SchoolYear
        Return obj
    End Function

    Friend Shared Function GetSSLine(ByVal dr As Csla.Data.SafeDataReader) As SSLine
        Return New SSLine(dr)
    End Function

    ''' <summary>
    ''' A new live subscription of the student to the item, taken today by the current user at the
    ''' full coefficient.
    ''' </summary>
    Private Sub New(ByVal stcode As String, ByVal itemCode As String)
        ' MarkAsChild makes the parent responsible for saving this line. The PSM_DB value is taken
        ' from the shared SS._DTB.
        MarkAsChild()
        _DTB = SS._DTB
        _stcode = stcode
        _itemCode = itemCode
        _subscriptionDate = New SmartDate(Today)
        _enterBy = Context.velvatixContext.CurrentUserCode
        _enterDate = New SmartDate(Today)
        _effectiveTo.Float = 1D
        _live = True
        _itemInfo = PB.IRInfoList.GetIRinfo(itemCode)
    End Sub

    Private Sub New(ByVal dr As Csla.Data.SafeDataReader)
        MarkAsChild()
        _DTB = SS._DTB
        Fetch(dr)
        _itemInfo = PB.IRInfoList.GetIRinfo(_itemCode)
    End Sub

    Private Sub Fetch(ByVal dr As Csla.Data.SafeDataReader)
        FetchObject(dr)
        ' MarkOld clears the new and dirty flags, so a line just read is not saved again unless it
        ' is edited.
        MarkOld()
    End Sub

    Private Sub FetchObject(ByVal dr As Csla.Data.SafeDataReader)
        With dr
            _stcode = .GetString("STCODE").Trim
            _itemCode = .GetString("ITEM_CODE").Trim
            _subscriptionDate.Text = .GetString("SUBSCRIPTION_DATE").Trim
            _enterBy = .GetString("ENTER_BY").Trim
            _enterDate.Text = .GetString("ENTER_DATE").Trim
            _effectiveFrom = .GetString("EFFECTIVE_FROM").Trim
            Dim tmp As String = .GetString("EFFECTIVE_TO").Trim
            ' A stored "0" is read as coefficient 1, the same default a new line gets. Any other
            ' text is parsed by the SmartFloat.
            If tmp.Equals("0") Then
                _effectiveTo.Float = 1D
            Else
                _effectiveTo.Text = tmp
            End If
            _live = .GetBoolean("LIVE")
        End With
    End Sub

    Private Sub FetchChildren(ByVal dr As Csla.Data.SafeDataReader)
    End Sub

#End Region

#Region "DataAccess"

#Region "Insert"
    Friend Sub Insert(ByVal cn As SqlClient.SqlConnection, ByVal parent As SS)
        ' Clean lines are skipped. After the procedure runs, MarkOld clears the new flag.
        If Not IsDirty Then Exit Sub
        ExecuteInsert(cn, parent)
        MarkOld()
    End Sub


    Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection, ByVal parent As SS)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_Subscription_InsertUpdate"
            AddInsertParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand, ByVal parent As SS)
        cm.Parameters.AddWithValue("@PSM_DB", SS._DTB)
        cm.Parameters.AddWithValue("@STCODE", _stcode)
        cm.Parameters.AddWithValue("@ITEM_CODE", _itemCode)
        ' ENTER_BY and ENTER_DATE are written from the current user and today's date at save time,
        ' not from the fields fetched or set on the line.
        cm.Parameters.AddWithValue("@SUBSCRIPTION_DATE", _subscriptionDate.DBValue)
        cm.Parameters.AddWithValue("@ENTER_BY", Context.velvatixContext.CurrentUserCode)
        cm.Parameters.AddWithValue("@ENTER_DATE", New SmartDate(Today).DBValue)
        cm.Parameters.AddWithValue("@EFFECTIVE_FROM", _effectiveFrom)
        ' A zero coefficient is sent as an empty string; any other value goes out as the
        ' SmartFloat's database value.
        cm.Parameters.AddWithValue("@EFFECTIVE_TO", If(_effectiveTo.Float = 0, String.Empty, _effectiveTo.DBValue))
        cm.Parameters.AddWithValue("@LIVE", _live)
        ' A new GUID is generated on every call, for inserts and updates alike.
        cm.Parameters.AddWithValue("@rowguid", Guid.NewGuid)

    End Sub
#End Region

#Region "Update / Delete"
    Friend Sub Update(ByVal cn As SqlClient.SqlConnection, ByVal parent As SS)
        If Not IsDirty Then Exit Sub
        ' The write runs only when MyBase.IsDirty reports changes, and MarkOld then resets the
        ' state.
        If MyBase.IsDirty Then
            ExecuteUpdate(cn, parent)
            MarkOld()
        End If
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection, ByVal parent As SS)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand()
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "psm_Subscription_InsertUpdate"
            AddInsertParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
    End Sub


    Friend Sub DeleteSelf(ByVal cn As SqlClient.SqlConnection, ByVal parent As SS)
        If Not IsDirty Then Exit Sub
        ' A line that was never saved has no row to remove, so it is skipped. After the delete,
        ' MarkNew flags it so that a later save would insert it again.
        If IsNew Then Exit Sub
        ExecuteDelete(cn, parent)
        MarkNew()
    End Sub


    Private Sub ExecuteDelete(ByVal cn As SqlClient.SqlConnection, ByVal parent As SS)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.Text
            ' The WHERE clause matches the PSM_DB value and all three parts of GetIdValue. It
            ' therefore removes rows for this student, item and EFFECTIVE_FROM value under that
            ' PSM_DB.
            cm.CommandText = <script>
                            DELETE FROM [dbo].[psm_Subscription] 
                            WHERE [PSM_DB] = @PSM_DB  AND [STCODE] = @STCODE
	                        AND [ITEM_CODE] = @ITEM_CODE  AND [EFFECTIVE_FROM] = @EFFECTIVE_FROM
                             </script>.Value
            cm.Parameters.AddWithValue("@PSM_DB", SS._DTB)
            cm.Parameters.AddWithValue("@STCODE", _stcode)
            cm.Parameters.AddWithValue("@ITEM_CODE", _itemCode)
            cm.Parameters.AddWithValue("@EFFECTIVE_FROM", _effectiveFrom)
            cm.ExecuteNonQuery()
        End Using
    End Sub
#End Region

#End Region
End Class
