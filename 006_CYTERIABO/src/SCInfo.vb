' Holds a read-only school record whose ID, description, address and lookup value come from one
' row of a data reader. Instances are made only through the Friend factories: GetSCInfo copies the
' current row into the fields, and EmptySCInfo leaves every field empty. The school ID also serves
' as the Code property, the object's identity value and the key used to filter the student and
' class lists.
Imports Csla
Imports Csla.Data
Imports System.Data.SqlClient

<Serializable()> _
Public Class SCInfo
    Inherits ReadOnlyBase(Of SCInfo)
#Region " Business Methods "

    Private _schoolID As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _address As String = String.Empty
    Private _lookup As String = String.Empty

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property SchoolID() As String
        Get
            Return _schoolID
        End Get
    End Property
    Public ReadOnly Property Code() As String
        Get
            Return _schoolID
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _descriptn
        End Get
    End Property

    Public ReadOnly Property Address() As String
        Get
            Return _address
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return _lookup
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _schoolID
    End Function

    ''' <summary>
    ''' Uses Visual Basic string operators, so ordering follows the file's Option Compare setting;
    ''' for example, "A1" against "B2" gives -1 and identical IDs give 0.
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer
        If _schoolID < ID Then
            Return -1
        End If
        If _schoolID > ID Then
            Return 1
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Loads the full student list and keeps the entries whose CurrentSchoolId equals this ID,
    ''' returning an empty list when none match.
    ''' </summary>
    Public Function GetMyStudentList() As List(Of STInfo)
        Dim AL As New List(Of STInfo)
        For Each st As STInfo In CType(STInfoList.GetSTInfoList(), System.Collections.ObjectModel.Collection(Of STInfo))
            If st.CurrentSchoolId = _schoolID Then
                AL.Add(st)
            End If
        Next
        Return AL
    End Function

    Public Function GetMyClassList() As List(Of CLInfo)
        Dim AL As New List(Of CLInfo)
        For Each cl As CLInfo In CType(CLInfoList.GetCLInfoList(), System.Collections.ObjectModel.Collection(Of CLInfo))
            If cl.SchoolID = _schoolID Then
                AL.Add(cl)
            End If
        Next
        Return AL
    End Function
#End Region

#Region " Factory Methods "

    Friend Shared Function GetSCInfo(ByVal dr As SafeDataReader) As SCInfo
        Return New SCInfo(dr)
    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    Friend Shared Function EmptySCInfo() As SCInfo
        Return New SCInfo()
    End Function

    ''' <summary>
    ''' Leaves every field as String.Empty, so an empty record has an empty ID.
    ''' </summary>
    Private Sub New()
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        ' Trimming each column lets padded values match unpadded IDs in CompareTo and the list
        ' filters.
        _schoolID = dr.GetString("SchoolID").Trim
        _descriptn = dr.GetString("Descriptn").Trim
        _address = dr.GetString("Address").Trim
        _lookup = dr.GetString("LOOKUP").Trim
    End Sub
#End Region
End Class
