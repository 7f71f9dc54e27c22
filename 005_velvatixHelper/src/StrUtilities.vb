Imports System.Text.RegularExpressions
Imports System.Text
Imports velvatix.Helper.Context
Public Module StrUtilities
#Region " Const "
    ''' <summary>
    ''' Two spaces, not a tab character.
    ''' </summary>
    Public Const Tab As String = "  "
    Public Const Space As String = " "
    ''' <summary>
    ''' Matches text that starts with "*=" or "^=".
    ''' </summary>
    Public Const Wildcard_Signature As String = "^[\*][=]|^[\^][=]"
    ''' <summary>
    ''' Matches only the exact text "!".
    ''' </summary>
    Public Const Empty_Text As String = "^!$"
    Public Const Comma As String = ","
    ''' <summary>
    ''' Matches a comma at the very end of the text.
    ''' </summary>
    Public Const LastComma As String = "[\,]$"
    ''' <summary>The en-GB short date format, day first.</summary>
    Public Const EnglishGBDateFormat As String = "dd/MM/yyyy"

    ''' <summary>
    ''' The SQL keyword fragments carry their own surrounding spaces so they can be concatenated
    ''' directly.
    ''' </summary>
    Public Const STR_SELECT As String = "SELECT "
    Public Const STR_FROM As String = " FROM "
    Public Const STR_GROUPBY As String = " GROUP BY "
    Public Const STR_WHERE As String = " WHERE "
    Public Const STR_DOT As String = "."
    Public Const STR_LEFTOUTERJOIN As String = "LEFT OUTER JOIN "


    ''' <summary>
    ''' Inside these character classes the commas are literal, so dot, comma, slash and backslash
    ''' all act as separators; the same patterns are declared again in jalratoExtensions.
    ''' </summary>
    Public Const Regex_Root As String = "^[^\.,\/,\\]*(?=[\.,\/,\\]|^)"
    Public Const Regex_Leaf As String = "(?<=[\.,\/,\\]|^)[^\.,\/,\\]*$"
    Public Const Regex_Family As String = "[A-Z,a-z,0-9,_,\.,\/,\\]+(?=[\.,\/,\\])"
    Public Const Regex_Child As String = "(?<=[\.,\/,\\])[A-Z,a-z,0-9,_,\/,\\,\.]+"

#Region " Node Ext "


    ''' <summary>
    ''' Wraps trimmed text in square brackets; null or empty input gives an empty string rather than
    ''' "[]".
    ''' </summary>
    Private Function BoxBracket(original As String) As String
        If String.IsNullOrEmpty(original) Then Return String.Empty
        Return "[" + original.Trim + "]"
    End Function
    Private Function BoxBracketWithDot(original As String) As String
        If String.IsNullOrEmpty(original) Then Return String.Empty
        Return "[" + original.Trim + "]" + "."
    End Function
#End Region

#End Region

#Region " Security "
    'Use this for generating password hashes
    Public Function Hash(txt As String) As String
        ' Hashes the UTF-8 bytes with SHA-1, and null and empty input both hash the empty byte
        ' array. The 20 hash bytes are mapped to characters with Encoding.Default, so any value
        ' compared against this result must come from this same function.
        Dim SHA1Provider As New System.Security.Cryptography.SHA1CryptoServiceProvider
        Dim byteIn() As Byte
        byteIn = System.Text.Encoding.UTF8.GetBytes(Nz(txt, String.Empty))
        Dim result() As Byte
        result = SHA1Provider.ComputeHash(byteIn)

        Return System.Text.Encoding.Default.GetString(result)
    End Function

    Public Enum HashMethod
        MD5
        SHA1
        SHA384
    End Enum

#End Region


#Region " Database string normalizer "
    ''' <summary>
    ''' Null and empty both count as missing, so an empty source also returns valueIfEmpty.
    ''' </summary>
    Public Function Nz(ByVal source As String, ByVal valueIfEmpty As String) As String
        If String.IsNullOrEmpty(source) Then
            Return valueIfEmpty
        Else
            Return source
        End If
    End Function

    ''' <summary>
    ''' Unlike Nz, this tests only Nothing and DBNull. An empty string passes through unchanged, and
    ''' any other value is rendered with ToString.
    ''' </summary>
    Public Function DNz(ByVal source As Object, ByVal valueIfEmpty As String) As String
        If source Is Nothing OrElse IsDBNull(source) Then
            Return valueIfEmpty
        Else
            Return source.ToString
        End If
    End Function


#End Region
#Region " VNI2Unicode "
    Public Function VNI2UniCode(VNiString As String) As String
        ' Converts only when the "V2U" entry of CSLA's local context converts to True; otherwise
        ' the text is returned as given.
        If CBool(Csla.ApplicationContext.LocalContext("V2U")) Then
            Return VniConverter.Convert(VNiString)
        Else
            Return VNiString
        End If
    End Function

#End Region
#Region " Security internal usages "
    Private Function Str2Bytes(ByVal str As String) As Byte()
        Dim utf8 As Text.UTF8Encoding = New Text.UTF8Encoding
        Return utf8.GetBytes(str)
    End Function

    Private Function Bytes2Str(ByVal bytes As Byte()) As String
        Dim utf8 As Text.UTF8Encoding = New Text.UTF8Encoding
        Return utf8.GetString(bytes)
    End Function

    Friend Function EncryptStr(ByVal sourceStr As String) As Byte()
        ' Declared outside the Using blocks because its bytes are read after the CryptoStream has
        ' been closed.
        Dim memStr As IO.MemoryStream = New IO.MemoryStream

        Try
            ' Key and IV are the UTF-8 bytes of one fixed text padded to 32 and 16 characters;
            ' DecryptBytes derives them the same way.
            Dim saltValueBytes As Byte() = Str2Bytes("ENCR_KEY".PadRight(32))
            Dim inVectorBytes As Byte() = Str2Bytes("ENCR_KEY".PadLeft(16))
            Dim rm As Security.Cryptography.RijndaelManaged = Security.Cryptography.Rijndael.Create()
            ' Disposing the writer and then the CryptoStream flushes the final padded block into
            ' memStr. ToArray is read afterwards, which a MemoryStream allows even once closed.
            Using rijndaelEncrypter As Security.Cryptography.CryptoStream = New Security.Cryptography.CryptoStream(memStr, rm.CreateEncryptor(saltValueBytes, inVectorBytes), Security.Cryptography.CryptoStreamMode.Write)
                Using sw As IO.StreamWriter = New IO.StreamWriter(rijndaelEncrypter)
                    ' WriteLine appends a newline, which DecryptBytes strips after reading.
                    sw.WriteLine(sourceStr)
                End Using
            End Using

        Catch ex As Exception
            ' Any failure is replaced by a generic exception that does not carry the original as
            ' its inner exception.
            Throw New Exception("Can not encrypt text")
        End Try

        Return memStr.ToArray
    End Function

    Friend Function DecryptBytes(ByVal encryptedBytes As Byte()) As String
        Dim sourceStr As String = String.Empty
        Try
            ' Must match EncryptStr's key and IV derivation, or decryption fails and the generic
            ' exception below is raised.
            Dim saltValueBytes As Byte() = Str2Bytes("ENCR_KEY".PadRight(32))
            Dim inVectorBytes As Byte() = Str2Bytes("ENCR_KEY".PadLeft(16))
            Using memStr As IO.MemoryStream = New IO.MemoryStream(encryptedBytes)
                Dim rm As Security.Cryptography.RijndaelManaged = Security.Cryptography.Rijndael.Create()
                Using rijndaelDecrypter As Security.Cryptography.CryptoStream = New Security.Cryptography.CryptoStream(memStr, rm.CreateDecryptor(saltValueBytes, inVectorBytes), Security.Cryptography.CryptoStreamMode.Read)
                    Using sw As IO.StreamReader = New IO.StreamReader(rijndaelDecrypter)
                        sourceStr = sw.ReadToEnd
                        ' Removes only the single trailing newline added by EncryptStr's
                        ' WriteLine; any newline that was part of the original text is kept.
                        If sourceStr.EndsWith(Environment.NewLine) Then sourceStr = sourceStr.Substring(0, sourceStr.Length - Environment.NewLine.Length)
                    End Using
                End Using
            End Using
        Catch ex As Exception
            Throw New Exception("Can not decrypt text")
        End Try
        Return sourceStr
    End Function
#End Region


End Module
