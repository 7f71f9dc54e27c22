Imports System.Text.RegularExpressions
Imports Csla

''' <summary>
''' class secara khusus dibuat untuk menunjang representasi periode
''' yg biasanya dalam digit seperti 2009001 dan sebagainya
''' Data type ini tersusun dari 2 bagian besar yaitu periode tahun dan angka
''' Semua bentuk dari representasi periode bisadirubah kesini seperti periode itu sendiri
''' Sifatnya berupa string dan 2 integer....sehingga bisa dibuat dalam bentuk string khusus
''' untuk bentuk periode.
''' </summary>
<Serializable()> _
Public Class SmartPeriod
  Implements IComparable

  ''' <summary>
  ''' value angka periode sekarang
  ''' </summary>
  Private _period As Integer = 0

  ''' <summary>
  ''' Tahun periode yang ada disini
  ''' </summary>
  Private _year As Integer = 0

  ''' <summary>
  ''' beberapa default format string ini akan diset oleh class ini
  ''' </summary>
  Private Shared mDefaultFormat As String = "ppp/yyyy"

#Region "PropertiesAndConstructor"
#Region "Constructors"
  ''' <summary>
  ''' konstruktor periode kosong
  ''' </summary>
  Public Sub New()
    'nothing
  End Sub

  ''' <summary>
  ''' konstruktor periode dari sebuah string
  ''' </summary>
  ''' <param name="periodStr">string periode</param>
  Public Sub New(ByVal periodStr As String)
    ' Parsing goes through StringToPeriod, so an invalid string throws and a null or empty one
    ' leaves the period empty.
    Text = periodStr
  End Sub

#End Region

#Region "Properties"
  ''' <summary>
  ''' angka periode
  ''' </summary>
  Property Period() As Integer
    Get
      Return _period
    End Get

    Set(ByVal Value As Integer)
      _period = Value
    End Set
  End Property

  ''' <summary>
  ''' tahun dari periode itu sendiri
  ''' </summary>
  Property Year() As Integer
    Get
      Return _year
    End Get

    Set(ByVal Value As Integer)
      _year = Value
    End Set
  End Property

  ''' <summary>
  ''' mengecek apakah periodenya kosong
  ''' </summary>
  Public Function IsEmpty() As Boolean
    ' Empty means both parts are zero. A value with only one part zero is not empty, but its
    ' DBValue is 0.
    Return _period = 0 AndAlso _year = 0
  End Function

  ''' <summary>
  ''' mengubah sebuah nilai global context "CP" ke periode yg bisa digunakan
  ''' </summary>
  Public Shared Function CurrentPeriod() As SmartPeriod
    ' A missing "CP" entry converts to an empty string and gives an empty period.
    Dim CP As Object = ApplicationContext.GlobalContext("CP")
    Return StringToPeriod(CStr(CP))
  End Function

  ''' <summary>
  ''' Setter string format default yang akan dipakai pada suatu kesatuan yg dipanggil aplikasi ini disini
  ''' bisa dimodifikasi sesuka kita....masih static
  ''' </summary>
  ''' <param name="formatString">format string baru</param>
  Public Shared Sub SetDefaultFormatString(ByVal formatString As String)
    ' This format is shared by every SmartPeriod, and Equals compares text made with it. A format
    ' that omits the year therefore makes periods of different years equal.
    mDefaultFormat = formatString
  End Sub

  ''' <summary>
  ''' Mengambil sifat text dari periodee ini
  ''' </summary>
  ''' <value>string yg mewakili periode ...untuk asigment </value>
  Public Property Text() As String
    Get
      Return ToString(mDefaultFormat)
    End Get
    Set(ByVal value As String)
      Dim p As SmartPeriod = StringToPeriod(value)
      ' The check uses Equals, which compares text in the shared default format; fields are copied
      ' only when those texts differ.
      If (Me <> p) Then
        Me._period = p._period
        Me._year = p._year
      End If
    End Set
  End Property

  ''' <summary>
  ''' Konversi periode ke integer database dalam format tahun-periode (yyyyppp)
  ''' </summary>
  ''' <returns>0 jika tahun atau periode kosong</returns>
  Public ReadOnly Property DBValue() As Integer
    Get
      If ((_year = 0) Or (_period = 0)) Then
        Return 0
      Else
        ' The formatted text is converted to Integer on return, e.g. year 2009 period 2 gives
        ' "2009002" and then 2009002.
        Return ToString("yyyyppp")
      End If
    End Get
  End Property

  ''' <summary>
  ''' Menampilkan representasi string dari suatu periode... dengan format yang diberikan
  ''' </summary>
  Public Overloads Function ToString(ByVal formatstr As String) As String
    If (_period = 0 AndAlso _year = 0) Then
      Return String.Empty
    End If
    ' Tokens may be lowercase or uppercase. The four-letter year and three-letter period are
    ' replaced before their shorter forms, because "yy" also matches inside "yyyy".
    Dim fs As String = String.Copy(formatstr)
    ' Short years are widened into the 2000s: year 9 gives "2009" and "09", and year 95 gives
    ' "2095" and "95". Year 0 with a non-zero period gives "2000". Years of five or more digits
    ' throw.
    Select Case _year.ToString().Length - 1
      Case 3
        fs = fs.Replace("yyyy", _year.ToString())
        fs = fs.Replace("YYYY", _year.ToString())
        fs = fs.Replace("yy", _year.ToString().Substring(2, 2))
        fs = fs.Replace("YY", _year.ToString().Substring(2, 2))
        Exit Select
      Case 2
        fs = fs.Replace("yyyy", "2" + _year.ToString())
        fs = fs.Replace("YYYY", "2" + _year.ToString())
        fs = fs.Replace("yy", _year.ToString().Substring(1, 2))
        fs = fs.Replace("YY", _year.ToString().Substring(1, 2))
        Exit Select
      Case 1
        fs = fs.Replace("yyyy", "20" + _year.ToString())
        fs = fs.Replace("YYYY", "20" + _year.ToString())
        fs = fs.Replace("yy", _year.ToString())
        fs = fs.Replace("YY", _year.ToString())
        Exit Select
      Case 0
        fs = fs.Replace("yyyy", "200" + _year.ToString())
        fs = fs.Replace("YYYY", "200" + _year.ToString())
        fs = fs.Replace("yy", "0" + _year.ToString())
        fs = fs.Replace("YY", "0" + _year.ToString())
        Exit Select
      Case Else
        Throw New Exception(SatResourceProxy.ResStr("ERRORPERIOD"))
    End Select
    ' Periods are zero-padded, e.g. 2 gives "002" and "02". A three-digit period keeps its last
    ' two digits for "pp", and four or more digits throw.
    Select Case _period.ToString().Length - 1
      Case 0
        fs = fs.Replace("ppp", "00" + _period.ToString())
        fs = fs.Replace("PPP", "00" + _period.ToString())
        fs = fs.Replace("pp", "0" + _period.ToString())
        fs = fs.Replace("PP", "0" + _period.ToString())
        Exit Select
      Case 1
        fs = fs.Replace("ppp", "0" + _period.ToString())
        fs = fs.Replace("PPP", "0" + _period.ToString())
        fs = fs.Replace("pp", _period.ToString())
        fs = fs.Replace("PP", _period.ToString())
        Exit Select
      Case 2
        fs = fs.Replace("ppp", _period.ToString())
        fs = fs.Replace("PPP", _period.ToString())
        fs = fs.Replace("pp", _period.ToString().Substring(1, 2))
        fs = fs.Replace("PP", _period.ToString().Substring(1, 2))
        Exit Select
      Case Else
        Throw New Exception(SatResourceProxy.ResStr("ERRORPERIOD"))
    End Select
    Return fs
  End Function

  ''' <summary>
  ''' menampilkan string dari periode ini
  ''' </summary>
  Public Overloads Overrides Function ToString() As String
    Return ToString(mDefaultFormat)

  End Function

#End Region


#End Region

#Region "Utility Function"

#Region "SmartPeriod's Caculation"

  ''' <summary>
  ''' membandingkan 2 periode dan mengembalikan periode maks
  ''' </summary>
  ''' <param name="period1">periode 1 sebagai string yg mewakili periodenya</param>
  ''' <param name="period2">periode 2</param>
  ''' <returns>periode maximum</returns>
  Public Shared Function Max(ByVal period1 As String, ByVal period2 As String) As SmartPeriod
    Dim p As SmartPeriod = New SmartPeriod(period1)
    Dim r As SmartPeriod = New SmartPeriod(period2)
    ' On a tie, Max returns the second period and Min the first. Both throw if either string does
    ' not parse.
    If p > r Then
      Return p
    Else
      Return r
    End If
  End Function

  ''' <summary>
  ''' membandingkan 2 periode dan mengembalikan periode min
  ''' </summary>
  ''' <param name="period1">periode 1 sebagai string yg mewakili periodenya</param>
  ''' <param name="period2">periode 2</param>
  ''' <returns>periode terkecil setelah diurut(sort ascending)</returns>
  Public Shared Function Min(ByVal period1 As String, ByVal period2 As String) As SmartPeriod
    Dim p As SmartPeriod = New SmartPeriod(period1)
    Dim r As SmartPeriod = New SmartPeriod(period2)
    If p > r Then
      Return r
    Else
      Return p
    End If
  End Function

#End Region

#Region "String To Period conversion"
  ''' <summary>
  ''' Membuat struktur periode dari sebuah string yang benar2 menampilkan periode secara valid
  ''' dan menangani pada singkatan periode, seperti CP, C yg artinya current period atau F, YF yang berartikan
  ''' first period of current fiscal year dan singkatan lain seperti YE, L, yg artinya last period of current fiscal year.
  ''' </summary>
  ''' <param name="value">valueperiode yang akan diubah ke periode ini</param>
  ''' <returns>strruktur SmartPeriode</returns>
  ''' <remarks>memang harus pada fungsi ni untuk mengurus privat variabel karena ruang lingkupnya 
  '''hanya pada class ini.</remarks>
  Public Shared Function StringToPeriod(ByVal value As String) As SmartPeriod
    Try
      If String.IsNullOrEmpty(value) Then
        Return New SmartPeriod()
      Else
        ' Input is trimmed and uppercased, so shortcuts such as "cp" or " yf " are accepted.
        value = value.Trim().ToUpper()
      End If

      Dim tahun, periode As String
      ' A lone zero, as produced by the DBValue of an empty period, parses back to an empty
      ' period.
      If (value = "0") Then
        Return New SmartPeriod()
      ElseIf Regex.IsMatch(value, "^[0-9]{5,7}$") Then
        Dim p As New SmartPeriod()
        p.Year = CInt(Regex.Match(value, "^[0-9]{4}").Value)
        p.Period = CInt(Regex.Match(value, "(?<=^[0-9]{4})[0-9]{0,3}").Value)
        Return p
      ElseIf Regex.IsMatch(value, "^[+-][0-9]+$") Then 'nilai relatip dari currentperiod
        ' A signed number such as "+2" or "-1" shifts the current period. CurrentPeriod returns a
        ' new object on each call, so shifting it in place changes no other instance.
        Return (CurrentPeriod()).PeriodSpan(CType(value, Integer))
      Else 'singkatan periode..
        Select Case value
          Case "CP", "C"
            Return CurrentPeriod()
          Case "F", "YF" 'first period of current fiscal year
            Dim sp As New SmartPeriod()
            sp.Year = CurrentPeriod.Year
            sp.Period = 1
            Return sp
          Case "YE", "L" 'last period of current fiscal year
            Dim sp As New SmartPeriod()
            ' The last period is found as the first period of next year moved back one, so it
            ' follows MNP. With MNP 12 and year 2009 this is 2009/12.
            sp.Year = CurrentPeriod.Year + 1
            sp.Period = 1
            Return sp.PeriodSpan(-1)
          Case Else
        End Select
      End If


      ' Remaining text is split into its first two digit runs. A first run of one to three digits
      ' is the period and the second run is the year, e.g. "3/2009". A four-digit first run is the
      ' year, followed by the period, e.g. "2009/3".
      tahun = Regex.Match(value, "[0-9]+").ToString()
      periode = Regex.Match(value, "[0-9]+").NextMatch().Value
      If (tahun.Length > 0 AndAlso tahun.Length <= 3 AndAlso periode.Length >= 0 AndAlso periode.Length <= 4) Then
        Dim p As New SmartPeriod()
        p._period = CInt(tahun)
        p._year = CInt(StrUtilities.Nz(periode, CStr(CurrentPeriod.Year)))
        Return p
      ElseIf (tahun.Length = 4 And periode.Length > 0 And periode.Length <= 3) Then
        Dim p As New SmartPeriod()
        p._period = CInt(periode)
        p._year = CInt(tahun)
        Return p
      End If
    Catch ex As Exception
      ' Any failure inside, including a number too large for CInt, is replaced by one exception
      ' carrying the ERRORPERIOD message.
      Throw New Exception(SatResourceProxy.ResStr("ERRORPERIOD"))
    End Try
    ' Text that matches none of the accepted forms also ends here.
    Throw New Exception(SatResourceProxy.ResStr("ERRORPERIOD"))
  End Function
#End Region

  ''' <summary>
  ''' memindahkan periode ini sebanyak i periode, misal ke depan 2 dari periode 2009002.
  ''' periode ini sendiri akan berubah.
  ''' </summary>
  ''' <param name="i">nilai pertambahan periode (bisa bernilai negative)</param>
  ''' <returns>nilai periode ini--setelah dipindah...</returns>
  ''' <remarks>fungsi ini juga bisa dipakai untuk operator penjumlah angka periode ke sebuah konstanta</remarks>
  Public Function PeriodSpan(ByVal i As Integer) As SmartPeriod
    ' MNP is the number of periods per year and must be non-zero. A missing entry converts to 0
    ' and the division throws.
    Dim maxper As Integer = CInt(ApplicationContext.GlobalContext("MNP"))
    ' Periods are numbered consecutively as year * MNP + period, so rolling over a year is plain
    ' addition.
    Dim OldPeriod As Integer = Me._year * maxper + Me._period
    Dim NewPeriod As Integer = OldPeriod + i
    ' Subtracting one before dividing keeps a year's last period inside that year. With MNP 12,
    ' 2009/2 shifted by 11 gives index 24121; 24120 div 12 is 2010 remainder 0, so the result is
    ' 2010/1.
    Me._year = Math.DivRem(NewPeriod - 1, maxper, Me._period)
    Me._period = Me._period + 1
    ' This instance itself is changed and returned, unlike the + operator, which builds a new
    ' period.
    Return Me
  End Function

#Region "Convert SunPerio to SmartPeriod and vice versa"
  ''' <summary>
  ''' Static Method Untuk mendapatkan nilai integer sebuah periode LAMA
  ''' </summary>
  ''' <param name="SP">Smartperiodee</param>
  ''' <returns>Oldperiod value dalam integer</returns>
  Public Shared Function SmartPeriodToSunPeriod(ByVal SP As SmartPeriod) As Integer
    If ((SP._year = 0) Or (SP._period = 0)) Then
      Return 0
    Else
      Return SP.ToString("yyyyppp")
    End If
  End Function

  Public Shared Function SunPeriod2SmartPeriod(ByVal SunPeriod As Integer) As SmartPeriod
    Return SunPeriod2SmartPeriod(SunPeriod.ToString())
  End Function
  Public Shared Function SunPeriod2SmartPeriod(ByVal SunPeriod As String) As SmartPeriod
    Dim p As New SmartPeriod()
    ' Only a string of exactly seven characters is read; any other length returns an empty period,
    ' and non-digits make CInt throw.
    If SunPeriod.Length = 7 Then
      p._year = CInt(SunPeriod.Substring(0, 4))
      p.Period = CInt(SunPeriod.Substring(4, 3))
    End If
    Return p
  End Function

  ''' <summary>
  ''' Messages to convert SmartYear to Sun Sysperiod yg lama sekali
  ''' </summary>
  ''' <returns>nilai integer untuk periode lama</returns>
  Public Function toSunPeriod() As Integer
    Return SmartPeriodToSunPeriod(Me)
  End Function

#End Region

#End Region

#Region "Overridable Implementation Of Object Method"

#Region "Equals Implementation"
  'utility method dari Object
  Public Overrides Function Equals(ByVal obj As Object) As Boolean
    If TypeOf obj Is SmartPeriod Then
      Dim value1 As SmartPeriod = CType(obj, SmartPeriod)
      ' Equality compares text in the shared default format, so two empty periods are equal.
      If ToString().Equals(value1.ToString()) Then
        Return True
      End If
    ElseIf TypeOf obj Is String Then
      ' build smartperiod from string
      Try
        ' A string that fails to parse is treated as not equal instead of throwing.
        Dim sb As SmartPeriod = StringToPeriod(obj)
        If ToString().Equals(sb.ToString()) Then
          Return True
        End If
      Catch ex As Exception
        'nothing...
      End Try
    End If
    Return False
  End Function
#End Region

#Region "Compare Object"
  ''' <summary>
  ''' membandingkan object smartperiode ke smart Periode
  ''' </summary>
  ''' <param name="obj">object yang akan dibandingkan</param>
  ''' <returns>nilai kurang dari nol jika periode yang dibandingkan kurang dan seterusnya...</returns>
  ''' <remarks>harus mengembalikan integer murni untuk mewakili perbandingan suatu kapasitas integer</remarks>
  Public Function CompareTo(ByVal obj As Object) As Integer Implements System.IComparable.CompareTo
    If TypeOf obj Is SmartPeriod Then
      Dim value1 As SmartPeriod = CType(obj, SmartPeriod)
      ' Order follows the yyyyppp number, which is 0 when either part is zero. When this side is
      ' not greater, Equals separates 0 from -1.
      If Me.toSunPeriod() > value1.toSunPeriod() Then
        Return 1
      Else
        If Me.Equals(value1) Then
          Return 0
        Else
          Return -1
        End If
      End If

    ElseIf TypeOf obj Is String Then
      ' Here a string that fails to parse throws, unlike in Equals.
      Dim m As SmartPeriod = StringToPeriod(obj)
      If (Me.toSunPeriod() = m.toSunPeriod()) Then
        Return 0
      ElseIf (Me.toSunPeriod() > m.toSunPeriod()) Then
        Return 1
      ElseIf (Me.toSunPeriod() < m.toSunPeriod()) Then
        Return -1
      End If
    Else
      ' Nothing and all other types throw.
      Throw New Exception(SatResourceProxy.ResStr("ERRORCOMPARE"))
    End If

  End Function
#End Region

#End Region

#Region "Operator Oveload based on Arithmatic & logic Operator"

#Region "Logic Operation Based Operator"
  'Operator untuk perbandingan
  Public Overloads Shared Operator =(ByVal obj1 As SmartPeriod, ByVal obj2 As SmartPeriod) As Boolean
    ' obj1 must not be Nothing, because the call is made on it.
    Return obj1.Equals(obj2)
  End Operator

  Public Overloads Shared Operator <>(ByVal obj1 As SmartPeriod, ByVal obj2 As SmartPeriod) As Boolean
    Return Not (obj1.Equals(obj2))
  End Operator

  Public Overloads Shared Operator >(ByVal obj1 As SmartPeriod, ByVal obj2 As SmartPeriod) As Boolean
    Return obj1.CompareTo(obj2) = 1
  End Operator

  Public Overloads Shared Operator <(ByVal obj1 As SmartPeriod, ByVal obj2 As SmartPeriod) As Boolean
    Return obj1.CompareTo(obj2) = -1
  End Operator

  Public Overloads Shared Operator >=(ByVal obj1 As SmartPeriod, ByVal obj2 As SmartPeriod) As Boolean
    Return obj1.CompareTo(obj2) >= 0
  End Operator

  Public Overloads Shared Operator <=(ByVal obj1 As SmartPeriod, ByVal obj2 As SmartPeriod) As Boolean
    Return obj1.CompareTo(obj2) <= 0
  End Operator

#End Region

#Region "Arithmatic operator"
  ''' <summary>
  ''' operator pengurangan dua periode
  ''' </summary>
  ''' <param name="obj1">periode 1 sebagai SmartPeriod</param>
  ''' <param name="obj2">periode 2 sebagai SmartPeriod</param>
  ''' <returns>jumlah periode dari periode 2 sampai periode 1 (inklusif)</returns>
  Public Overloads Shared Operator -(ByVal obj1 As SmartPeriod, ByVal obj2 As SmartPeriod) As Integer
    ' The result counts periods inclusively. With MNP 12, 2010/2 minus 2009/11 gives 24122 - 24119
    ' + 1 = 4, and a period minus itself gives 1.
    Dim recentPeriod As Integer = (obj2._period + obj2._year * CInt(ApplicationContext.GlobalContext("MNP")))
    Dim oldPeriod As Integer = (obj1._period + obj1._year * CInt(ApplicationContext.GlobalContext("MNP")))
    Return (oldPeriod - recentPeriod + 1)

  End Operator

  ''' <summary>
  ''' Operator penambahan sebuah periode dengan integer...
  ''' </summary>
  ''' <param name="obj1">periode sebagai smartperiode yg akan ditambah(+) menjadi lebih besar</param>
  ''' <param name="span">span pertambahannya...bisa nilai negative (-) sehingga periodeNYA akan mundur.</param>
  ''' <returns>SmartPeriode baru yg tertambah atau terkurang sebanyak span</returns>
  ''' <remarks>Jika span nol, akan mengeluarkan salinan periode (atau periode kosong jika inputan kosong)</remarks>
  Public Overloads Shared Operator +(ByVal obj1 As SmartPeriod, ByVal span As Integer) As SmartPeriod
    If span = 0 Then
      If obj1 Is Nothing Then
        Return New SmartPeriod()
      Else
        ' A zero span returns a copy made through the yyyyppp number, so a period with only one
        ' part zero copies as empty.
        Return (New SmartPeriod(obj1.toSunPeriod()))
      End If
    End If
    Dim maxper As Integer = CInt(ApplicationContext.GlobalContext("MNP"))
    Dim OldPeriod As Integer = obj1._year * maxper + obj1._period
    Dim NewPeriod As Integer = OldPeriod + span
    ' A new period is built, so obj1 is left unchanged; the index arithmetic matches PeriodSpan.
    Dim x As New SmartPeriod()
    x._year = Math.DivRem(NewPeriod - 1, maxper, x._period)
    x._period = x._period + 1
    Return x
  End Operator

  ''' <summary>
  ''' pengurangan sebuah konstanta dari periode
  ''' </summary>
  ''' <param name="obj1">periode </param>
  ''' <param name="span">integer yg akan dikurangi</param>
  ''' <returns>periode yg terkurang</returns>
  Public Overloads Shared Operator -(ByVal obj1 As SmartPeriod, ByVal span As Integer) As SmartPeriod
    ' Subtracting a span is done by adding its negation.
    Return obj1 + (0 - span)
  End Operator
#End Region

#End Region

End Class
