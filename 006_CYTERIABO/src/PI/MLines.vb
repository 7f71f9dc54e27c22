' Holds the child lines of a movement M as a CSLA child list, numbers each line added to it, and
' seeds new lines from the parent. AddNewCore creates a line for the parent's movement type and
' period and passes it through AddNewLine, which assigns movement and batch line numbers. It then
' copies the parent's AnalM0 to AnalM9 into both the line's From and To analysis fields. Fetch
' loads stored lines from a reader without renumbering. Update first deletes the removed lines,
' then inserts new lines and updates existing ones on the caller's connection. The worksheet
' members return fixed grid settings and a fixed command list.
Imports Csla
Imports Csla.Data
Imports velvatix
Imports velvatix.Helper

Namespace PI
    <Serializable()>
    Public Class MLines
        Inherits BusinessListBase(Of MLines, MLine)
        Implements IQueryWorkSheet

        ''' <summary>
        ''' The parent movement, set by both constructors; it supplies the movement type, period,
        ''' MvmntRef and analysis codes used for new lines.
        ''' </summary>
        Friend _M As M

        ''' <summary>
        ''' Marked NotUndoable so CSLA undo snapshots of the list neither capture nor restore it.
        ''' </summary>
        <NotUndoable()> Private _prevLine As MLine

        'Pseudo-Constructors
        Friend Shared Function NewMLines(ByVal parent As M) As MLines
            Return New MLines(parent)
        End Function

        Friend Shared Function GetMLines(ByVal dr As SafeDataReader, ByVal parent As M) As MLines
            Return New MLines(dr, parent)
        End Function

        'Private Constructors
        Private Sub New(ByVal parent As M)
            _M = parent
            ' Marks the list as a child, so it is saved through its parent M, which calls Update,
            ' rather than on its own.
            MarkAsChild()
        End Sub

        Private Sub New(ByVal dr As SafeDataReader, ByVal parent As M)
            _M = parent
            MarkAsChild()
            Fetch(dr, parent)
        End Sub

        Public Function NextBatchLineNumber() As Integer
            Dim batchLine = 0
            For Each ln As MLine In Me
                batchLine = Math.Max(ln.BatchLine, batchLine)
            Next
            Return batchLine + 1
        End Function

        Protected Overrides Function AddNewCore() As Object
            Dim theLine As MLine = MLine.NewMLine(_M.MvmntType, _M.Period)
            ' The line is numbered and already in the list before its analysis fields are set.
            AddNewLine(theLine)

            Dim PARENT As M = Me._M
            theLine.AnalM0 = PARENT.AnalM0
            theLine.AnalM1 = PARENT.AnalM1
            theLine.AnalM2 = PARENT.AnalM2
            theLine.AnalM3 = PARENT.AnalM3
            theLine.AnalM4 = PARENT.AnalM4
            theLine.AnalM5 = PARENT.AnalM5
            theLine.AnalM6 = PARENT.AnalM6
            theLine.AnalM7 = PARENT.AnalM7
            theLine.AnalM8 = PARENT.AnalM8
            theLine.AnalM9 = PARENT.AnalM9

            ' The To-side fields start from the parent's From-side AnalM codes, so a new line's
            ' From and To analysis are equal until edited.
            theLine.ToAnalM0 = PARENT.AnalM0
            theLine.ToAnalM1 = PARENT.AnalM1
            theLine.ToAnalM2 = PARENT.AnalM2
            theLine.ToAnalM3 = PARENT.AnalM3
            theLine.ToAnalM4 = PARENT.AnalM4
            theLine.ToAnalM5 = PARENT.AnalM5
            theLine.ToAnalM6 = PARENT.AnalM6
            theLine.ToAnalM7 = PARENT.AnalM7
            theLine.ToAnalM8 = PARENT.AnalM8
            theLine.ToAnalM9 = PARENT.AnalM9

            Return theLine
        End Function

        Public Property PrevLine() As MLine
            Get
                ' Creates a blank line lazily, so the getter never returns Nothing; it needs _M to
                ' be set.
                If _prevLine Is Nothing Then _prevLine = MLine.NewMLine(_M.MvmntType, _M.Period)
                Return _prevLine
            End Get
            Set(ByVal value As MLine)
                _prevLine = value
            End Set
        End Property


        ''' <summary>
        ''' Matches ItemCode with surrounding spaces trimmed. QTY sums SQuantity as stored, while
        ''' ValueC1 counts the size of Value1 as positive when RiInd is "R" and negative otherwise.
        ''' For example, Value1 of 10 with "R" and -4 with another RiInd gives 10 - 4 = 6. With no
        ''' matching lines, both results are 0.
        ''' </summary>
        Friend Sub SubTotal(ByVal Itemcode As String, ByRef QTY As Decimal, ByRef ValueC1 As Decimal)
            'Returns in QTY the total Lines Quantity for an item
            'and in ValueC1 the total Lines Value1 
            QTY = 0 : ValueC1 = 0
            For Each L As MLine In Me
                If L.ItemCode.Trim = Itemcode.Trim Then
                    QTY += L.SQuantity
                    ValueC1 += (Math.Abs(L.Value1) * IIf(L.RiInd = "R", 1, -1))
                End If
            Next
        End Sub

        Public Sub AddNewLine(ByVal line As MLine)
            ' A Nothing line is ignored without error.
            If line Is Nothing Then Exit Sub
            'if New Movement Number in the Parent Movement is null 
            '   or empty Use New Mvmnt number from Main Document
            If String.IsNullOrEmpty(line.MvmntRef) Then line.MvmntRef = _M.MvmntRef
            Dim mvtline As Integer = 0
            For Each ln As MLine In Me
                If ln.MvmntRef = line.MvmntRef Then mvtline = Math.Max(ln.MvmntLine, mvtline)
            Next
            mvtline += 1
            mvtline = Math.Max(mvtline, line.MvmntLine)
            line.MvmntLine = mvtline
            ' Computed before the Add, so the line's own BatchLine is not counted.
            line.BatchLine = NextBatchLineNumber()
            MyBase.Add(line)
        End Sub


        Private Sub Fetch(ByVal dr As SafeDataReader, ByVal PARENT As M)
            ' List events are suppressed during the bulk load. Me.Add is used instead of
            ' AddNewLine, so the stored line numbers are kept.
            RaiseListChangedEvents = False
            While dr.Read()
                Me.Add(MLine.GetMLine(dr, PARENT))
            End While
            RaiseListChangedEvents = True
        End Sub

        Friend Sub Update(ByVal cn As SqlClient.SqlConnection, ByVal parent As M)
            ' Update of leaves subject to the list of To Be deleted elements
            RaiseListChangedEvents = False
            ' Deletions run first. DeletedList is then cleared so a later Update does not delete
            ' the same lines again.
            For Each Line As MLine In DeletedList
                Line.DeleteSelf(cn, parent)
            Next
            DeletedList.Clear()
            ' IsNew decides between an insert and an update of each remaining line.
            For Each Line As MLine In Me
                If Line.IsNew Then
                    Line.Insert(cn, parent)
                Else
                    Line.Update(cn, parent)
                End If
            Next
            RaiseListChangedEvents = True
        End Sub

        Public Function CommandOf(shortcut As String) As String Implements IQueryWorkSheet.CommandOf
            Return velvatix.Helper.Action.CommandOf(shortcut)
        End Function

        Public Function ExtendedDescriptn() As String Implements IQueryWorkSheet.ExtendedDescriptn
            Return String.Empty
        End Function

        Public Function IconName() As String Implements IQueryWorkSheet.IconName
            Return GetType(MI).ToString.Leaf
        End Function

        Public Function IsolatedFileName() As String Implements IQueryWorkSheet.IsolatedFileName
            Return "MovementEntryGrid"
        End Function

        Public Function myCommands() As String() Implements IQueryWorkSheet.myCommands
            Return New String() {"Create", "Amend", "Delete", "Report", "Explode", "|", "Post", "Hold"}
        End Function

        Public Function myFullName() As String Implements IQueryWorkSheet.myFullName
            Return GetType(M).ToString
        End Function

        Public Sub UnlockAll() Implements IQueryWorkSheet.UnlockAll
        End Sub

        Public Function PostRevision(Optional zPostOption As Boolean = False) As Object Implements IQueryWorkSheet.PostRevision
            Return 1
        End Function
    End Class
End Namespace
