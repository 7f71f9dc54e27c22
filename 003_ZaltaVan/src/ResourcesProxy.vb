' Looks up localized strings, streams, images and icons in the project's My.Resources manager by
' trying a series of key variants and falling back to a default when none matches. String and
' image lookups share one strip pattern, applied only after the exact attempts fail, so
' control-style names such as "btnSave_Click" can reach a resource named "SaveClick". String,
' image and icon lookups swallow errors and return a fallback. Stream and object lookups wrap any
' failure in a new Exception that names the key.
Imports System.Reflection
Imports System.Drawing
Imports System.IO
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports ZaltaVan

Namespace Global.velvatix.Helper
Public Module SatResourceProxy

    ''' <summary>
    ''' Removes every underscore, comma and period anywhere, plus one prefix at position 0 and a
    ''' trailing Label. At position 0, lb is tried before lab and mnu before mn. For example,
    ''' "txtName_Label" becomes "Name".
    ''' </summary>
    Private Const STR_ResourcePrefix As String = "[_,\.]|^btn|^cmn|^txt|^bts|^lb|^lab|^mnu|^mn|^tab|Label$"
    ''' <summary>
    ''' Tries the trimmed key, then the upper-cased key, then the stripped key and its upper-case
    ''' form, and returns the first non-empty string. A null or empty key gives String.Empty. When
    ''' nothing matches, the stripped key itself is returned as display text, so "btnSave_Click"
    ''' yields "SaveClick".
    ''' </summary>
    Public Function ResStr(ByVal key As String) As String
        Try
            If String.IsNullOrEmpty(key) = True Then Return String.Empty
            Dim obj As Object = My.Resources.ResourceManager.GetString(key.Trim())
            If Not String.IsNullOrEmpty(obj) Then Return obj
            obj = My.Resources.ResourceManager.GetString(key.ToUpper())
            If Not String.IsNullOrEmpty(obj) Then Return obj

            ' Reassigning key means the later lookups and the final fallback both use the stripped
            ' form.
            key = Regex.Replace(key, STR_ResourcePrefix, String.Empty).Trim()
            obj = My.Resources.ResourceManager.GetString(key)
            If Not String.IsNullOrEmpty(obj) Then Return obj
            obj = My.Resources.ResourceManager.GetString(key.ToUpper())
            If Not String.IsNullOrEmpty(obj) Then Return obj

            Return key
        Catch ex As Exception
            Return key
        End Try

    End Function

    Public Function ResStr(ByVal key As String, ByVal _CultureInfo As System.Globalization.CultureInfo) As String
        ' A null culture defers to the overload that uses the current UI culture. Otherwise the
        ' same four-step lookup runs against the given culture.
        If _CultureInfo Is Nothing Then Return ResStr(key)
        Try
            If String.IsNullOrEmpty(key) = True Then Return String.Empty
            Dim obj As Object = My.Resources.ResourceManager.GetString(key.Trim(), _CultureInfo)
            If Not String.IsNullOrEmpty(obj) Then Return obj
            obj = My.Resources.ResourceManager.GetString(key.ToUpper(), _CultureInfo)
            If Not String.IsNullOrEmpty(obj) Then Return obj

            key = Regex.Replace(key, STR_ResourcePrefix, String.Empty).Trim
            obj = My.Resources.ResourceManager.GetString(key, _CultureInfo)
            If Not String.IsNullOrEmpty(obj) Then Return obj
            obj = My.Resources.ResourceManager.GetString(key.ToUpper(), _CultureInfo)
            If Not String.IsNullOrEmpty(obj) Then Return obj

            Return key
        Catch ex As Exception
            Return key
        End Try

    End Function

    Public Function ResStream(ByVal key As String) As Stream
        Try
            ' Only the upper-cased key is tried. A missing resource yields an empty MemoryStream,
            ' while any exception, including one from a null key, is rethrown with the key in the
            ' message.
            Dim obj As Object = My.Resources.ResourceManager.GetStream(key.ToUpper())
            If obj IsNot Nothing Then Return obj
        Catch ex As System.Exception
            Throw New System.Exception("Resources :" & key & " is not found in satellite Dictionary")
        End Try
        Return New MemoryStream
    End Function


    ''' <summary>
    ''' Tries key, "img"+key, the stripped key, "img"+stripped and "btn"+stripped in that order,
    ''' converting an Icon to a Bitmap and skipping resources of other types. Errors are swallowed
    ''' and the dummy icon's bitmap is returned rather than Nothing.
    ''' </summary>
    Public Function ResImg(ByVal key As String) As Image
        key = Regex.Replace(key, "\.", "_")
        Try
            Dim obj As Object = My.Resources.ResourceManager.GetObject(key.Trim())
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return DirectCast(obj, Icon).ToBitmap()
                If TypeOf (obj) Is Image Then Return obj
            End If
            obj = My.Resources.ResourceManager.GetObject("img" & key.Trim())
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return DirectCast(obj, Icon).ToBitmap()
                If TypeOf (obj) Is Image Then Return obj
            End If

            ' Stripping also removes the underscores made from periods, so "btn.Save" is tried as
            ' "btn_Save" and then as "Save".
            key = Regex.Replace(key, STR_ResourcePrefix, String.Empty).Trim()
            obj = My.Resources.ResourceManager.GetObject(key)
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return DirectCast(obj, Icon).ToBitmap()
                If TypeOf (obj) Is Image Then Return obj
            End If
            obj = My.Resources.ResourceManager.GetObject("img" & key)
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return DirectCast(obj, Icon).ToBitmap()
                If TypeOf (obj) Is Image Then Return obj
            End If

            obj = My.Resources.ResourceManager.GetObject("btn" & key.Trim())
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return DirectCast(obj, Icon).ToBitmap()
                If TypeOf (obj) Is Image Then Return obj
            End If
        Catch
        End Try
        Return My.Resources.imgDummy.ToBitmap()
    End Function

    ''' <summary>
    ''' Get image or Nothing if no image is found.
    ''' </summary>
    Public Function ResImgOrEmpty(ByVal key As String) As Image
        key = Regex.Replace(key, "\.", "_")
        ' Every occurrence of cmn is removed, not only a leading one, and no other prefix
        ' stripping happens here.
        key = Regex.Replace(key, "cmn", String.Empty)
        Try
            Dim obj As Object = My.Resources.ResourceManager.GetObject(key.Trim)
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return DirectCast(obj, Icon).ToBitmap()
                If TypeOf (obj) Is Image Then Return obj
            End If
            obj = My.Resources.ResourceManager.GetObject("img" & key.Trim)
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return DirectCast(obj, Icon).ToBitmap()
                If TypeOf (obj) Is Image Then Return obj
            End If
            obj = My.Resources.ResourceManager.GetObject("btn" & key.Trim)
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return DirectCast(obj, Icon).ToBitmap()
                If TypeOf (obj) Is Image Then Return obj
            End If
        Catch
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Tries key, "img"+key and "btn"+key without prefix stripping and accepts only Icon resources,
    ''' so an Image under a matching name is passed over.
    ''' </summary>
    Public Function ResIco(ByVal key As String) As Icon
        key = Regex.Replace(key, "\.", "_")
        Try
            Dim obj As Object = My.Resources.ResourceManager.GetObject(key.Trim())
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return obj
            End If
            obj = My.Resources.ResourceManager.GetObject("img" & key.Trim())
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return obj
            End If
            obj = My.Resources.ResourceManager.GetObject("btn" & key.Trim())
            If obj IsNot Nothing Then
                If TypeOf (obj) Is Icon Then Return obj
            End If
        Catch
        End Try
        Return My.Resources.imgDummy
    End Function

    Public Function GetObject(ByVal key As String) As Object
        Try
            ' When no resource exists, the key string itself is returned, so callers can receive a
            ' String instead of the resource's own type.
            Dim obj As Object = My.Resources.ResourceManager.GetObject(key.ToUpper())
            If obj IsNot Nothing Then Return obj
        Catch ex As Exception
            Throw New Exception("Resources :" & key & " is not found in satellite Dictionary")
        End Try
        Return key
    End Function
End Module
End Namespace
