''' <summary>Structure SmartInt32
''' Structure integer pintar yg berisi banyak fungsi dan sifat laiknya primitive type dan Smartdate.
''' Memiliki empty value danbisa membandingkannya dengan Integer atau string
''' Di dalamnya terdapat konversi ke dan dari string.
''' </summary>
<Serializable()> _
Public Structure SmartInt32
  Implements IComparable

#Region "Konstruktor dan variabel Privat"

  '' value integer yang dari structur ini
  Private _int As Integer

  '' penanda apakah struktur ini sudah ada isinya...kosong atau tidak
  Private _initialized As Boolean

  ''' <summary>
  ''' panduan apakah nilai kosong dari struktur ini adalah nilai maksimum atau minimum dari satu integer
  ''' yg bisa diset di konstruktornya
  ''' </summary>
  Private _emptyIsMax As Boolean

  '' penanda string formatnya
  Private _format As String

  ''' <summary>
  ''' Konstruktor structure
  ''' </summary>
  ''' <param name="emptyIsMin">benarkan empty value sbg minimal</param>
  Public Sub New(ByVal emptyIsMin As Boolean)
    ' The empty value is Int32.MinValue unless emptyIsMin is False, in which case it is
    ' Int32.MaxValue. This flag is fixed for the life of the value.
    _emptyIsMax = Not emptyIsMin
    _format = Nothing
    _initialized = False
    ' All fields are assigned before the Int property is called, so the structure starts from a
    ' known state.
    _int = Int32.MinValue
    ' Storing the matching extreme means a value built this way reports IsEmpty as True.
    If Not _emptyIsMax Then
      Int = Int32.MinValue
    Else
      Int = Int32.MaxValue
    End If

  End Sub

  ''' <summary>
  ''' Konstruktor structure
  ''' </summary>
  ''' <param name="value">nilai integer inisial</param>
  Public Sub New(ByVal value As Integer)
    ' This overload always treats Int32.MinValue as empty, so passing Int32.MinValue gives an
    ' empty value.
    _emptyIsMax = False
    _format = Nothing
    _initialized = False
    Me._int = Int32.MinValue
    Int = value
  End Sub

  ''' <summary>
  ''' Konstruktor structure
  ''' </summary>
  ''' <param name="value">nilai integer inisial</param>
  ''' <param name="emptyIsMin">benarkan empty value sbg minimal</param>
  Public Sub New(ByVal value As Integer, ByVal emptyIsMin As Boolean)
    _emptyIsMax = Not emptyIsMin
    _format = Nothing
    _initialized = False
    Me._int = Int32.MinValue
    Int = value
  End Sub

  ''' <summary>
  '''   konstruktor structure Smartint dalam format string
  ''' </summary>
  ''' <param name="value">nilai inisial Smartint, dalam string (yg akan di parse)</param>
  Public Sub New(ByVal value As String)
    _emptyIsMax = False
    _format = Nothing
    ' Text parses the string. Nothing or an empty string gives Int32.MinValue, which is empty
    ' here. Text that Int32.TryParse rejects throws ArgumentException.
    _initialized = True
    Me._int = Int32.MinValue
    Text = value
  End Sub

  ''' <summary>
  ''' constructor smartint khusus, dibuat jika benar kosong menjadi minimum
  ''' </summary>
  ''' <param name="value">string nilai inisial</param>
  ''' <param name="emptyIsMin">benarkan nilai kosong menjadi minimal (integer min)</param>
  Public Sub New(ByVal value As String, ByVal emptyIsMin As Boolean)
    ' An empty string becomes whichever extreme emptyIsMin selects. For example, Parse("", False)
    ' holds Int32.MaxValue and is empty.
    _emptyIsMax = Not emptyIsMin
    _format = Nothing
    _initialized = True
    Me._int = Int32.MinValue
    Text = value
  End Sub
#End Region

#Region "Usesfull function"
#Region "Format String Representation"

  ''' <summary>
  ''' format string dari nilai structure Smartint ini
  ''' </summary>
  ''' <value>string format</value>
  ''' <returns>nilai Formatstring dari structure Smartint, default "d"</returns>
  Public Property FormatString() As String
    Get
      ' A null format falls back to the standard numeric format "d", so 42 is shown as "42".
      If _format Is Nothing Then
        _format = "d"
      End If
      Return _format
    End Get
    Set(ByVal Value As String)
      _format = Value
    End Set
  End Property

  ''' <summary>
  ''' nilai string dari structur SmartInt32 ini
  ''' </summary>
  ''' <value>string yang akan diparse ke nilai structure ini</value>
  ''' <returns>nilai string terformat</returns>
  Public Property Text() As String
    Get
      ' The empty value is shown as an empty string instead of as its extreme number.
      Return IntToString(Int(), FormatString, _emptyIsMax = False)
    End Get
    Set(ByVal value As String)
      Int() = StringToInt(value, _emptyIsMax = False)
    End Set
  End Property

  ''' <summary>
  ''' Integer value dari SmartInt
  ''' </summary>
  ''' <value>nilai SmartInt integer terupdate</value>
  ''' <returns>nilai integer dari smartint sekarang</returns>
  Public Property Int() As Integer
    Get
      ' A SmartInt32 made without a constructor, such as a plain Dim, has _int = 0 and
      ' _initialized False. The first read turns it into Int32.MinValue, so such a value is empty,
      ' not zero.
      If Not (_initialized) Then
        _int = Int32.MinValue
        _initialized = True
      End If
      Return _int
    End Get
    Set(ByVal Value As Integer)
      _int = Value
      _initialized = True
    End Set
  End Property

  ''' <summary>
  ''' Override method untuk menampilkan string dari SmartInt
  ''' </summary>
  ''' <returns>string dari integer rerpresentation</returns>
  Public Overrides Function ToString() As String
    Return Text
  End Function
#End Region

#Region "Status"

  Public Overrides Function Equals(ByVal obj As Object) As Boolean

    ' Two empty values are equal even if one uses the minimum and the other the maximum as its
    ' empty value.
    If TypeOf obj Is SmartInt32 Then
      Dim smartIntRight As SmartInt32 = DirectCast(obj, SmartInt32)
      If IsEmpty AndAlso smartIntRight.IsEmpty Then
        Return True
      Else
        Return Int.Equals(smartIntRight.Int)
      End If

    ElseIf TypeOf obj Is Integer Then
      ' Integers are compared against the raw value, so an empty value equals its own extreme,
      ' e.g. Int32.MinValue when empty is the minimum.
      Dim value1 As Integer = CType(Fix(obj), Integer)
      Dim d As Integer = Int
      Return d.Equals(value1)

    ElseIf TypeOf obj Is String Then
      ' Strings are parsed with this value's empty rule, so "" equals an empty value. Text that is
      ' not a whole number makes this throw ArgumentException rather than return False.
      Return Me.CompareTo(obj.ToString()) = 0
    End If
    ' Any other type, including Nothing, is never equal.
    Return False
  End Function

  ''' <summary>
  ''' Override method mendapatkan hash code dari struktur smartInt ini
  ''' </summary>
  ''' <returns>hash code dari nilai integer</returns>
  Public Overrides Function GetHashCode() As Integer
    ' The hash uses Int alone; FormatString and the empty flag do not enter it. Both extremes
    ' share one hash, since an empty value equals the other empty value and its own extreme.
    If Int = Int32.MinValue OrElse Int = Int32.MaxValue Then
      Return Int32.MinValue.GetHashCode()
    End If
    Return Int.GetHashCode()
  End Function

  ''' <summary>
  ''' Mendapatkan nilai untuk disimpan ke database
  ''' </summary>
  ''' <value>integer sesuai dengan nilai data table database</value>
  ''' <returns>string kosong jika kosong, selain itu nilai Int</returns>
  Public ReadOnly Property DBValue() As Object
    Get
      ' Callers receive String.Empty for an empty value and a boxed Integer otherwise, so the
      ' result type depends on emptiness.
      If IsEmpty Then
        Return String.Empty
      Else
        Return Int
      End If
    End Get
  End Property

  ''' <summary>
  ''' cek apakah nilai integer dari struktur ini KOSONG atau MIN/MAX chk empty value yg bisa berubah
  ''' sesuai dengan konstruktor, tergnatung maksud kita menset field kosong besarkah atau kecilkah.
  ''' </summary>
  Public ReadOnly Property IsEmpty() As Boolean
    Get
      ' Only the extreme chosen at construction counts as empty. With empty as minimum,
      ' Int32.MaxValue is an ordinary value.
      If Not (_emptyIsMax) Then
        Return Int.Equals(Int32.MinValue)
      Else
        Return Int.Equals(Int32.MaxValue)
      End If
    End Get

  End Property

  ''' <summary>
  ''' benar jika nilai kosong adalah nilai minimum integer
  ''' </summary>
  Public ReadOnly Property EmptyIsMin() As Boolean
    Get
      Return Not (_emptyIsMax)
    End Get
  End Property

#End Region

#Region "Utility"

  ''' <summary>
  ''' parse sebuah string custom ke SmartInt32
  ''' </summary>
  ''' <param name="value">string custom</param>
  ''' <returns>nilai integer smartint</returns>
  Public Shared Function Parse(ByVal value As String) As SmartInt32
    Dim returned As New SmartInt32(value)
    Return returned
  End Function

  ''' <summary>
  ''' Parse string to smartint using default empty value
  ''' </summary>
  ''' <param name="value">string nilai</param>
  ''' <param name="emptyIsMin">empty value is minimum/maks</param>
  ''' <returns>SmartInt32 structure</returns>
  Public Shared Function Parse(ByVal value As String, ByVal emptyIsMin As Boolean) As SmartInt32
    Dim returned As New SmartInt32(value, emptyIsMin)
    Return returned
  End Function

  ''' <summary>
  ''' parse string ke integer
  ''' </summary>
  ''' <param name="value">nilai string (akan diparse ke integer]</param>
  ''' <returns>nilai integer dari string</returns>
  Public Shared Function StringToInt(ByVal value As String) As Integer
    ' The one-argument form treats empty text as Int32.MinValue.
    Return StringToInt(value, True)
  End Function

  ''' <summary>
  ''' Parse string ke Int32
  ''' </summary>
  ''' <param name="value">string value</param>
  ''' <param name="emptyIsMin">empty valu adalah minimum</param>
  ''' <returns>nilai integer dari string</returns>
  Public Shared Function StringToInt(ByVal value As String, ByVal emptyIsMin As Boolean) As Integer
    Dim returned As Integer
    If String.IsNullOrEmpty(value) Then
      If emptyIsMin Then
        Return Int32.MinValue
      Else
        Return Int32.MaxValue
      End If
    Else
      ' Int32.TryParse uses the current culture and allows surrounding spaces and a leading sign.
      ' Text outside the Int32 range also fails here and ends in ArgumentException.
      If Int32.TryParse(value, returned) Then
        Return returned
      Else
        Dim t As String = value.Trim().ToLower()
        Throw New ArgumentException(SatResourceProxy.ResStr("ERRORCOMPARE"))
      End If
    End If
  End Function

  ''' <summary>
  ''' Format sebuah integer ke string
  ''' </summary>
  ''' <param name="value">nilai (dalam integer) yang akan diformat</param>
  ''' <param name="formatString">format string yg akan dipakai dalam . net</param>
  ''' <returns>hasil format string yang dihasilkan</returns>
  ''' <remarks>biasanya menggunakan standard format string...</remarks>
  Public Shared Function IntToString(ByVal value As Integer, ByVal formatString As String) As String
    Return IntToString(value, formatString, True)
  End Function

  ''' <summary>
  ''' mengubah sebuah nilai integer tipe 32 ke sebuah string yg diformat
  ''' sesusai dg empty value
  ''' </summary>
  ''' <param name="value">nilai integer di simpan</param>
  ''' <param name="formatString">format .net string</param>
  ''' <param name="emptyIsMin">empty value minimal</param>
  ''' <returns>string</returns>
  ''' <remarks>jika nilainya sama dengan empty value, maka kembalikan string kosong</remarks>
  Public Shared Function IntToString(ByVal value As Integer, ByVal formatString As String, ByVal emptyIsMin As Boolean) As String
    ' Only the extreme matching emptyIsMin is blanked; the other extreme is formatted like any
    ' number.
    If (emptyIsMin And value = Int32.MinValue) Then
      Return String.Empty
    ElseIf (Not (emptyIsMin) And value = Int32.MaxValue) Then
      Return String.Empty
    Else
      ' The format string is placed inside a composite format item, so "n0" turns 1234 into
      ' "1,234" under the current culture.
      Return String.Format("{0:" + formatString + "}", value)
    End If
  End Function

#End Region

#Region "Comparision and Arithmaticoperator"

#Region "Comparision Function"

  ''' <summary>
  ''' compare DIA dengan SmartInt lainnya
  ''' </summary>
  ''' <param name="value">SmartInt32 yang akna diban  dingkan</param>
  ''' <returns>nliaiibandingan</returns>
  Public Function CompareTo(ByVal value As SmartInt32) As Integer
    ' Apart from two empties, an empty value compares by its extreme. One with minimum empty sorts
    ' before every other value, and one with maximum empty sorts after.
    If IsEmpty AndAlso value.IsEmpty Then
      Return 0
    Else
      Return _int.CompareTo(value.Int)
    End If
  End Function

  ''' <summary>
  ''' compare sebuah object untuk dbandingkan nilainya
  ''' </summary>
  ''' <param name="value">object tapi nilai smart Int32</param>
  ''' <returns>int comparevalue</returns>
  Private Function IComparable_CompareTo(ByVal value As Object) As Integer Implements System.IComparable.CompareTo
    ' Only another SmartInt32 is accepted; Nothing or any other type throws ArgumentException.
    If TypeOf value Is SmartInt32 Then
      Return Me.CompareTo(CType(value, SmartInt32))
    Else
      Throw New ArgumentException(SatResourceProxy.ResStr("ERRORCOMPARE"))
    End If
  End Function

  ''' <summary>
  ''' Membandingkan sebuah nilai smartInt32 dan string
  ''' </summary>
  ''' <param name="value">string untuk dibandingkan</param>
  ''' <returns>compare result (Int32)</returns>
  Public Function CompareTo(ByVal value As String) As Integer
    ' The text is parsed with this value's empty rule before comparing, so "" compares equal to an
    ' empty value.
    Return Int.CompareTo(SmartInt32.StringToInt(value, _emptyIsMax = False))
  End Function

  ''' <summary>
  ''' Membandingkan sebuah smartint dan integer
  ''' </summary>
  ''' <param name="value">integer untuk dibandingkan</param>
  ''' <returns>compare result (Int32)</returns>
  Public Function CompareTo(ByVal value As Integer) As Integer
    Return Int.CompareTo(value)
  End Function
#End Region

#Region "arimatic function"

  ''' <summary>
  ''' menambah sebuah value integer ke smartint value skrng
  ''' </summary>
  Public Function Add(ByVal value As Integer) As Integer
    ' An empty value stays empty: its extreme is returned unchanged whatever is added.
    If IsEmpty Then
      Return Int
    Else
      ' Int + value is Integer arithmetic. Under Visual Basic's default overflow checking, a
      ' result outside the Int32 range throws OverflowException.
      Return CType(Fix(Int + value), Integer)
    End If
  End Function

  ''' <summary>
  ''' Mengurangparam value ke property inti SmartInt
  ''' </summary>
  Public Function Subtract(ByVal value As Integer) As Integer
    If IsEmpty Then
      Return Int
    Else
      Return CType(Fix(Int - value), Integer)
    End If

  End Function

#End Region

#End Region

#Region "Operator Overload"

#Region "logic operator overload"

  ''' <summary>
  ''' overload =
  ''' </summary>
  Public Overloads Shared Operator =(ByVal obj1 As SmartInt32, ByVal obj2 As SmartInt32) As Boolean
    Return obj1.Equals(obj2)
  End Operator

  ''' <summary>
  ''' overload operator !=
  ''' </summary>
  Public Overloads Shared Operator <>(ByVal obj1 As SmartInt32, ByVal obj2 As SmartInt32) As Boolean
    Return Not (obj1.Equals(obj2))
  End Operator

  ''' <summary>
  ''' overload operator =
  ''' </summary>
  ''' <param name="obj2">Int32</param>
  Public Overloads Shared Operator =(ByVal obj1 As SmartInt32, ByVal obj2 As Integer) As Boolean
    Return obj1.Equals(obj2)
  End Operator

  ''' <summary>
  ''' overload operator !=
  ''' </summary>
  ''' <param name="obj2">Integer</param>
  Public Overloads Shared Operator <>(ByVal obj1 As SmartInt32, ByVal obj2 As Integer) As Boolean
    Return Not (obj1.Equals(obj2))
  End Operator

  ''' <summary>
  ''' overload operator =
  ''' </summary>
  ''' <param name="obj2">String</param>
  Public Overloads Shared Operator =(ByVal obj1 As SmartInt32, ByVal obj2 As String) As Boolean
    Return obj1.Equals(obj2)
  End Operator

  ''' <summary>
  ''' Overload operator &lt;&gt;
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">String</param>
  Public Overloads Shared Operator <>(ByVal obj1 As SmartInt32, ByVal obj2 As String) As Boolean
    Return Not (obj1.Equals(obj2))
  End Operator

#End Region

#Region "Calculation Operator"

  ''' <summary>
  ''' OverloadOperator +
  ''' </summary>
  ''' <returns>number</returns>
  Public Overloads Shared Operator +(ByVal start As SmartInt32, ByVal span As Integer) As SmartInt32
    ' The result keeps the empty rule of start, and a sum that lands on that extreme is itself
    ' empty.
    Dim y As New SmartInt32(start.Add(span), start.EmptyIsMin)
    Return y

  End Operator

  ''' <summary>
  ''' Overload operator -
  ''' </summary>
  ''' <returns>the different between </returns>
  Public Overloads Shared Operator -(ByVal start As SmartInt32, ByVal span As Integer) As SmartInt32
    Dim y As New SmartInt32(start.Subtract(span), start.EmptyIsMin)
    Return y
  End Operator

  ''' <summary>
  ''' Overload Operator -
  ''' </summary>
  Public Overloads Shared Operator -(ByVal start As SmartInt32, ByVal finish As SmartInt32) As Integer
    ' Returns a plain Integer, e.g. 10 - 3 = 7. An empty start returns its extreme, and an empty
    ' finish subtracts nothing.
    Return start.Subtract(If(finish.IsEmpty, 0, finish.Int))
  End Operator

#End Region

#Region "Comparision Operator"

  ''' <summary>
  ''' Overload operator &gt;
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">SmartInt32</param>
  Public Overloads Shared Operator >(ByVal obj1 As SmartInt32, ByVal obj2 As SmartInt32) As Boolean
    ' The ordering operators follow CompareTo, so two empties compare equal, and the string
    ' overloads parse their text and can throw.
    Return obj1.CompareTo(obj2) > 0
  End Operator

  ''' <summary>
  ''' Overload operator &lt;
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">SmartInt32</param>
  Public Overloads Shared Operator <(ByVal obj1 As SmartInt32, ByVal obj2 As SmartInt32) As Boolean
    Return obj1.CompareTo(obj2) < 0
  End Operator

  ''' <summary>
  ''' Overload operator &gt;
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">Integer</param>
  Public Overloads Shared Operator >(ByVal obj1 As SmartInt32, ByVal obj2 As Integer) As Boolean
    Return obj1.CompareTo(obj2) > 0
  End Operator

  ''' <summary>
  ''' Overload operator &lt;
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">Integer</param>
  Public Overloads Shared Operator <(ByVal obj1 As SmartInt32, ByVal obj2 As Integer) As Boolean
    Return obj1.CompareTo(obj2) < 0
  End Operator

  ''' <summary>
  ''' Overload operator &gt;
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">String</param>
  Public Overloads Shared Operator >(ByVal obj1 As SmartInt32, ByVal obj2 As String) As Boolean
    Return obj1.CompareTo(obj2) > 0
  End Operator

  ''' <summary>
  ''' Overload operator &lt;
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">String</param>
  Public Overloads Shared Operator <(ByVal obj1 As SmartInt32, ByVal obj2 As String) As Boolean
    Return obj1.CompareTo(obj2) < 0
  End Operator

  ''' <summary>
  ''' Overload operator &gt;=
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">SmartInt32</param>
  Public Overloads Shared Operator >=(ByVal obj1 As SmartInt32, ByVal obj2 As SmartInt32) As Boolean
    Return obj1.CompareTo(obj2) >= 0
  End Operator

  ''' <summary>
  ''' Overload operator &lt;=
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">SmartInt32</param>
  Public Overloads Shared Operator <=(ByVal obj1 As SmartInt32, ByVal obj2 As SmartInt32) As Boolean
    Return obj1.CompareTo(obj2) <= 0
  End Operator

  ''' <summary>
  ''' Overload operator &gt;=
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">Integer</param>
  Public Overloads Shared Operator >=(ByVal obj1 As SmartInt32, ByVal obj2 As Integer) As Boolean
    Return obj1.CompareTo(obj2) >= 0
  End Operator

  ''' <summary>
  ''' Overload operator &lt;=
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">Integer</param>
  Public Overloads Shared Operator <=(ByVal obj1 As SmartInt32, ByVal obj2 As Integer) As Boolean
    Return obj1.CompareTo(obj2) <= 0
  End Operator

  ''' <summary>
  ''' Overload operator &gt;=
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">String</param>
  Public Overloads Shared Operator >=(ByVal obj1 As SmartInt32, ByVal obj2 As String) As Boolean
    Return obj1.CompareTo(obj2) >= 0
  End Operator

  ''' <summary>
  ''' Overload operator &lt;=
  ''' </summary>
  ''' <param name="obj1">SmartInt32</param>
  ''' <param name="obj2">String</param>
  Public Overloads Shared Operator <=(ByVal obj1 As SmartInt32, ByVal obj2 As String) As Boolean
    Return obj1.CompareTo(obj2) <= 0
  End Operator

#End Region

#End Region

#End Region

End Structure
