Imports System.Data.Linq
Imports System.Data.Linq.Mapping

Namespace PB
''' <summary>
''' The LINQ to SQL context of the PB tables that ITV and ITVInfoList read and delete through
''' ContextManager: the item values by date range (cyteria_ITEM_VALUE).
''' </summary>
<Database(Name:="LANLETEC")> _
Public Class PBDataContext
    Inherits DataContext

    Private Shared mappingSource As MappingSource = New AttributeMappingSource

    Public Sub New(ByVal connection As System.Data.IDbConnection)
        MyBase.New(connection, mappingSource)
    End Sub

    Public ReadOnly Property cyteria_ITEM_VALUEs() As Table(Of cyteria_ITEM_VALUE)
        Get
            Return Me.GetTable(Of cyteria_ITEM_VALUE)()
        End Get
    End Property
End Class

''' <summary>
''' One row of cyteria_ITEM_VALUE, keyed by DTB and VALUE_ID. The values are written by
''' cyteria_ITV_InsertUpdate.
''' </summary>
<Table(Name:="dbo.cyteria_ITEM_VALUE")> _
Public Class cyteria_ITEM_VALUE
    <Column(DbType:="VarChar(5)", IsPrimaryKey:=True)> Public Property DTB As String
    <Column(DbType:="Int", IsPrimaryKey:=True)> Public Property VALUE_ID As Integer
    <Column(DbType:="NVarChar(100)", UpdateCheck:=UpdateCheck.Never)> Public Property DESCRIPTN As String
    <Column(DbType:="VarChar(15)", UpdateCheck:=UpdateCheck.Never)> Public Property ITEM_CODE As String
    <Column(DbType:="Char(8)", UpdateCheck:=UpdateCheck.Never)> Public Property FROM_DATE As String
    <Column(DbType:="Char(8)", UpdateCheck:=UpdateCheck.Never)> Public Property TO_DATE As String
    <Column(DbType:="Decimal(19,4)", UpdateCheck:=UpdateCheck.Never)> Public Property VALUE_1 As Decimal
    <Column(DbType:="Decimal(19,4)", UpdateCheck:=UpdateCheck.Never)> Public Property VALUE_2 As Decimal
    <Column(DbType:="Decimal(19,4)", UpdateCheck:=UpdateCheck.Never)> Public Property VALUE_3 As Decimal
    <Column(DbType:="Decimal(19,4)", UpdateCheck:=UpdateCheck.Never)> Public Property VALUE_4 As Decimal
    <Column(DbType:="Decimal(19,4)", UpdateCheck:=UpdateCheck.Never)> Public Property VALUE_5 As Decimal
    <Column(DbType:="Char(1)", UpdateCheck:=UpdateCheck.Never)> Public Property CLOSED As String
End Class
End Namespace
