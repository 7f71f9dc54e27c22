' Provides a read-only snapshot of one class row, shown through plain getters with Code as a
' second name for ClassID. Instances are created only through the Friend factories, either from a
' reader row already positioned by the caller or as an all-empty placeholder. Unlike CL, it does
' not read PSM_DATA.
Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data

<Serializable()> _
Public Class CLInfo
    Inherits ReadOnlyBase(Of CLInfo)

#Region " PSM data "
    Private _classID As String = String.Empty
    Private _descriptn As String = String.Empty
    Private _schoolID As String = String.Empty
    Private _teacherID As String = String.Empty
    Private _masterClass As String = String.Empty
    Private _lookup As String = String.Empty

#End Region

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property ClassID() As String
        Get
            Return _classID
        End Get
    End Property

    ''' <summary>
    ''' Returns the same value as ClassID, so code that looks up by Code and code that uses ClassID
    ''' stay in step.
    ''' </summary>
    Public ReadOnly Property Code() As String
        Get
            Return _classID
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return _descriptn
        End Get
    End Property

    Public ReadOnly Property SchoolID() As String
        Get
            Return _schoolID
        End Get
    End Property

    Public ReadOnly Property TeacherID() As String
        Get
            Return _teacherID
        End Get
    End Property

    Public ReadOnly Property MasterClass() As String
        Get
            Return _masterClass
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return _lookup
        End Get
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return _classID
    End Function

    ''' <summary>
    ''' Same ordering as CL.CompareTo, e.g. "B1" against "A1" gives 1.
    ''' </summary>
    Public Function CompareTo(ByVal ID As String) As Integer
        If _classID < ID Then Return -1
        If _classID > ID Then Return 1
        Return 0
    End Function

    Friend Shared Function GetCLInfo(ByVal dr As SafeDataReader) As CLInfo
        Return New CLInfo(dr)
    End Function

    Private Sub New(ByVal dr As SafeDataReader)
        Fetch(dr)
    End Sub

    ''' <summary>
    ''' Every field keeps its empty-string default.
    ''' </summary>
    Friend Shared Function EmptyCLInfo() As CLInfo
        Return New CLInfo
    End Function

    Private Sub New()
    End Sub


    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
    End Sub

    ''' <summary>
    ''' Does not call Read itself; the caller must have advanced the reader to a row first. Null
    ''' columns come back empty from SafeDataReader, and values are trimmed as in CL.
    ''' </summary>
    Private Sub FetchObject(ByVal dr As SafeDataReader)

        _classID = dr.GetString("ClassID").Trim
        _descriptn = dr.GetString("Descriptn").Trim
        _schoolID = dr.GetString("SchoolID").Trim
        _teacherID = dr.GetString("TeacherID").Trim
        _masterClass = dr.GetString("MasterClass").Trim
        _lookup = dr.GetString("LOOKUP").Trim
    End Sub

End Class
