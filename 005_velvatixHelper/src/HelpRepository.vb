' Serves help topics kept in one XML file of hi elements, each with a key attribute and a
' compressed text body. GetHelp caches one instance for the current UI language and file name. The
' constructor only resolves the file path, and ReadHelp loads the XML lazily on the first lookup
' or save. Keys are normalised by CleanKeySuffix and upper-cased before matching. SaveTopic
' changes only the in-memory tree, so UpdateHelp must follow to write it to disk.
Imports System.IO
Imports System.IO.Compression
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Xml.Linq
Imports Csla

''' <summary>
''' Read file repositroy from user file
''' </summary>
''' <remarks></remarks>
Public Class HelpRepository

    ''' <summary>
    ''' Trailing control-type endings, each optionally followed by digits 1-9, plus a trailing dot
    ''' or a trailing .ToolStrip or .ActionBar segment; for example "Customer.NameTextBox2" loses
    ''' "TextBox2".
    ''' </summary>
    Private Const _Suffix As String = "TextBox[1-9]*$|KryptonTextBox[1-9]*$|CheckBox[1-9]*$|KryptonCheckBox[1-9]*$|\.$|\.ToolStrip[1-9]*$|\.ActionBar[1-9]*$"
    Private Const _Prefix As String = "\.nav|\.lb|\.lab|\.CHK"

    Private _defaultFolder As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    Private _product As String = "Lanletec"
    Private Const _Subfolder As String = "Help"
    Private _FileName = "velvatixHelp"
    Private Const _extension As String = "help"
    Private _help As XElement

    Private Shared _helpRepository As HelpRepository = Nothing

    Private Shared _lang As String = String.Empty

    Private Shared _helpFileShortName As String = String.Empty

    ''' <summary>
    ''' Strips the suffix first, then replaces a prefix with a dot wherever it occurs, ignoring
    ''' case: "Customer.labNameTextBox" becomes "Customer.labName" and then "Customer.Name".
    ''' </summary>
    Public Shared Function CleanKeySuffix(pkey As String) As String
        Dim sKey As String = Regex.Replace(pkey, _Suffix, String.Empty, RegexOptions.IgnoreCase)
        Return Regex.Replace(sKey, _Prefix, ".", RegexOptions.IgnoreCase)
    End Function


    ''' <summary>
    ''' _lang is assigned before the constructor runs because the constructor reads it to choose the
    ''' language-specific file; reversing the order would look for the previous language's file.
    ''' </summary>
    Public Shared Function GetHelp(ByVal HelpFileName As String) As HelpRepository
        If _helpRepository Is Nothing OrElse Not My.Application.UICulture.TwoLetterISOLanguageName.Equals(_lang, StringComparison.OrdinalIgnoreCase) OrElse Not _helpFileShortName.Equals(HelpFileName, StringComparison.OrdinalIgnoreCase) Then
            _helpFileShortName = HelpFileName
            _lang = My.Application.UICulture.TwoLetterISOLanguageName
            _helpRepository = New HelpRepository(HelpFileName)
        End If
        Return _helpRepository
    End Function

    Public Function GetTopic(ByVal key As String) As String
        key = CleanKeySuffix(key).ToUpper.Trim

        If _help Is Nothing Then ReadHelp()
        ' The key attribute is compared exactly, so stored keys must already be upper-case, which
        ' SaveTopic ensures.
        Dim Node = From hi In _help.Descendants() Where hi.@key.Equals(key)
        ' With no exact match, the lookup retries with the key from jalratoExtensions.Family. If
        ' that also fails, an empty string is returned.
        If Node.Count = 0 Then Node = From hi In _help.Descendants() Where hi.@key.Equals(jalratoExtensions.Family(key))

        If Node.Count > 0 Then
            Return Compressor.Decompress(Node(0).Value)
        End If
        Return String.Empty
    End Function

    Public Function GetRelatedKeys(ByVal key As String) As List(Of String)
        key = CleanKeySuffix(key).ToUpper.Trim

        If jalratoExtensions.hasFamily(key) Then key = jalratoExtensions.Family(key)

        If _help Is Nothing Then ReadHelp()
        ' Prefix match: "CUSTOMER" returns keys such as "CUSTOMER.NAME" and "CUSTOMER.CODE", each
        ' passed through CleanKeySuffix again.
        Dim Nodes As List(Of XElement) = (From hi In _help.Descendants() Where hi.@key.StartsWith(key)).ToList

        Dim KeyList As New List(Of String)
        For Each Node As XElement In Nodes
            KeyList.Add(CleanKeySuffix(Node.@key))
        Next
        Return KeyList
    End Function

    Public Sub SaveTopic(ByVal pKey As String, ByVal value As String)
        If _help Is Nothing Then ReadHelp()
        pKey = CleanKeySuffix(pKey).ToUpper.Trim

        InsertUpdateTopic(_help, <hi key=<%= pKey %>><%= Compressor.Compress(value) %></hi>)
    End Sub

    ''' <summary>
    ''' Expects _help to have been loaded by an earlier lookup or save. The file is written as
    ''' ASCII, as in ReadHelp's default file, and errors are logged and rethrown.
    ''' </summary>
    Public Sub UpdateHelp()
        Try
            My.Computer.FileSystem.WriteAllText(_FileName, _help.ToString, False, Encoding.ASCII)
        Catch ex As Exception
            TextLogger.Log(ex)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Resolves Documents\&lt;product&gt;\Help\&lt;name&gt;.&lt;lang&gt;.help and falls back to
    ''' &lt;name&gt;.help in the same folder when the language file is absent. Only the path is
    ''' stored in _FileName; the file is not opened here.
    ''' </summary>
    Private Sub New(ByVal HelpFileName As String)
        With My.Computer.FileSystem
            Dim sFolderName As String = .CombinePath(_defaultFolder, _product)
            If .DirectoryExists(sFolderName) Then
                .CreateDirectory(sFolderName)
            End If
            sFolderName = .CombinePath(sFolderName, _Subfolder)
            If Not .DirectoryExists(sFolderName) Then
                .CreateDirectory(sFolderName)
            End If
            Dim sFileName As String = .CombinePath(sFolderName, MyHelpFileNameWithLanguage(HelpFileName))
            If Not .FileExists(sFileName) Then
                sFolderName = .CombinePath(sFolderName, MyHelpFileName(HelpFileName))
            Else
                sFolderName = sFileName
            End If

            _FileName = sFolderName

        End With

    End Sub

    Private Shared Function MyHelpFileNameWithLanguage(ByVal Name As String) As String
        ' For example, "velvatixHelp" with "en" gives "velvatixHelp.en.help". With no language the leading
        ' dot is stripped, giving ".en.help" → "en.help" style names.
        Dim sFileName As String = String.Format("{1}.{0}.{2}", _lang, Name, _extension)
        Return Regex.Replace(sFileName, "^\.", String.Empty)
    End Function

    Private Shared Function MyHelpFileName(ByVal Name As String) As String
        Return String.Format("{0}.{1}", Name, _extension)
    End Function

    Private Sub ReadHelp()
        Dim Dhelp As XElement = <Help><hi key=""></hi></Help>

        Try

            With My.Computer.FileSystem
                If Not .FileExists(_FileName) Then
                    My.Computer.FileSystem.WriteAllText(_FileName, Dhelp.ToString, False, Encoding.ASCII)
                    _help = Dhelp
                Else
                    Dim sXmlReader = My.Computer.FileSystem.ReadAllText(_FileName)
                    _help = XElement.Parse(sXmlReader)
                End If
            End With

        Catch ex As Exception
            TextLogger.Log(ex)
            ExceptionThower.BusinessRuleStop(SatResourceProxy.ResStr("Can not read help file"))
        End Try
    End Sub

    Private Function InsertUpdateTopic(ParentNode As XElement, ChildNode As XElement) As XElement
        Dim inserted As Boolean = False
        ' Only the first element with an equal key is updated, and SetValue replaces its content
        ' with the new compressed text.
        For Each Element As XElement In ParentNode.Descendants
            If Element.@key.Equals(ChildNode.@key) Then
                Element.SetValue(ChildNode.Value)
                inserted = True
                Exit For
            End If
        Next
        If Not inserted Then
            ParentNode.Add(ChildNode)
        End If

        Return ParentNode
    End Function
End Class
