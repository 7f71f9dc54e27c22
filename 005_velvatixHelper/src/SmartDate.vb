Imports System.Text.RegularExpressions

''' <summary>
''' 智能日期
''' </summary>
''' <remarks>
''' 日期智能输入：
''' 1(或者19780505) - 对应日期 |
''' +(day+1) - |
''' -(day-1) | 
''' T(today+time) - 今天
''' FM(First day of this month) | 月初
''' LM(Last day of this month) | 月末
''' FY(First day of this year)| 年初
''' LY(Last day of this year) - 年末
''' </remarks>
<Serializable()> _
Public Structure SmartDate
    Implements IComparable

#Region " Declarations and Constructors "

    ''' <summary>
    ''' Holds the value; read it through the Date property, which turns an uninitialized structure
    ''' into Date.MinValue.
    ''' </summary>
    Private mDate As Date
    ''' <summary>
    ''' Picks which sentinel means empty; its default member MinDate makes a structure created
    ''' without a constructor an empty value in MinDate mode.
    ''' </summary>
    Private mEmptyValue As EmptyValue
    ''' <summary>
    ''' Per-instance format; Nothing until FormatString is first read or set.
    ''' </summary>
    Private mFormat As String
    ''' <summary>
    ''' Shared by all instances; copied into mFormat the first time an instance without its own
    ''' format reads FormatString.
    ''' </summary>
    Private Shared mDefaultFormat As String = "yyyy-MM-dd"

    Public Enum EmptyValue
        MinDate
        MaxDate
    End Enum

    Public Const TodaySign As String = "T"
    Public Const Plus As String = "+"
    Public Const Minus As String = "-"
    Public Const FirstDayOfThisMonth As String = "FM"
    Public Const FirstDayOfThisYear As String = "FY"
    Public Const LastDayOfThisMonth As String = "LM"
    Public Const LastDayOfThisYear As String = "LY"

#Region " Constructors "

    ''' <summary>
    ''' Creates an empty value: True stores Date.MinValue, False stores Date.MaxValue.
    ''' </summary>
    Public Sub New(ByVal emptyIsMin As Boolean)
        mEmptyValue = SmartDate.GetEmptyValue(emptyIsMin)
        SetEmptyDate(mEmptyValue)
    End Sub

    Public Sub New(ByVal emptyValue As EmptyValue)
        mEmptyValue = emptyValue
        SetEmptyDate(mEmptyValue)
    End Sub

    ''' <summary>
    ''' Uses MinDate mode, so passing Date.MinValue here yields an empty value.
    ''' </summary>
    Public Sub New(ByVal value As DateTime)
        mEmptyValue = EmptyValue.MinDate
        Me.Date = value
    End Sub

    Public Sub New(ByVal value As DateTime, ByVal emptyIsMin As Boolean)
        mEmptyValue = SmartDate.GetEmptyValue(emptyIsMin)
        Me.Date = value
    End Sub

    Public Sub New(ByVal value As DateTime, ByVal emptyValue As EmptyValue)
        mEmptyValue = emptyValue
        Me.Date = value
    End Sub

    ''' <summary>
    ''' Parses through StringToDate in MinDate mode; text that cannot be read leaves the empty
    ''' sentinel instead of raising an error.
    ''' </summary>
    Public Sub New(ByVal value As String)
        mEmptyValue = EmptyValue.MinDate
        Me.Text = value
        mInitialized = True
    End Sub

    Public Sub New(ByVal value As String, ByVal emptyIsMin As Boolean)
        mEmptyValue = SmartDate.GetEmptyValue(emptyIsMin)
        Me.Text = value
        mInitialized = True
    End Sub

    Public Sub New(ByVal value As String, ByVal emptyValue As EmptyValue)
        mEmptyValue = emptyValue
        Me.Text = value
        mInitialized = True
    End Sub

    ''' <summary>
    ''' Reads the text as the other constructors do; Text then shows the date in formatString.
    ''' </summary>
    Public Sub New(ByVal value As String, ByVal formatString As String)
        mEmptyValue = EmptyValue.MinDate
        mFormat = formatString
        Me.Text = value
        mInitialized = True
    End Sub

#End Region

#End Region

#Region " EmptyValue "

    Private Shared Function GetEmptyValue(ByVal emptyIsMin As Boolean) As EmptyValue
        If emptyIsMin Then
            Return EmptyValue.MinDate
        Else
            Return EmptyValue.MaxDate
        End If
    End Function

    Private Sub SetEmptyDate(ByVal emptyValue As EmptyValue)
        If emptyValue = EmptyValue.MinDate Then
            Me.Date = Date.MinValue
        Else
            Me.Date = Date.MaxValue
        End If
    End Sub

#End Region

#Region " Properties Date "

    ''' <summary>
    ''' Reaches only instances whose mFormat is still Nothing; an instance that has already read
    ''' FormatString keeps the format it cached.
    ''' </summary>
    Public Shared Sub SetDefaultFormatString(ByVal formatString As String)
        ' global default date format for all smartdate values
        mDefaultFormat = formatString
    End Sub

    ''' <summary>
    ''' Setting Nothing makes the next read copy the shared default again.
    ''' </summary>
    Public Property FormatString() As String
        Get
            ' instance-specific format string
            If mFormat Is Nothing Then
                ' no instance format; use default
                mFormat = mDefaultFormat
            End If
            Return mFormat
        End Get
        Set(ByVal value As String)
            mFormat = value
        End Set
    End Property

    ''' <summary>
    ''' Reading gives an empty string for this mode's sentinel. Writing parses with StringToDate, so
    ''' codes such as FM or +3 become a concrete date at the moment of assignment.
    ''' </summary>
    Public Property Text() As String
        Get
            Return Me.DateToString(Me.Date, Me.FormatString, mEmptyValue)
        End Get
        Set(ByVal value As String)
            Me.Date = Me.StringToDate(value, mEmptyValue)
        End Set
    End Property

    Private mInitialized As Boolean
    ''' <summary>
    ''' Getter and setter both mark the structure initialized; an uninitialized structure reads as
    ''' Date.MinValue.
    ''' </summary>
    Public Property [Date]() As Date
        Get
            If Not mInitialized Then
                mDate = Date.MinValue
                mInitialized = True
            End If
            Return mDate
        End Get
        Set(ByVal value As Date)
            mDate = value
            mInitialized = True
        End Set
    End Property

#Region " Common Functions to Return as Other Types "

    ''' <summary>
    ''' Same as Text: an empty string when empty, otherwise the date in FormatString.
    ''' </summary>
    Public Overrides Function ToString() As String
        Return Me.Text
    End Function

    ''' <summary>
    ''' Uses the given format for this call only and keeps the empty-string rule of the current
    ''' mode.
    ''' </summary>
    Public Overloads Function ToString(ByVal format As String) As String
        Return Me.DateToString(Me.Date, format, mEmptyValue)
    End Function


    ''' <summary>
    ''' Two empty SmartDates are equal even if one holds MinValue and the other MaxValue. A Date
    ''' argument is compared with the raw stored date, so an empty value equals its sentinel Date. A
    ''' String is parsed under this instance's mode, so an empty instance equals "" or "0".
    ''' </summary>
    Public Overrides Function Equals(ByVal obj As Object) As Boolean
        ' handle null objects
        If obj Is Nothing Then Return False
        If TypeOf obj Is SmartDate Then
            ' override equality operator for SmartDate objects
            Dim sdObj As SmartDate = DirectCast(obj, SmartDate)
            If Me.IsEmpty AndAlso sdObj.IsEmpty _
                Then Return True

            Return Me.Date.Equals(sdObj.Date)
        ElseIf TypeOf obj Is Date Then
            ' override equality operator for DateTime objects
            Return Me.Date.Equals(DirectCast(obj, Date))
        ElseIf TypeOf obj Is String Then
            ' override equality operator for strings
            Return Me.CompareTo(CType(obj, String)) = 0
        End If

        ' no more overrides - not equal by definition
        Return False
    End Function

    Public Overrides Function GetHashCode() As Integer
        ' Both sentinels share one hash so that empty values in either mode hash alike.
        If Me.Date = Date.MinValue OrElse Me.Date = Date.MaxValue Then Return 0
        Return Me.Date.GetHashCode()
    End Function

    ''' <summary>
    ''' Gives eight digits as yyyyMMdd, so day 5 of month 5 in year Y is Y followed by 0505. An
    ''' empty value gives String.Empty, not DBNull.
    ''' </summary>
    Public ReadOnly Property DBValue() As Object
        Get
            If Me.IsEmpty Then
                Return String.Empty
            Else
                Return Me.ToString("yyyyMMdd")
            End If
        End Get
    End Property

    ''' <summary>
    ''' The same eight digits as an Integer, so numeric order matches date order; an empty value
    ''' gives 0.
    ''' </summary>
    Public ReadOnly Property ToSunDate() As Integer
        Get
            If Me.IsEmpty Then
                Return 0
            Else
                Return CInt(Me.ToString("yyyyMMdd"))
            End If
        End Get
    End Property

#End Region

#End Region

#Region " Properties Others "

    ''' <summary>
    ''' Unlike DBValue, this returns the full Date including the time of day, and DBNull when empty.
    ''' </summary>
    Public ReadOnly Property DBValueTime() As Object
        Get
            If Me.IsEmpty Then
                Return System.DBNull.Value
            Else
                Return mDate
            End If
        End Get
    End Property

    ''' <summary>
    ''' Checks only the sentinel of the current mode, so a MaxDate-mode value holding Date.MinValue
    ''' is not empty and prints as a real date.
    ''' </summary>
    Public ReadOnly Property IsEmpty() As Boolean
        Get
            If mEmptyValue = EmptyValue.MinDate Then
                Return Me.Date.Equals(Date.MinValue)
            Else
                Return Me.Date.Equals(Date.MaxValue)
            End If
        End Get
    End Property

    Public ReadOnly Property EmptyIsMin() As Boolean
        Get
            Return mEmptyValue = EmptyValue.MinDate
        End Get
    End Property

#End Region

#Region " Parse from string "

    ''' <summary>
    ''' Same as the string constructor: MinDate mode and the default format.
    ''' </summary>
    Public Shared Overloads Function Parse(ByVal value As String) As SmartDate
        Return New SmartDate(value)
    End Function

    Public Shared Overloads Function Parse(ByVal value As String, ByVal emptyIsMin As Boolean) As SmartDate
        Return New SmartDate(value, emptyIsMin)
    End Function

#End Region

#Region " String to Date "

    Public Shared Function StringToDate(ByVal value As String) As Date
        Return StringToDate(value, EmptyValue.MinDate)
    End Function

    Public Shared Function StringToDate(ByVal value As String, ByVal emptyIsMin As Boolean) As Date
        Return StringToDate(value, SmartDate.GetEmptyValue(emptyIsMin))
    End Function

    ''' <summary>
    ''' Relative codes are measured against the clock at the moment of the call, so the same text
    ''' parsed later can give a different date.
    ''' </summary>
    Public Shared Function StringToDate(ByVal value As String, ByVal emptyValue As EmptyValue) As Date
        Dim returnDate As Date
        ' A Nothing input is handled like empty text.
        value = StrUtilities.Nz(value, String.Empty)

        ' Today's parts are captured once and reused by the month and year shortcuts and by the
        ' day-number form.
        Dim Year As Integer = Now.Year
        Dim Month As Integer = Now.Month
        Dim Day As Integer = Now.Day

        ' Uppercasing lets codes such as fm or ly match the uppercase constants.
        value = value.Trim().ToUpper()
        Try
            ' Empty text, "0" and "-" all map to the sentinel of the requested mode.
            If String.IsNullOrEmpty(value) OrElse value = "0" OrElse value = "-" Then
                If emptyValue = EmptyValue.MinDate Then
                    returnDate = Date.MinValue
                Else
                    returnDate = Date.MaxValue
                End If
            Else
                Select Case value
                    ' Returns Now with its time of day, not midnight.
                    Case TodaySign
                        '今天
                        returnDate = Now
                    ' One day after now, keeping the current time.
                    Case Plus
                        '明天
                        returnDate = DateAdd(DateInterval.Day, 1, Now)
                    Case Minus
                        '昨天
                        returnDate = DateAdd(DateInterval.Day, -1, Now)
                    ' FM and FY give midnight on the first day.
                    Case "FM"
                        '本月1号
                        returnDate = DateSerial(Year, Month, 1)
                    Case "FY"
                        '本年1号
                        returnDate = DateSerial(Year, 1, 1)
                    ' Steps back one day from the first of next month. In December, Month + 1 is
                    ' 13, which DateSerial rolls into January of the next year, so the result is
                    ' the 31st of December.
                    Case "LM"
                        '本月最后一天
                        returnDate = DateAdd(DateInterval.Day, -1, DateSerial(Year, Month + 1, 1))
                    ' The day before the first of next year, which is always the 31st of December
                    ' at midnight.
                    Case "LY"
                        '本年最后一天
                        returnDate = DateAdd(DateInterval.Day, -1, DateSerial(Year + 1, 1, 1))
                    Case Else
                        ' A bare number from 1 to 39 is a day of the current month. DateSerial
                        ' carries days past the month end into the next month, so 31 in a 30-day
                        ' month gives the 1st of the next month.
                        If Regex.IsMatch(value, "^[1-9]$|^[1-3][0-9]$") Then
                            '（）号
                            returnDate = DateSerial(Year, Month, value)
                        ElseIf Regex.IsMatch(value, "^[0-9]{2,4}[0-1][0-9][0-3][0-9]$") Then
                            '19780505
                            value = String.Format("{0:00000000}", Val(value))
                            ' Six to eight digits are left-padded to eight. The first four digits
                            ' give the year, the next two the month and the last two the day; for
                            ' example, 1230505 becomes 01230505, which is year 123, month 5, day
                            ' 5.
                            Year = CInt(Val(StrUtilities.Nz(Regex.Match(value, "^[0-9]{0,4}").Value, 0)))
                            Month = CInt(Val(StrUtilities.Nz(Regex.Match(value, "(?<=^[0-9]{4})[0-9]{0,2}").Value, 0)))
                            Day = CInt(Val(StrUtilities.Nz(Regex.Match(value, "(?<=^[0-9]{6})[0-9]{0,2}").Value, 0)))
                            returnDate = DateSerial(Year, Month, Day)
                        ElseIf Regex.IsMatch(value, "^[0-9]{4}[\-,\/,\.][0-1][0-9][\-,\/,\.][0-3][0-9]$") Then
                            '1978/05/05
                            Year = CInt(Val(Regex.Match(value, "[0-9]+").Value))
                            ' The pattern requires a four-digit year, then a two-digit month and
                            ' day, separated by '-', '/', '.' or ','. The three digit runs are
                            ' read in that order.
                            Month = CInt(Val(Regex.Match(value, "[0-9]+").NextMatch.Value))
                            Day = CInt(Val(Regex.Match(value, "[0-9]+").NextMatch.NextMatch.Value))
                            returnDate = DateSerial(Year, Month, Day)
                        ElseIf Regex.IsMatch(value, "^[\+,\-][0-9]+$") Then
                            '+3
                            'Add:  Date.AddDays
                            returnDate = Now.AddDays(CInt(value))
                        Else
                            ' Any other text is read by the short date format stored in the CSLA
                            ' LocalContext under "velvatixDF", taking digit runs in that order. An
                            ' unknown or missing format falls back to Date.Parse with the current
                            ' culture.
                            Dim FixShortDateFormat As Object = Csla.ApplicationContext.LocalContext("velvatixDF")

                            ' Month and day must be present, because CInt of an empty match raises
                            ' and the Catch then returns the sentinel. The year goes through Nz
                            ' with the current year as its second argument.
                            If FixShortDateFormat = "MM/dd/yyyy" Then
                                Month = CInt(Regex.Match(value, "[0-9]+").ToString)
                                Day = CInt(Regex.Match(value, "[0-9]+").NextMatch.ToString)
                                Year = CInt(StrUtilities.Nz(Regex.Match(value, "[0-9]+").NextMatch.NextMatch.Value, Date.Today.Year))
                                returnDate = DateSerial(Year, Month, Day)
                            ElseIf FixShortDateFormat = "dd/MM/yyyy" Then
                                ' Day comes first; month and year go through Nz with today's month
                                ' and year as second arguments.
                                Day = CInt(Regex.Match(value, "[0-9]+").ToString)
                                Month = CInt(StrUtilities.Nz(Regex.Match(value, "[0-9]+").NextMatch.Value, Date.Today.Month))
                                Year = CInt(StrUtilities.Nz(Regex.Match(value, "[0-9]+").NextMatch.NextMatch.Value, Date.Today.Year))
                                returnDate = DateSerial(Year, Month, Day)
                            ElseIf FixShortDateFormat = "yyyy/MM/dd" Then
                                ' All three runs go straight to CInt, so text with fewer than
                                ' three numbers ends in the Catch.
                                Year = CInt(Regex.Match(value, "[0-9]+").ToString)
                                Month = CInt(Regex.Match(value, "[0-9]+").NextMatch.ToString)
                                Day = CInt(Regex.Match(value, "[0-9]+").NextMatch.NextMatch.ToString)
                                returnDate = DateSerial(Year, Month, Day)
                            Else
                                ' Date.Parse follows the thread's current culture, so the same
                                ' text can give different dates on differently configured
                                ' machines.
                                returnDate = Date.Parse(value)
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            ' Any exception while parsing, such as a failed integer conversion or Date.Parse,
            ' returns the empty sentinel for emptyValue instead of propagating.
            If emptyValue = EmptyValue.MinDate Then returnDate = Date.MinValue Else returnDate = Date.MaxValue
        End Try
        Return returnDate
    End Function

    ''' <summary>
    ''' Defaults to MinDate mode, so Date.MaxValue prints here as a real date.
    ''' </summary>
    Public Shared Function DateToString(ByVal value As Date, ByVal formatString As String) As String
        Return DateToString(value, formatString, EmptyValue.MinDate)
    End Function

    Public Shared Function DateToString(ByVal value As Date, ByVal formatString As String, ByVal emptyIsMin As Boolean) As String
        Return DateToString(value, formatString, GetEmptyValue(emptyIsMin))
    End Function

    ''' <summary>
    ''' Only the sentinel of the given mode prints as "". The format is placed into a composite
    ''' format item, so "yyyy-MM-dd" becomes "{0:yyyy-MM-dd}".
    ''' </summary>
    Public Shared Function DateToString(ByVal value As Date, ByVal formatString As String, ByVal emptyValue As EmptyValue) As String
        If emptyValue = EmptyValue.MinDate Then
            If value = Date.MinValue Then Return ""
        Else
            If value = Date.MaxValue Then Return ""
        End If
        Return String.Format("{0:" & formatString & "}", value)
    End Function

#End Region

#Region " IComparable Interface "

    ''' <summary>
    ''' Two empty values compare equal regardless of mode. Otherwise the raw dates are compared, so
    ''' an empty MinDate value sorts before every date and an empty MaxDate value after every date.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal value As SmartDate) As Integer
        If Me.IsEmpty AndAlso value.IsEmpty Then Return 0
        Return Me.Date.CompareTo(value.Date)
    End Function

    ''' <summary>
    ''' Accepts only SmartDate; any other type, and Nothing, raises ArgumentException with the
    ''' ERRORCOMPARE resource text.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal obj As Object) As Integer _
        Implements IComparable.CompareTo
        If TypeOf obj Is SmartDate Then
            Return Me.CompareTo(DirectCast(obj, SmartDate))
        End If

        Throw New ArgumentException( _
            SatResourceProxy.ResStr("ERRORCOMPARE"))
    End Function

    ''' <summary>
    ''' The text is parsed under this instance's mode, so "" becomes this instance's own sentinel
    ''' and compares as 0 when the instance is empty.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal value As String) As Integer
        Return Me.Date.CompareTo(StringToDate(value, mEmptyValue))
    End Function

    ''' <summary>
    ''' A raw comparison that does not consider emptiness.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal value As Date) As Integer
        Return Me.Date.CompareTo(value)
    End Function

    ''' <summary>
    ''' An empty value comes back unchanged, so arithmetic never moves a sentinel; the result is a
    ''' plain Date.
    ''' </summary>
    Public Overloads Function Add(ByVal value As TimeSpan) As Date
        If Me.IsEmpty Then
            Return Me.Date
        Else
            Return Me.Date.Add(value)
        End If
    End Function

    Public Overloads Function Subtract(ByVal value As TimeSpan) As Date
        If Me.IsEmpty Then
            Return Me.Date
        Else
            Return Me.Date.Subtract(value)
        End If
    End Function

    ''' <summary>
    ''' An empty value yields a zero span instead of the distance from the sentinel.
    ''' </summary>
    Public Overloads Function Subtract(ByVal value As Date) As TimeSpan
        If Me.IsEmpty Then
            Return New TimeSpan(0)
        Else
            Return Me.Date.Subtract(value)
        End If
    End Function

#End Region

#Region " Operators "

    ' equality overloads
    Public Overloads Shared Operator =(ByVal obj1 As SmartDate, ByVal obj2 As SmartDate) As Boolean
        ' All equality operators delegate to Equals and share its rules for empty values and text.
        Return obj1.Equals(obj2)
    End Operator
    Public Overloads Shared Operator <>(ByVal obj1 As SmartDate, ByVal obj2 As SmartDate) As Boolean
        Return Not obj1.Equals(obj2)
    End Operator
    Public Overloads Shared Operator =(ByVal obj1 As SmartDate, ByVal obj2 As DateTime) As Boolean
        Return obj1.Equals(obj2)
    End Operator
    Public Overloads Shared Operator <>(ByVal obj1 As SmartDate, ByVal obj2 As DateTime) As Boolean
        Return Not obj1.Equals(obj2)
    End Operator
    Public Overloads Shared Operator =(ByVal obj1 As SmartDate, ByVal obj2 As String) As Boolean
        Return obj1.Equals(obj2)
    End Operator
    Public Overloads Shared Operator <>(ByVal obj1 As SmartDate, ByVal obj2 As String) As Boolean
        Return Not obj1.Equals(obj2)
    End Operator

    ' Addition operator overloads
    Public Overloads Shared Operator +(ByVal start As SmartDate, ByVal span As TimeSpan) As SmartDate
        ' Rebuilds with the start's empty mode; because Add returns an empty start unchanged, the
        ' result stays empty.
        Return New SmartDate(start.Add(span), start.EmptyIsMin)
    End Operator

    ' Subtraction operator overloads
    Public Overloads Shared Operator -(ByVal start As SmartDate, ByVal span As TimeSpan) As SmartDate
        Return New SmartDate(start.Subtract(span), start.EmptyIsMin)
    End Operator

    Public Overloads Shared Operator -(ByVal start As SmartDate, ByVal finish As SmartDate) As TimeSpan
        ' Only the start's emptiness is checked; finish contributes its raw Date, sentinel
        ' included.
        Return start.Subtract(finish.Date)
    End Operator

    ' comparison operator overloads
    Public Overloads Shared Operator >(ByVal obj1 As SmartDate, ByVal obj2 As SmartDate) As Boolean
        ' The ordering operators delegate to the CompareTo overload for the right-hand type; a
        ' String operand is parsed under obj1's mode.
        Return obj1.CompareTo(obj2) > 0
    End Operator
    Public Overloads Shared Operator <(ByVal obj1 As SmartDate, ByVal obj2 As SmartDate) As Boolean
        Return obj1.CompareTo(obj2) < 0
    End Operator
    Public Overloads Shared Operator >(ByVal obj1 As SmartDate, ByVal obj2 As DateTime) As Boolean
        Return obj1.CompareTo(obj2) > 0
    End Operator
    Public Overloads Shared Operator <(ByVal obj1 As SmartDate, ByVal obj2 As DateTime) As Boolean
        Return obj1.CompareTo(obj2) < 0
    End Operator
    Public Overloads Shared Operator >(ByVal obj1 As SmartDate, ByVal obj2 As String) As Boolean
        Return obj1.CompareTo(obj2) > 0
    End Operator
    Public Overloads Shared Operator <(ByVal obj1 As SmartDate, ByVal obj2 As String) As Boolean
        Return obj1.CompareTo(obj2) < 0
    End Operator
    Public Overloads Shared Operator >=(ByVal obj1 As SmartDate, ByVal obj2 As SmartDate) As Boolean
        Return obj1.CompareTo(obj2) >= 0
    End Operator
    Public Overloads Shared Operator <=(ByVal obj1 As SmartDate, ByVal obj2 As SmartDate) As Boolean
        Return obj1.CompareTo(obj2) <= 0
    End Operator
    Public Overloads Shared Operator >=(ByVal obj1 As SmartDate, ByVal obj2 As DateTime) As Boolean
        Return obj1.CompareTo(obj2) >= 0
    End Operator
    Public Overloads Shared Operator <=(ByVal obj1 As SmartDate, ByVal obj2 As DateTime) As Boolean
        Return obj1.CompareTo(obj2) <= 0
    End Operator
    Public Overloads Shared Operator >=(ByVal obj1 As SmartDate, ByVal obj2 As String) As Boolean
        Return obj1.CompareTo(obj2) >= 0
    End Operator
    Public Overloads Shared Operator <=(ByVal obj1 As SmartDate, ByVal obj2 As String) As Boolean
        Return obj1.CompareTo(obj2) <= 0
    End Operator

#End Region

End Structure
