Imports Microsoft.Win32
Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports velvatix.Helper
Imports System.Text.RegularExpressions


''' <summary>
''' Holds details decrypted from registry values. The constructor is private, so
''' FetchSerialFromRegistry is the only way to get an instance.
''' </summary>
<Serializable()> _
Public Class LanletecSerialInfo
  #Region " PRIVATE VARS "
    Enum HashMethod
        MD5
        SHA1
        SHA384
    End Enum


    ''' <summary>
    ''' Module tokens are found by a substring test on the decrypted module text, e.g. "{LA}{SO}"
    ''' makes IncludeLA and IncludeSO true and the rest false.
    ''' </summary>
    Private Const STR_LA As String = "{LA}"
    Private Const STR_FA As String = "{FA}"
    Private Const STR_IC As String = "{IC}"
    Private Const STR_SO As String = "{SO}"
    Private Const STR_PO As String = "{PO}"
    Private Const STR_XL As String = "{XL}"

    Private _companyID As String = String.Empty
    Private _companyName As String = String.Empty
    Private _modules As String = String.Empty
    Private _expiryDate As SmartDate = New SmartDate
    ''' <summary>
    ''' Byte limits the user count to 0–255.
    ''' </summary>
    Private _users As Byte = 0
    ''' <summary>
    ''' Starts True and becomes False only after all five registry values decrypt and convert.
    ''' </summary>
    Private _demo As Boolean = True

#End Region

#Region " PUBLIC Functions "

    Public ReadOnly Property CompanyID() As String

        Get
            Return _companyID

        End Get


    End Property

    Public ReadOnly Property CompanyName() As String

        Get
            Return _companyName

        End Get

    End Property

    Public Property Users() As Byte

        Get
            Return _users

        End Get
        Set(ByVal Value As Byte)
            _users = Value

        End Set
    End Property


    Public ReadOnly Property IncludeLA() As Boolean
        Get
            Return _modules.Contains(STR_LA)
        End Get
    End Property

    Public ReadOnly Property IncludeFA() As Boolean
        Get
            Return _modules.Contains(STR_FA)
        End Get
    End Property
    Public ReadOnly Property IncludeIC() As Boolean
        Get
            Return _modules.Contains(STR_IC)
        End Get
    End Property
    Public ReadOnly Property IncludeSO() As Boolean
        Get
            Return _modules.Contains(STR_SO)
        End Get
    End Property
    Public ReadOnly Property IncludePO() As Boolean
        Get
            Return _modules.Contains(STR_PO)
        End Get
    End Property

    Public ReadOnly Property IncludeLanletecXL() As Boolean
        Get
            Return _modules.Contains(STR_XL)
        End Get
    End Property
    ''' <summary>
    ''' The lookarounds return the text between braces without the braces, then trim it: "{LA}{ SO
    ''' }" gives "LA" and "SO". Commas are excluded as well, so "{A,B}" yields nothing.
    ''' </summary>
    Public Function SerializedModules() As List(Of String)
        Dim Modules As New List(Of String)
        For Each m As Match In Regex.Matches(_modules, "(?<=\{)[^\{,\}]+(?=\})")
            Modules.Add(m.Value.Trim)
        Next
        Return Modules
    End Function

    Public Function DemoMode() As Boolean

        Return _demo

    End Function
    ''' <summary>
    ''' If the registry read failed, this is the date of the default empty SmartDate.
    ''' </summary>
    Public ReadOnly Property ExpiryDate() As Date
        Get
            Return _expiryDate.Date
        End Get
    End Property

#End Region

#Region " PRIVATE FUNCTIONS "

    Private Sub New()

        'Sub new method, cannot be called from the outside, hence its

        'private

    End Sub

#End Region

#Region " FACTORY METHODS "


    ''' <summary>
    ''' For ASCII text UTF-8 gives one byte per character, so the padded strings below give a
    ''' 32-byte key and a 16-byte IV.
    ''' </summary>
    Private Shared Function Str2Bytes(ByVal str As String) As Byte()
        Dim asc As New UTF8Encoding()
        Return asc.GetBytes(str)
    End Function

    ''' <summary>
    ''' Returns only the first line of the plaintext. Any failure, such as bad padding, a wrong key
    ''' or a null input, is replaced by one generic exception, and the original cause is lost.
    ''' </summary>
    Private Shared Function DecryptBytes(ByVal encryptedBytes() As Byte) As String

        Dim decryptedStr As String = String.Empty

        Try


            Dim bKey As Byte() = Str2Bytes("ENCRYPTION_KEY".PadRight(32))
            Dim bIV As Byte() = Str2Bytes("ENCRYPTION_KEY".PadLeft(16))

            Using mStream As New MemoryStream(encryptedBytes)
                ' Rijndael.Create with default settings gives a 128-bit block, CBC mode and PKCS7
                ' padding, which the stored bytes must match.
                Dim aes As RijndaelManaged = CType(Rijndael.Create, RijndaelManaged)
                Using cryptoStream As New CryptoStream(mStream, aes.CreateDecryptor(bKey, bIV), CryptoStreamMode.Read)
                    Using srDecrypt As New StreamReader(cryptoStream)
                        decryptedStr = srDecrypt.ReadLine
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New Exception("Can not decrypt text")
        End Try
        Return decryptedStr

    End Function

    ''' <summary>
    ''' Opens the key read-only. If the key is missing, regPho is Nothing and the first GetValue
    ''' throws. Fields are filled in order, so a failure partway leaves the earlier ones set and
    ''' _demo stays True.
    ''' </summary>
    Public Shared Function FetchSerialFromRegistry() As LanletecSerialInfo

        Dim serial As New LanletecSerialInfo

        Try

            Dim regPho As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("Software\BrameZo\Lanletec", False)
            serial._companyName = DecryptBytes(regPho.GetValue("S1"))
            serial._companyID = DecryptBytes(regPho.GetValue("S2"))
            serial._modules = DecryptBytes(regPho.GetValue("S3"))
            ' SmartDate parses the decrypted text into its date.
            serial._expiryDate.Text = DecryptBytes(regPho.GetValue("S4"))
            ' The text is converted to Byte, so a value such as "300" overflows; the catch below
            ' handles that, and demo mode is kept.
            serial._users = StrUtilities.Nz(DecryptBytes(regPho.GetValue("S5")), "0")
            serial._demo = False

        Catch ex As Exception

            ' Shows a dialog instead of throwing, so callers always get an object back, possibly
            ' in demo mode.
            ConfirmDialog.Confirm("System has not been serialized. Please contact BrameZo at support@vendor.example")

        End Try
        Return serial
    End Function
    ''' <summary>
    ''' Reads and decrypts the registry again on every call. It never returns False: an expiry
    ''' earlier than now throws instead.
    ''' </summary>
    Public Shared Function checkExpiryDate() As Boolean
        Dim expDate As Date = FetchSerialFromRegistry.ExpiryDate
        If expDate < Now Then
            Throw New Exception(String.Format("Lanletec has been expired on {0}. Please contact support@vendor.example", expDate.ToString))
        End If
        Return True
    End Function


#End Region
End Class
