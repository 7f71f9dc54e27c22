' Represents one entry of the schema table catalog, built as a CSLA child from an XML row element.
' It exposes the table code, a localized description and the module through IInfo, where the
' module serves as LookUp.
Imports Csla
Imports System.Xml

Namespace SQLBuilder

<Serializable()> _
Public Class TableInfo
    Inherits BusinessBase(Of TableInfo)
    Implements velvatix.Helper.IInfo


    Private Const XML_table As String = "table"
    Private Const XML_Description As String = "Description"
    Private Const XML_Module As String = "module"
    Private Const XML_Row As String = "row"

    ''' <summary>
    ''' Friend, so other types in the assembly can set these fields directly.
    ''' </summary>
    Friend _table As String = String.Empty
    Friend _description As String = String.Empty
    Friend _module As String = String.Empty
    Friend _isAddin As Boolean = False

    Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
        Get
            Return _table
        End Get
    End Property

    Public ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
        Get
            Return _description
        End Get
    End Property

    Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
        Get
            Return _module
        End Get
    End Property

    Public ReadOnly Property IsAddin() As Boolean
        Get
            Return _isAddin
        End Get
    End Property

    ''' <summary>
    ''' Clears the shared catalog cache, not anything held by this instance.
    ''' </summary>
    Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
        TableInfoList.InvalidateCache()
    End Sub


    ''' <summary>
    ''' CSLA uses the table code as this object's identity.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return _table
    End Function

    Friend Shared Function GetTableInfo(ByVal dr As XmlTextReader) As TableInfo
        Return New TableInfo(dr)
    End Function

    Public Sub New()

    End Sub

    ''' <summary>
    ''' The reader must be positioned on a row element. The object is marked as a child because it
    ''' lives inside TableInfoList, and MarkOld in Fetch keeps it from counting as new.
    ''' </summary>
    Private Sub New(ByVal dr As XmlTextReader)
        MarkAsChild()
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As XmlTextReader)
        Try
            _table = Helper.StrUtilities.Nz(dr.GetAttribute(XML_table), String.Empty).Trim
            _description = Helper.StrUtilities.Nz(dr.GetAttribute(XML_Description), String.Empty).Trim
            ' The displayed description is the satellite resource string keyed by the table code.
            _description = Helper.SatResourceProxy.ResStr(_table)
            _module = Helper.StrUtilities.Nz(dr.GetAttribute(XML_Module), String.Empty).Trim

        Catch ex As Exception
        End Try
        MarkOld()
    End Sub

  
End Class

End Namespace
