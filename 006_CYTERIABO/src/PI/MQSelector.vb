' Returns a DataTable of movements, cached in shared fields and keyed by the business entity code
' and ledger taken from the context. GetMQSelector rebuilds the table when there is no cache or
' either code has changed, and InvalidateCache forces a rebuild on the next call. FillMQSelector
' loads, or creates and saves, a query definition named after the current user code plus "-MQ". It
' adds any of the movement fields the definition lacks, including a MAX over MVMNT_LINE, and
' returns the definition's extract. Because the cache is Shared, all callers in the process share
' one table.
Imports Csla
Imports velvatix
Imports velvatix.Helper
Imports velvatix.Helper.Context
Imports velvatix.BO.SQLBuilder

Namespace PI
<Serializable()>
Public Class MQSelector
    Inherits ReadOnlyBase(Of MQSelector)

    Public Const QD_VELVATIX_MQ As String = "MQ"

    ''' <summary>
    ''' The cached table, plus the two codes it was built for, which GetMQSelector compares against
    ''' the current context.
    ''' </summary>
    Private Shared _list As DataTable
    Private Shared _DTB As String = String.Empty
    Private Shared _LDG As String = String.Empty

    ''' <summary>
    ''' The identity is the two cached codes joined with a colon.
    ''' </summary>
    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}:{1}", _DTB, _LDG)
    End Function

    ''' <summary>
    ''' Besides blocking direct construction, the constructor overwrites the shared cache key with
    ''' the current codes.
    ''' </summary>
    Private Sub New()
        ' require use of factory method 
        _DTB = velvatixContext.CurrentBECode()
        _LDG = velvatixContext.CurrentLDG()
    End Sub


    Public Shared Function GetMQSelector() As DataTable
        If _list Is Nothing _
        OrElse _DTB <> velvatixContext.CurrentBECode() _
        OrElse _LDG <> velvatixContext.CurrentLDG() Then
            ' to force re-evaluating the query
            Dim newList As DataTable = Nothing
            ' The table is built into a local variable, and the cache and key are assigned only
            ' afterwards, so a failure in FillMQSelector leaves the previous cache and key
            ' unchanged.
            FillMQSelector(newList)
            _DTB = velvatixContext.CurrentBECode()
            _LDG = velvatixContext.CurrentLDG()
            _list = newList
        End If
        Return _list
    End Function


    Public Shared Sub InvalidateCache()
        _list = Nothing
    End Sub


    Private Shared Sub FillMQSelector(ByRef theList As DataTable)
        theList = New DataTable("MovementTable")
        Dim aQd As QD
        Dim QDarea As QDinfo = Nothing
        ' Create a QD
        Dim myMQqd As String
        myMQqd = velvatixContext.CurrentUserCode & "-MQ"
        ' If the user's definition exists it is loaded. Otherwise one is created with _ME as its
        ' analysis area and saved, so later calls find it.
        If QDInfoList.ContainsCode(myMQqd, QDarea) Then
            aQd = QD.GetQD(velvatixContext.CurrentUserCode & "-MQ")
        Else
            aQd = QD.NewQD(velvatixContext.CurrentUserCode & "-MQ")
            aQd.Owner = velvatixContext.CurrentUserCode : aQd.AnalQ0 = "_ME"
            aQd.Descriptn = "Table of Movements"
            aQd.Save()

        End If

        Dim fMvmtRef, fBatch, fRecpt, fDate, fPeriod, fMvmType, fLocation As Field
        Dim fMaxLine As Field

        fMvmtRef = New Field(String.Empty, "_ME\MVMNT_REF", String.Empty, String.Empty, False)
        ' Each Contains check keeps repeated builds from adding the same field twice to the user's
        ' definition.
        If Not aQd.Selected.Contains(fMvmtRef) Then aQd.Selected.AddField(fMvmtRef)

        fBatch = New Field(String.Empty, "_ME\BATCH_NO", String.Empty, String.Empty, False)
        If Not aQd.Selected.Contains(fBatch) Then aQd.Selected.AddField(fBatch)

        fRecpt = New Field(String.Empty, "_ME\RECPT_REF", String.Empty, String.Empty, False)
        If Not aQd.Selected.Contains(fRecpt) Then aQd.Selected.AddField(fRecpt)

        fDate = New Field(String.Empty, "_ME\MVMNT_DATE", String.Empty, String.Empty, False)
        If Not aQd.Selected.Contains(fDate) Then aQd.Selected.AddField(fDate)

        fPeriod = New Field(String.Empty, "_ME\PERIOD", String.Empty, String.Empty, False)
        If Not aQd.Selected.Contains(fPeriod) Then aQd.Selected.AddField(fPeriod)

        fMvmType = New Field(String.Empty, "_ME\MVMNT_TYPE", String.Empty, String.Empty, False)
        If Not aQd.Selected.Contains(fMvmType) Then aQd.Selected.AddField(fMvmType)

        fLocation = New Field(String.Empty, "_ME\LOCATION", String.Empty, String.Empty, False)
        If Not aQd.Selected.Contains(fLocation) Then aQd.Selected.AddField(fLocation)

        ' This is the only field created with "MAX" as its first argument, so it returns the
        ' highest movement line instead of a plain column.
        fMaxLine = New Field("MAX", "_ME\MVMNT_LINE", String.Empty, String.Empty, False)
        If Not aQd.Selected.Contains(fMaxLine) Then aQd.Selected.AddField(fMaxLine)

        ' The extract replaces the empty MovementTable created at the start of the method.
        theList = aQd.Extract

    End Sub

End Class
End Namespace
