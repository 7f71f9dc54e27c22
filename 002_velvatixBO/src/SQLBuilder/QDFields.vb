Option Strict On
Option Explicit On

Imports Csla
Imports System.Data.SqlClient
Imports Csla.Data
Imports velvatix.Helper

Namespace SQLBuilder
    ''' <summary>QDFields Business Object List.
    ''' </summary>
    ''' <remarks>Sort Order of list is Retrieval Order</remarks>
    <Serializable()> _
    Partial Public Class QDFields
        Inherits BusinessListBase(Of QDFields, Field)

#Region "Property, Function, Sub "
        ''' <summary>
        ''' Floor for new FieldIDs and base for the Sort numbers.
        ''' </summary>
        Public _FieldID_Start_No As Integer
        ''' <summary>
        ''' Returns the larger of the start number and the highest FieldID, plus one. For example, a
        ''' start of 100 with IDs 101 and 105 gives 106, and an empty list gives 101. Freed IDs are
        ''' not reused.
        ''' </summary>
        Private Function NextFieldID() As Integer
            Dim Max As Integer = _FieldID_Start_No
            For Each dtlobj As Field In Me
                Max = Math.Max(Max, dtlobj.FieldID)
            Next
            Return Max + 1
        End Function

        ''' <summary>
        ''' Returns the first field whose trimmed Code matches, or Nothing; _Code must not be
        ''' Nothing.
        ''' </summary>
        Public Function getFieldByCode(ByVal _Code As String) As Field
            For Each itm As Field In Me
                If itm.Code.Trim = _Code.Trim Then
                    Return itm
                End If
            Next
            Return Nothing
        End Function

        Public Function GetBrokenRuleMessage() As String
            Dim ret As String = String.Empty
            For Each oBase As Field In Me
                ret &= oBase.GetBrokenRuleMessage
            Next

            Return ret
        End Function
#End Region

#Region " Business Methods "
        ''' <summary> Nếu cần MarkAsAdded, Hãy sử dụng cú pháp rõ ràng (Field MarkAsAdded ContinueAfterCodeLine) như lệnh trên thay vì sử dụng hàm AddField
        ''' </summary>
        ''' <param name="_field"></param>
        Public Function AddField(ByVal _field As Field) As Field
            ' A clone with a fresh FieldID is added, not the argument; keep using the returned
            ' object.
            Dim tmp = _field.CloneField(NextFieldID())
            Add(tmp)
            Return tmp
        End Function

        Public Function InsertFieldAt(ByVal index As Integer,
                                      ByVal _field As Field) As Field

            Dim tmp = _field.CloneField(NextFieldID())
            Insert(index, tmp)
            Return tmp
        End Function
#End Region

#Region " Factory Methods "

        Friend Shared Function NewQDFields(Optional ByVal FieldID_Start_No As Integer = 0) _
            As QDFields
            Return New QDFields(FieldID_Start_No)
        End Function

        Friend Shared Function GetQDFields(ByVal dr As SafeDataReader) As QDFields
            Return New QDFields(dr)
        End Function

        Private Sub New(ByVal FieldID_Start_No As Integer)
            _FieldID_Start_No = FieldID_Start_No
            MarkAsChild()
            AddHandler RemovingItem, AddressOf QDFields_RemovingItem
        End Sub

        Private Sub New(ByVal dr As SafeDataReader)
            MarkAsChild()
            AddHandler RemovingItem, AddressOf QDFields_RemovingItem
            Fetch(dr)
        End Sub

        ''' <summary>
        ''' Matches on MyCode, unlike ContainsCode, which matches on Code.
        ''' </summary>
        Friend Function ContainsID(ByVal ID As String) As Boolean

            For Each itm As Field In Me
                If itm.MyCode.Trim = ID.Trim Then
                    Return True
                End If
            Next

            Return False

        End Function
        Friend Function ContainsCode(ByVal Code As String) As Boolean

            For Each itm As Field In Me
                If itm.Code.Trim = Code.Trim Then
                    Return True
                End If
            Next

            Return False

        End Function
#End Region

#Region " Data Access "

        Private Sub Fetch(ByVal dr As SafeDataReader)
            Dim tmp As New List(Of Field)
            While dr.Read()
                tmp.Add(Field.GetField(dr))
            End While
            ' Rows are buffered and sorted first, so the list order does not depend on the
            ' reader's row order.
            RaiseListChangedEvents = False
            ' Ties in Position are broken by FieldID.
            For Each itm As Field In From Rst In tmp Order By Rst.Position, Rst.FieldID
                Add(itm)
            Next
            RaiseListChangedEvents = True
        End Sub
#End Region

#Region " Sắp xếp thứ tự VÀ VALIDATE CÁC CỘT FIELD TRONG ARRAY "

        ''' <summary>
        ''' Numbering follows list index, so filter fields leave gaps. With a start of 0 and the
        ''' second of three fields a filter, the others get "1" and "3".
        ''' </summary>
        Private Sub ReNumerateColumnPosition()
            For idx As Integer = 0 To Me.Count - 1
                ' chỗ ni trần tình nỏ hỉu sao sortorder không chạy từ 1,2,3, 4...(cho giống thằng excell)
                'thành ra phải nối thêm đoạn này thôi nếu không lúc nhấn nút up/down field không nhảy đúng 1 vị trí.
                ' thế cũng đỡ phải cần lắm công code đoạn validate
                If Not Me(idx).IsFilter Then Me(idx).Sort = CStr(_FieldID_Start_No + idx + 1)
            Next
        End Sub

#End Region
        '' khi save childs thì phải save tuần tự, xóa trước thêm sau..

#Region " Data Access - Insert, Update, Delete "
        Friend Overloads Sub Update(ByVal cn As SqlConnection,
                                    ByVal parent As QD)

            RaiseListChangedEvents = False
            ' Deletions go out before renumbering and inserts; DeletedList is then cleared so they
            ' are not repeated.
            For Each deleted In DeletedList
                deleted.DeleteSelf(cn, parent)
            Next
            DeletedList.Clear()
            ' Renumbering runs before saving so the stored Sort matches the current list order.
            ReNumerateColumnPosition()
            For Each itm As Field In Me
                If itm.IsNew Then
                    itm.Insert(cn, parent)
                Else
                    itm.Update(cn, parent)
                End If
            Next
            RaiseListChangedEvents = True
        End Sub

        Private Sub QDFields_RemovingItem(ByVal sender As Object, ByVal e As Core.RemovingItemEventArgs)
            If e.RemovingItem Is Nothing Then Return

            ' The check is for "@" anywhere in Code, and only the VELVATIX user is exempt.
            If CType(e.RemovingItem, Field).Code.Contains("@") _
                AndAlso Not Context.velvatixContext.CurrentUserCode = "VELVATIX" Then
                ExceptionThower.BusinessRuleStop("Không thể xóa tiêu chí lọc bắt buộc (bắt đầu bằng @)")
            End If
        End Sub
#End Region

    End Class

End Namespace
