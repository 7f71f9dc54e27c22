' Keeps a journal's lines as a CSLA child list tied to a header object J, whose fields seed every
' line added through AddNewCore. Lines come in from a data reader when the journal loads, or
' through AddNewCore and AddNewLine while the user edits. The header later calls Update with its
' open connection, which removes deleted lines before it inserts new ones and updates the rest.
Namespace LA
<Serializable()> _
Public Class JLines
    Inherits Csla.BusinessListBase(Of JLines, JLine)

    ''' <summary>
    ''' This is the header that new lines copy their defaults from. Both constructors set it, and
    ''' AddNewCore reads it, as does PrevLine on a list with one line or none.
    ''' </summary>
    Friend _parent As J

    ReadOnly Property PrevLine() As JLine
        Get
            ' AddNewCore appends a line before filling it in, so the last item is the line being
            ' edited and the one before it sits at Count - 2; with 3 lines that is index 1. With
            ' one line or none, a blank line of the header's journal type is returned instead of
            ' an existing one.
            If Me.Count > 1 Then
                Return Me(Me.Count - 2)
            Else
                Return JLine.NewJLine(_parent.JrnalType)
            End If
        End Get
    End Property

    ''' <summary>
    ''' The binding list calls this when a bound view asks for a new row. The line is added to the
    ''' list first and then filled from the header. Its source is the current user code, and its
    ''' reference, period, date, ten analysis codes and hold id are copied across. Its description
    ''' falls back to the journal type's name when the header's description is null or empty.
    ''' </summary>
    Protected Overrides Function AddNewCore() As Object
        Dim newItem = JLine.NewJLine(_parent.JrnalType)
        Me.Add(newItem)
        newItem.JrnalSrce = velvatix.Helper.Context.velvatixContext.CurrentUserCode()
        newItem.Treference = _parent.Treference
        newItem.Period = _parent.Period
        newItem.TransDate = _parent.TransDate
        If Not String.IsNullOrEmpty(_parent.Descriptn) Then
            newItem.Descriptn = _parent.Descriptn
        Else
            newItem.Descriptn = _parent.JrnalTypeInfo()._journalName
        End If
        newItem.AnalT0 = _parent.AnalT0
        newItem.AnalT1 = _parent.AnalT1
        newItem.AnalT2 = _parent.AnalT2
        newItem.AnalT3 = _parent.AnalT3
        newItem.AnalT4 = _parent.AnalT4
        newItem.AnalT5 = _parent.AnalT5
        newItem.AnalT6 = _parent.AnalT6
        newItem.AnalT7 = _parent.AnalT7
        newItem.AnalT8 = _parent.AnalT8
        newItem.AnalT9 = _parent.AnalT9
        newItem.HoldOpId = _parent.HoldOpId
        Return newItem
    End Function

    Friend Sub AddNewLine(_line As JLine)
        ' A Nothing argument is ignored without error. Otherwise the line joins the list first,
        ' then gets its cleardown (the number from NextLineNumber for its reference, stored as
        ' text) and its own line number.
        If _line Is Nothing Then Return
        Me.Add(_line)
        _line._cleardown = CStr(_line.NextLineNumber(_line.Treference))
        _line._jrnalLine = _line.NextLineNumber()
    End Sub
#Region " Factory Methods "

    Friend Shared Function NewJLines(parent As J) As JLines
        Return New JLines(parent)
    End Function

    Friend Shared Function GetJLines(dr As Csla.Data.SafeDataReader, parent As J) As JLines
        Return New JLines(dr, parent)
    End Function

    Private Sub New(parent As J)
        ' require use of factory methods
        MarkAsChild()
        _parent = parent
    End Sub

    Private Sub New(dr As Csla.Data.SafeDataReader, parent As J)
        ' require use of factory methods
        MarkAsChild()
        ' Fetch runs before _parent is assigned, so nothing reached during loading may use the
        ' header.
        Fetch(dr)
        _parent = parent
    End Sub

    Private Sub Fetch(dr As Csla.Data.SafeDataReader)
        ' List-changed events are switched off while rows are added, so bound views are not
        ' refreshed once per row.
        Me.RaiseListChangedEvents = False
        Do While dr.Read()
            Dim item = JLine.GetJLine(dr)
            Me.Add(item)
        Loop
        Me.RaiseListChangedEvents = True
    End Sub

    Friend Sub Update(cn As Data.SqlClient.SqlConnection, parent As J)

        Me.RaiseListChangedEvents = False
        ' Deleted lines are removed first and the deleted list is cleared, so a second save does
        ' not delete them again. Each remaining line is then inserted or updated according to
        ' IsNew, using the connection and header passed in rather than _parent.
        For Each deletedItem In DeletedList
            deletedItem.DeleteSelf(cn, parent)
        Next
        DeletedList.Clear()

        'now loop through all active items and call update
        For Each item As JLine In Me
            If item.IsNew Then
                item.Insert(cn, parent)
            Else
                item.Update(cn, parent)
            End If
        Next
        Me.RaiseListChangedEvents = True
    End Sub


#End Region

End Class

End Namespace
