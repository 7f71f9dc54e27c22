Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports Csla
Imports Csla.Validation
Imports Csla.Data
Imports velvatix.Helper

Namespace PS

''' <summary>
''' Represents one role assigned to a parent DA, as a CSLA child object that the DAOGs collection
''' loads from a data reader and saves through the parent's open connection. A new instance gets its
''' role id from the caller and its description from OGInfoList. A fetched one reads DAG_ID, ROLE_ID
''' and DESCR from the reader's current row. Insert and Update both call velvatix_DAOG_InsertUpdate,
''' and DeleteSelf calls velvatix_DAOG_Delete, each passing the DAG id and the role id. Insert first
''' copies the parent's DagId into this object, so an inserted link row carries the id of the DA
''' passed in.
''' </summary>
<Serializable()> _
Public Class DAOG
    Inherits BusinessBase(Of DAOG)

#Region " Business Methods "

    ''' <summary>
    ''' Id of the owning DA; it stays empty until a fetch fills it or Insert copies it from the
    ''' parent.
    ''' </summary>
    Private _dagId As String = String.Empty
    Private _roleId As String = String.Empty
    Private _desc As String = String.Empty

    Public Property DagId() As String
        Get
            ' Passing True makes the CSLA authorization check throw, rather than return False,
            ' when the current user may not read the property.
            Me.CanReadProperty("DagId", True)
            Return Me._dagId
        End Get
        Set(ByVal value As String)
            Me.CanWriteProperty("DagId", True)
            ' Nothing is stored as an empty string, so the field never becomes null and the Equals
            ' call below always has an instance to run on.
            If value Is Nothing Then value = String.Empty
            ' Only a real change marks the object dirty; assigning the same id leaves IsDirty as
            ' it was.
            If Not Me._dagId.Equals(value) Then
                Me._dagId = value
                Me.PropertyHasChanged("DagId")
            End If
        End Set
    End Property

    <System.ComponentModel.DataObjectField(True, False)> _
    Public ReadOnly Property RoleId() As String
        Get
            Me.CanReadProperty("RoleId", True)
            Return Me._roleId
        End Get
    End Property

    ''' <summary>
    ''' The role id serves as this object's CSLA identity value, so two entries holding the same
    ''' role id compare equal.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object

        Return (Me._roleId)

    End Function

    ''' <summary>
    ''' The description is loaded once, from OGInfoList on create or from DESCR on fetch. It has no
    ''' setter, so it never marks the object dirty.
    ''' </summary>
    Public ReadOnly Property Description() As String
        Get
            Return (Me._desc)
        End Get
    End Property


#End Region

#Region " Validation Rules "

    Private Sub AddSharedCommonRules()
    End Sub

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()
        '' add other BR 
        MyBase.AddBusinessRules()
    End Sub

    Protected Overrides Sub AddAuthorizationRules()
    End Sub

#End Region

#Region " Factory Methods "

    ''' <summary>
    ''' Lets the owning code flag a fetched object as new, so the next collection save inserts it
    ''' instead of updating it.
    ''' </summary>
    Friend Sub SetAsNew()
        MarkNew()
    End Sub

    Friend Shared Function NewDAOG(ByVal roleId As String) As DAOG
        Return New DAOG(roleId)
    End Function

    Friend Shared Function GetDAOG(ByVal dr As SafeDataReader) As DAOG
        Return New DAOG(dr)
    End Function

    Private Sub New(ByVal roleId As String)  '' child new 
        '' set to default values 
        Me._roleId = roleId
        ' The description is looked up here so a newly added role shows it before anything is
        ' saved.
        Me._desc = OGInfoList.GetDescription(roleId)
        '' validate new object 
        ValidationRules.CheckRules()
        '' mark as child 
        MarkAsChild()
    End Sub

    Private Sub New(ByVal dr As SafeDataReader) '' child fetch 
        '' mark as child 
        MarkAsChild()
        ' The object is marked as a child before loading, so it is saved only through its
        ' collection and never on its own.
        Fetch(dr)
    End Sub

    Private Sub Fetch(ByVal dr As SafeDataReader)
        FetchObject(dr)
        ' MarkOld after loading clears the new and dirty flags, so Update skips an unchanged
        ' fetched row.
        MarkOld()
        ValidationRules.CheckRules()
        FetchChildren(dr)
    End Sub

    Private Sub FetchObject(ByVal dr As SafeDataReader)
        '' fetch and load parent properties 
        Me._dagId = dr.GetString("DAG_ID").Trim
        Me._roleId = dr.GetString("ROLE_ID").Trim
        Me._desc = dr.GetString("DESCR").Trim
    End Sub

    Private Sub FetchChildren(ByVal dr As SafeDataReader)
        '' fetch children 
    End Sub

    Friend Sub Insert(ByVal cn As SqlClient.SqlConnection, ByVal parent As DA)
        ' A clean object has nothing to write. CSLA's MarkNew also marks an object dirty, so a
        ' newly created child passes this check.
        If Not IsDirty Then Exit Sub
        '' Insert new object 
        ExecuteInsert(cn, parent)
        MarkOld()
        '' Insert children 
        UpdateChildren(cn)
    End Sub

    Private Sub ExecuteInsert(ByVal cn As SqlClient.SqlConnection, ByVal parent As DA)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_DAOG_InsertUpdate"
            AddInsertParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub AddInsertParameters(ByVal cm As SqlClient.SqlCommand, ByVal parent As DA)
        '' add parameters and value 
        Me._dagId = parent.DagId
        cm.Parameters.AddWithValue("@DAG_ID", Me._dagId)
        cm.Parameters.AddWithValue("@ROLE_ID", Me._roleId)
    End Sub

    Friend Sub Update(ByVal cn As SqlClient.SqlConnection, ByVal parent As DA)
        If Not IsDirty Then Exit Sub
        '' update object 
        If MyBase.IsDirty Then
            ExecuteUpdate(cn, parent)
            MarkOld()
        End If
        '' update child collection 
        UpdateChildren(cn)
    End Sub

    Private Sub ExecuteUpdate(ByVal cn As SqlClient.SqlConnection, ByVal parent As DA)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_DAOG_InsertUpdate"
            AddUpdateParameters(cm, parent)
            cm.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Unlike insert, update sends the DAG id already held by this object instead of refreshing it
    ''' from the parent.
    ''' </summary>
    Private Sub AddUpdateParameters(ByVal cm As SqlClient.SqlCommand, ByVal parent As DA)
        '' add parameters and value 
        cm.Parameters.AddWithValue("@DAG_ID", Me._dagId)
        cm.Parameters.AddWithValue("@ROLE_ID", Me._roleId)
    End Sub

    Private Sub UpdateChildren(ByVal cn As SqlClient.SqlConnection)
        '' update children 
    End Sub

    ''' <summary>
    ''' Called for items in the collection's deleted list. An item that was never saved needs no
    ''' database call. MarkNew afterwards means that adding the same item back would insert it
    ''' again.
    ''' </summary>
    Friend Sub DeleteSelf(ByVal cn As SqlClient.SqlConnection)
        '' if not dirty, nothing to do 
        If Not IsDirty Then Exit Sub
        '' if new, was never inserted to db 
        If IsNew Then Exit Sub
        '' delete the object 
        ExecuteDelete(cn)
        '' reset object status 
        MarkNew()
    End Sub

    Private Sub ExecuteDelete(ByVal cn As SqlClient.SqlConnection)
        Using cm As SqlClient.SqlCommand = cn.CreateCommand
            cm.CommandType = CommandType.StoredProcedure
            cm.CommandText = "velvatix_DAOG_Delete"
            cm.Parameters.AddWithValue("@ROLE_ID", Me._roleId)
            cm.Parameters.AddWithValue("@DAG_ID", Me._dagId)
            cm.ExecuteNonQuery()
        End Using
    End Sub

#End Region

End Class
End Namespace
