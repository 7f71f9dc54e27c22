' Read-only snapshot of one DAG row, built from a reader that the list fetch has already moved to
' that row. Code, Description and LookUp return the same values as DagId, Name and Ei, so generic
' lookup code can bind to the fixed names.
Imports System.Data
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports velvatix.Helper

Namespace PS
    <Serializable()> _
    Public Class DAInfo
        Inherits ReadOnlyBase(Of DAInfo)

#Region " Business Methods "

        Private _dagId As String = String.Empty
        Private _name As String = String.Empty
        Private _ei As String = String.Empty

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property DagId() As String
            Get
                Return _dagId
            End Get
        End Property
        Public ReadOnly Property Code() As String
            Get
                Return _dagId
            End Get
        End Property
        Public ReadOnly Property Name() As String
            Get
                Return _name
            End Get
        End Property
        Public ReadOnly Property Description() As String
            Get
                Return _name
            End Get
        End Property

        Public ReadOnly Property Ei() As String
            Get
                Return _ei
            End Get
        End Property
        Public ReadOnly Property LookUp() As String
            Get
                Return _ei
            End Get
        End Property


        Protected Overrides Function GetIdValue() As Object
            Return _dagId
        End Function

        ''' <summary>
        ''' Compares the id as a string against the value passed in. For example, an id of "A01"
        ''' against "B01" gives -1, and equal ids give 0.
        ''' </summary>
        Public Function CompareTo(ByVal ID As Object) As Integer
            If _dagId < ID Then
                Return -1
            ElseIf _dagId > ID Then
                Return 1
            Else
                Return 0
            End If
        End Function
#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' Only the list fetch creates these objects; it does not advance the reader, since the
        ''' caller's loop calls Read.
        ''' </summary>
        Friend Shared Function GetDAInfo(ByVal dr As SafeDataReader) As DAInfo
            Return New DAInfo(dr)
        End Function

        Private Sub New(ByVal dr As SafeDataReader)
            Fetch(dr)
        End Sub

#End Region

#Region " Data Access "

        Private Sub Fetch(ByVal dr As SafeDataReader)
            FetchObject(dr)
            FetchChildren(dr)
        End Sub
        Private Sub FetchObject(ByVal dr As SafeDataReader)
            _dagId = dr.GetString("DAG_ID").Trim
            _name = dr.GetString("NAME").Trim
            _ei = dr.GetString("EI").Trim
        End Sub
        ''' <summary>
        ''' Has no child data, so this step is left empty.
        ''' </summary>
        Private Sub FetchChildren(ByVal dr As SafeDataReader)
        End Sub

#End Region

    End Class
End Namespace
