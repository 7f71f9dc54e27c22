' Holds one student's subscription: the student record, the service lines added through
' addServices, a coefficient, a start date, and planned versus posted revenue per service group.
' CalculateRevenue prices each added item and totals the results into the HP, TA and TX groups
' (codes "1", "2", "3") and OS for every other group. The Dif properties and Done compare these
' totals with posted amounts that friend code sets. GenerateJI sums planned and posted values per
' item code into journal lines, so addServices and CalculateRevenue have to run before it.
Imports velvatix.Helper

<Serializable()> _
Public Class Subscription
    ''' <summary>
    ''' These values are the group codes CalculateRevenue uses, as literals, to sort plan values
    ''' into HP, TA and TX.
    ''' </summary>
    Public Const STR_HP As String = "1"
    Public Const STR_TA As String = "2"
    Public Const STR_TX As String = "3"
    Const STR_ServiceSeperator As String = ","

    Dim _stInfo As STInfo = STInfo.EmptySTInfo("")
    Public ReadOnly Property StCode As String
        Get
            Return _stInfo.Stcode
        End Get
    End Property

    Public Function StudentInfo() As STInfo
        Return _stInfo
    End Function

    Public ReadOnly Property StudentName As String
        Get
            Return _stInfo.StudentName
        End Get
    End Property

    Public ReadOnly Property StudentFirstName As String
        Get
            Return _stInfo.StudentFirstName
        End Get
    End Property

    Public ReadOnly Property SchoolID As String
        Get
            Return _stInfo.CurrentSchoolId
        End Get
    End Property

    Public ReadOnly Property ClassID As String
        Get
            Return _stInfo.CurrentClassId
        End Get
    End Property

    ''' <summary>
    ''' Comma-separated item codes in the order added, for example "A,B".
    ''' </summary>
    Dim _itemCodes As String = String.Empty
    Public ReadOnly Property Services As String
        Get
            Return _itemCodes
        End Get
    End Property

    ''' <summary>
    ''' One entry per added service line, in the same order as _itemCodes. CalculateRevenue prices
    ''' these.
    ''' </summary>
    Dim _itemInfos As New List(Of PB.IRInfo)
    Public Function ItemInfos() As List(Of PB.IRInfo)
        Return _itemInfos
    End Function

    Sub New(aStInfo As STInfo)
        _stInfo = aStInfo
    End Sub

    Dim _toCollectFee As Boolean
    Public Property ToCollectFee As Boolean
        Get
            Return _toCollectFee
        End Get
        Friend Set(value As Boolean)
            If Not _toCollectFee = value Then
                _toCollectFee = value
            End If
        End Set
    End Property

    ''' <summary>
    ''' addServices sets this to the absolute coefficient of the last line added. It stays 1 when no
    ''' line is added and is independent of CoefficentStr.
    ''' </summary>
    Friend _coefficent As Decimal = 1D
    Public ReadOnly Property Coefficent As Decimal
        Get
            Return _coefficent
        End Get
    End Property
    Public _coefficentStr As New SmartFloat
    Public Property CoefficentStr As String
        Get
            ' Empty text gives an empty string. Otherwise up to five decimals are shown without
            ' trailing zeros, so 1.50 shows as "1.5" and 2 as "2".
            Return If(_coefficentStr.IsEmpty, String.Empty, _coefficentStr.Float.ToString("0.#####"))
        End Get
        Set(value As String)
            _coefficentStr.Text = velvatix.Helper.Nz(value, String.Empty)
        End Set
    End Property

    Public _startDate As New SmartDate
    Public Property StartDate As String
        Get
            Return _startDate.ToString("yyyy-MM-dd")
        End Get
        Set(value As String)
            _startDate.Text = value
        End Set
    End Property

    Private _hp As Decimal
    Public ReadOnly Property PlanHP As Decimal
        Get
            Return _hp
        End Get
    End Property
    Friend _hpPosted As Decimal
    Public ReadOnly Property HP_Posted As Decimal
        Get
            Return _hpPosted
        End Get
    End Property
    ''' <summary>
    ''' Planned minus posted, so a plan of 100 with 60 posted leaves 40.
    ''' </summary>
    Public ReadOnly Property DifHP As Decimal
        Get
            Return _hp - _hpPosted
        End Get
    End Property

    Private _ta As Decimal
    Public ReadOnly Property PlanTA As Decimal
        Get
            Return _ta
        End Get
    End Property
    Friend _taPosted As Decimal
    Public ReadOnly Property TA_Posted As Decimal
        Get
            Return _taPosted
        End Get
    End Property
    Public ReadOnly Property DifTA As Decimal
        Get
            Return _ta - _taPosted
        End Get
    End Property

    Private _tx As Decimal
    Public ReadOnly Property PlanTX As Decimal
        Get
            Return _tx
        End Get
    End Property
    Friend _txPosted As Decimal
    Public ReadOnly Property TX_Posted As Decimal
        Get
            Return _txPosted
        End Get
    End Property
    Public ReadOnly Property DifTX As Decimal
        Get
            Return _tx - _txPosted
        End Get
    End Property

    Private _os As Decimal
    Public ReadOnly Property PlanOS As Decimal
        Get
            Return _os
        End Get
    End Property
    Friend _osPosted As Decimal
    Public ReadOnly Property OS_Posted As Decimal
        Get
            Return _osPosted
        End Get
    End Property
    Public ReadOnly Property DifOS As Decimal
        Get
            Return _os - _osPosted
        End Get
    End Property

    ''' <summary>
    ''' Only the HP, TA and TX differences count, so an outstanding OS difference does not keep Done
    ''' false.
    ''' </summary>
    Public ReadOnly Property Done As Boolean
        Get
            Return DifHP = 0 AndAlso DifTA = 0 AndAlso DifTX = 0D
        End Get
    End Property

    Friend Class ServiceValue
        Public _itemGroup As String = String.Empty
        Public _itemCode As String = String.Empty
        Public _value As Decimal
    End Class
    ''' <summary>
    ''' GenerateJI adds _postedValues to _planValues, and CalculateRevenue rebuilds _planValues.
    ''' </summary>
    Friend _postedValues As New List(Of ServiceValue)
    Friend _planValues As New List(Of ServiceValue)
    ''' <summary>
    ''' Clears the totals and the plan first, so repeated calls do not accumulate. Each item prices
    ''' itself through CalRevenue with this subscription passed in, and an empty item list leaves
    ''' every total at zero.
    ''' </summary>
    Friend Sub CalculateRevenue()
        _hp = 0D : _ta = 0D : _tx = 0D : _os = 0D
        _planValues.Clear()

        For Each iri In ItemInfos()
            _planValues.Add(New ServiceValue() With { _
                                ._itemGroup = iri.ItemGroup _
                                , ._itemCode = iri.ItemCode _
                                , ._value = iri.CalRevenue(Me) _
                                })
        Next

        _hp = Aggregate plan In _planValues Where plan._itemGroup = "1" Into Sum(plan._value)
        _ta = Aggregate plan In _planValues Where plan._itemGroup = "2" Into Sum(plan._value)
        _tx = Aggregate plan In _planValues Where plan._itemGroup = "3" Into Sum(plan._value)
        _os = Aggregate plan In _planValues Where Not (plan._itemGroup = "1" OrElse _
                                                       plan._itemGroup = "2" OrElse _
                                                       plan._itemGroup = "3") _
                 Into Sum(plan._value)

    End Sub

    Friend Sub GenerateJI(RevPeriod As SmartPeriod, pSchoolYear As String, ByRef Journal As LA.JI, _
                          Optional ByVal AppendMode As Boolean = True)
        ' A missing journal, or AppendMode False, starts a new JI. The caller gets it back through
        ' ByRef even when the student is not live and no lines are added.
        If Journal Is Nothing OrElse AppendMode = False Then Journal = LA.JI.NewJI()

        If Not StudentInfo.Live Then Return

        Dim subsList As New List(Of ServiceValue)
        subsList.AddRange(_planValues)
        subsList.AddRange(_postedValues)

        ' Values are grouped by item code alone. A plan of 100 with a posted -100 for one code
        ' sums to zero and adds no line, while 100 with -60 adds a line of 40.
        Dim gSubsList = From val In subsList Group By _itemCode = val._itemCode Into Group
        For Each itemGroup In gSubsList
            Dim amount As Decimal = Aggregate v In itemGroup.Group Into Sum(v._value)
            If Not amount = 0 Then
                Dim jiLine = LA.JILine.NewJILine("ARSJ", False) : With jiLine
                    .JrnalSrce = velvatix.Helper.context.currentUserCode
                    .Period = RevPeriod.DBValue
                    .TransDate = Today.ToSunDate
                    .AccntCode = "131"
                    .AnalT1 = _stInfo.CurrentClassId
                    .AnalT6 = StCode
                    .AnalT7 = pSchoolYear
                    .AnalT8 = itemGroup._itemCode
                    .AnalT0 = _stInfo.CurrentSchoolId
                    .Amount = amount
                    .Normalize_DC()
                End With
                Journal.AddLine(jiLine)
            End If
        Next
    End Sub

    Public Sub addServices(ByVal items As IEnumerable(Of SSLine))
        For Each it In items
            _itemCodes += STR_ServiceSeperator & it.ItemCode
            _itemInfos.Add(it.ItemInfo)
            ' Each line overwrites the coefficient, so the last line wins. Math.Abs already makes
            ' it non-negative, so lines of -1.5 then 2 end at 2.
            _coefficent = Math.Max(Math.Abs(it.Coefficent), 0D)
        Next
        ' Removes the separator placed before the first code, together with any leading
        ' whitespace. An empty list plus A and B builds ",A,B" and ends as "A,B", while an
        ' existing "X" plus Y gives "X,Y" unchanged.
        _itemCodes = System.Text.RegularExpressions.Regex.Replace(_itemCodes, "^[\s]*\" & STR_ServiceSeperator, String.Empty)
    End Sub

End Class
