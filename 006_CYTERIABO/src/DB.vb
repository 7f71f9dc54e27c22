' Loads table descriptions from XML, where each "dbobj" element gives a table name, a data type, a
' clear script and a backup script. DBItemList reads the XML either from a file or from a string
' resource and scans it in document order. Each matching element goes to DBItem.GetField, which
' reads that element's attributes into a new DBItem. The finished list can then be searched by
' table name with containsID.
Imports Csla
Imports Csla.Validation
Imports velvatix.Helper.StrUtilities

<Serializable()> _
Public Class DBItem
    ''' <summary>
    ''' Element name that the list readers look for. It is Friend so that DBItemList can match on
    ''' it.
    ''' </summary>
    Friend Const XML_Row As String = "dbobj"
    Private Const XML_TableName As String = "TableName"
    Private Const XML_dataType As String = "type"
    Private Const XML_ClearSrc As String = "ClearScript"
    Private Const XML_BackUpScr As String = "BackUpScript"

    Private _TableName As String = String.Empty
    Private _dataType As String = String.Empty
    Private _clearSrc As String = String.Empty
    Private _backupSrc As String = String.Empty

    Public Property TableName() As String
        Get
            Return _TableName
        End Get
        Set(ByVal value As String)
            _TableName = value
        End Set
    End Property

    Public Property DataType() As String
        Get
            Return _dataType
        End Get
        Set(ByVal value As String)
            _dataType = value
        End Set
    End Property

    Public Property BackupSrc() As String
        Get
            Return _backupSrc
        End Get
        Set(ByVal value As String)
            _backupSrc = value
        End Set
    End Property

    Public Property ClearScr() As String
        Get
            Return _clearSrc
        End Get
        Set(ByVal value As String)
            _clearSrc = value
        End Set
    End Property

    ''' <summary>
    ''' Read-only property that returns the table name; containsID compares ids against this value.
    ''' </summary>
    Public ReadOnly Property toString() As String
        Get
            Return _TableName
        End Get
    End Property

    Public Sub New()

    End Sub
#Region " Data Access "
  
    ''' <summary>
    ''' Must be called while the reader is positioned on a "dbobj" element, because the attributes
    ''' are read from the reader's current node.
    ''' </summary>
    Friend Shared Function GetField(ByVal dr As System.Xml.XmlTextReader) As DBItem
        Return New DBItem(dr)
    End Function

    Private Sub New(ByVal dr As System.Xml.XmlTextReader)
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal rdr As System.Xml.XmlTextReader)
        FetchObject(rdr)
    End Sub

    ''' <summary>
    ''' Each attribute is trimmed, and a missing attribute leaves its field empty. Any exception is
    ''' caught, so the item keeps whichever fields were already set.
    ''' </summary>
    Private Sub FetchObject(ByVal rdr As System.Xml.XmlTextReader)
        Try

            _TableName = Nz(rdr.GetAttribute(XML_TableName), String.Empty).Trim
            _dataType = Nz(rdr.GetAttribute(XML_dataType), String.Empty).Trim
            _clearSrc = Nz(rdr.GetAttribute(XML_ClearSrc), String.Empty).Trim
            _backupSrc = Nz(rdr.GetAttribute(XML_BackUpScr), String.Empty).Trim

        Catch ex As Exception
           

        End Try
    End Sub

#End Region
End Class

Public Class DBItemList
    Inherits System.Collections.Generic.List(Of DBItem)

    Private _list As DBItemList
    ''' <summary>
    ''' Linear search by table name. If several items share a name, the first in list order wins.
    ''' When nothing matches, RetItem is left unchanged and the function returns the Boolean
    ''' default, False.
    ''' </summary>
    Public Function containsID(ByVal id As String, Optional ByRef RetItem As DBItem = Nothing) As Boolean
        For Each t As DBItem In Me
            If t.toString = id Then
                RetItem = t
                Return True
            End If
        Next
    End Function
    Public Sub New()

    End Sub
    Public Shared Function GetDBItemListFromXMLFile(ByVal FileName As String) As DBItemList
        ' A null or empty name is rejected before any file is opened.
        If (String.IsNullOrEmpty(FileName)) Then
            Throw New Exception("Table name is empty")
        End If
        Return DBItemList.Fetch(FileName)

    End Function

    Public Shared Function GetDBItemListFromResource(ByVal ResName As String) As DBItemList
        Return DBItemList.FetchFromResource(ResName)
    End Function


    ''' <summary>
    ''' Collects every "dbobj" element at any depth, in document order, and duplicates are kept. Any
    ''' open or parse failure is rethrown as one generic message, and the inner exception is not
    ''' attached.
    ''' </summary>
    Private Shared Function Fetch(ByVal FileName As String) As DBItemList
        Dim result As New DBItemList
        Try
            Using stream As New System.IO.FileStream(FileName, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.Read)

                Using xr As New System.Xml.XmlTextReader(stream)
                    Do While xr.Read()
                        If xr.NodeType = System.Xml.XmlNodeType.Element And xr.Name = DBItem.XML_Row Then

                            result.Add(DBItem.GetField(xr))
                        End If
                    Loop
                End Using
            End Using
        Catch ex As Exception
            Throw New Exception("Can not read file " & FileName)
        End Try
        Return result

    End Function

    Private Shared Function FetchFromResource(ByVal ResName As String) As DBItemList
        Dim result As New DBItemList
        Try
            ' If the resource does not exist, GetString returns Nothing and StringReader throws.
            ' That error is then reported as "Can not read Resource".
            Using sreader As New System.IO.StringReader(My.Resources.ResourceManager.GetString(ResName))

                Using xr As New System.Xml.XmlTextReader(sreader)
                    Do While xr.Read()
                        If xr.NodeType = System.Xml.XmlNodeType.Element And xr.Name = DBItem.XML_Row Then

                            result.Add(DBItem.GetField(xr))
                        End If
                    Loop
                End Using
            End Using
        Catch ex As Exception
            Throw New Exception("Can not read Resource " & ResName)
        End Try
        Return result

    End Function


End Class
