Imports Csla
Imports Csla.Data
Imports System.Text.RegularExpressions

Namespace PI
    ''' <summary>
    ''' Read-only preset for one movement type, keyed by MvmntType. Every value is held as text, so
    ''' a field can be a literal or a formula beginning with "=".
    ''' </summary>
    <Serializable()> _
    Public Class MPInfo
        Inherits ReadOnlyBase(Of MPInfo)
        Implements velvatix.Helper.IInfo
        Implements IComparable

#Region " IInfo Member "
        ''' <summary>
        ''' A preset value is a formula when its first character is "=". Because fetch trims every
        ''' column, " =X" is stored as "=X" and is also a formula. Only the first "=" is removed
        ''' before evaluation, so "==X" is evaluated as "=X".
        ''' </summary>
        Private Const regexFormular As String = "^\="
        ''' <summary>
        ''' Code returns the movement type as the IInfo key. GetIdValue and CompareTo use the same
        ''' field, so lookups by code and object equality agree on one value.
        ''' </summary>
        Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
            Get
                Return Me._mvmntType
            End Get
        End Property

        Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
            Get
                Return String.Empty
            End Get
        End Property

        ''' <summary>
        ''' Each read calls MDInfoList.GetMDinfo again. Nothing about the description is stored on
        ''' this object, so it follows whatever the definition list holds for the code at that
        ''' moment.
        ''' </summary>
        Public ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
            Get
                ' The description comes from the movement definition list for this type code, not
                ' from this record.
                Return MDInfoList.GetMDinfo(_mvmntType).Description
            End Get
        End Property
#End Region

#Region " Business Methods "

        ''' <summary>
        ''' Every field starts as String.Empty. A preset built by the parameterless constructor
        ''' therefore holds only empty strings, and TwoDot2OneDot and the Regex tests never receive
        ''' Nothing from it.
        ''' </summary>
        Private _mvmntType As String = String.Empty
        Private _lookup As String = String.Empty
        Private _updated As String = String.Empty
        Private _mvmntRef As String = String.Empty
        Private _period As String = String.Empty
        Private _location As String = String.Empty
        Private _toLocation As String = String.Empty
        Private _itemCode As String = String.Empty
        Private _mvmntDate As String = String.Empty
        Private _recptRef As String = String.Empty
        Private _quantity As String = String.Empty
        ''' <summary>
        ''' Cost1 to Cost3 are read only by the three receipt cost steps. Those steps use a cost
        ''' preset only when it is a formula, and the result is converted into the line's numeric
        ''' cost.
        ''' </summary>
        Private _cost1 As String = String.Empty
        Private _cost2 As String = String.Empty
        Private _cost3 As String = String.Empty
        Private _stdValue As String = String.Empty
        Private _latValue As String = String.Empty
        Private _aveValue As String = String.Empty
        Private _auditDate As String = String.Empty
        Private _accntCode As String = String.Empty
        Private _assetCode As String = String.Empty
        Private _assetSub As String = String.Empty
        ''' <summary>
        ''' AnalM0 to AnalM9 each feed the ApplyMnPreset step with the same index. ToAnalM0 to
        ''' ToAnalM9 feed the matching ApplyToMnPreset step, so preset index n always targets line
        ''' field n.
        ''' </summary>
        Private _analM0 As String = String.Empty
        Private _analM1 As String = String.Empty
        Private _analM2 As String = String.Empty
        Private _analM3 As String = String.Empty
        Private _analM4 As String = String.Empty
        Private _analM5 As String = String.Empty
        Private _analM6 As String = String.Empty
        Private _analM7 As String = String.Empty
        Private _analM8 As String = String.Empty
        Private _analM9 As String = String.Empty
        Private _toAnalM0 As String = String.Empty
        Private _toAnalM1 As String = String.Empty
        Private _toAnalM2 As String = String.Empty
        Private _toAnalM3 As String = String.Empty
        Private _toAnalM4 As String = String.Empty
        Private _toAnalM5 As String = String.Empty
        Private _toAnalM6 As String = String.Empty
        Private _toAnalM7 As String = String.Empty
        Private _toAnalM8 As String = String.Empty
        Private _toAnalM9 As String = String.Empty
        Private _tips As String = String.Empty
        ''' <summary>
        ''' The attribute marks MvmntType as the primary key, and not as an identity column, for
        ''' data-bound designers. It is the same field that GetIdValue returns.
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property MvmntType() As String
            Get
                Return Me._mvmntType
            End Get
        End Property

        Public ReadOnly Property Updated() As String
            Get
                Return Me._updated
            End Get
        End Property

        Public ReadOnly Property MvmntRef() As String
            Get
                Return Me._mvmntRef
            End Get
        End Property

        Public ReadOnly Property Period() As String
            Get
                Return Me._period
            End Get
        End Property

        Public ReadOnly Property Location() As String
            Get
                Return Me._location
            End Get
        End Property

        Public ReadOnly Property ToLocation() As String
            Get
                Return Me._toLocation
            End Get
        End Property

        Public ReadOnly Property ItemCode() As String
            Get
                Return Me._itemCode
            End Get
        End Property

        Public ReadOnly Property MvmntDate() As String
            Get
                Return Me._mvmntDate
            End Get
        End Property

        Public ReadOnly Property RecptRef() As String
            Get
                Return Me._recptRef
            End Get
        End Property

        Public ReadOnly Property Quantity() As String
            Get
                Return Me._quantity
            End Get
        End Property

        Public ReadOnly Property Cost1() As String
            Get
                Return Me._cost1
            End Get
        End Property

        Public ReadOnly Property Cost2() As String
            Get
                Return Me._cost2
            End Get
        End Property

        Public ReadOnly Property Cost3() As String
            Get
                Return Me._cost3
            End Get
        End Property

        Public ReadOnly Property StdValue() As String
            Get
                Return Me._stdValue
            End Get
        End Property

        Public ReadOnly Property LatValue() As String
            Get
                Return Me._latValue
            End Get
        End Property

        Public ReadOnly Property AveValue() As String
            Get
                Return Me._aveValue
            End Get
        End Property

        Public ReadOnly Property AuditDate() As String
            Get
                Return Me._auditDate
            End Get
        End Property

        Public ReadOnly Property AccntCode() As String
            Get
                Return Me._accntCode
            End Get
        End Property

        Public ReadOnly Property AssetCode() As String
            Get
                Return Me._assetCode
            End Get
        End Property

        Public ReadOnly Property AssetSub() As String
            Get
                Return Me._assetSub
            End Get
        End Property

        Public ReadOnly Property AnalM0() As String
            Get
                Return Me._analM0
            End Get
        End Property

        Public ReadOnly Property AnalM1() As String
            Get
                Return Me._analM1
            End Get
        End Property

        Public ReadOnly Property AnalM2() As String
            Get
                Return Me._analM2
            End Get
        End Property

        Public ReadOnly Property AnalM3() As String
            Get
                Return Me._analM3
            End Get
        End Property

        Public ReadOnly Property AnalM4() As String
            Get
                Return Me._analM4
            End Get
        End Property

        Public ReadOnly Property AnalM5() As String
            Get
                Return Me._analM5
            End Get
        End Property

        Public ReadOnly Property AnalM6() As String
            Get
                Return Me._analM6
            End Get
        End Property

        Public ReadOnly Property AnalM7() As String
            Get
                Return Me._analM7
            End Get
        End Property

        Public ReadOnly Property AnalM8() As String
            Get
                Return Me._analM8
            End Get
        End Property

        Public ReadOnly Property AnalM9() As String
            Get
                Return Me._analM9
            End Get
        End Property

        Public ReadOnly Property ToAnalM0() As String
            Get
                Return Me._toAnalM0
            End Get
        End Property

        Public ReadOnly Property ToAnalM1() As String
            Get
                Return Me._toAnalM1
            End Get
        End Property

        Public ReadOnly Property ToAnalM2() As String
            Get
                Return Me._toAnalM2
            End Get
        End Property

        Public ReadOnly Property ToAnalM3() As String
            Get
                Return Me._toAnalM3
            End Get
        End Property

        Public ReadOnly Property ToAnalM4() As String
            Get
                Return Me._toAnalM4
            End Get
        End Property

        Public ReadOnly Property ToAnalM5() As String
            Get
                Return Me._toAnalM5
            End Get
        End Property

        Public ReadOnly Property ToAnalM6() As String
            Get
                Return Me._toAnalM6
            End Get
        End Property

        Public ReadOnly Property ToAnalM7() As String
            Get
                Return Me._toAnalM7
            End Get
        End Property

        Public ReadOnly Property ToAnalM8() As String
            Get
                Return Me._toAnalM8
            End Get
        End Property

        Public ReadOnly Property ToAnalM9() As String
            Get
                Return Me._toAnalM9
            End Get
        End Property

        Public ReadOnly Property Tips() As String
            Get
                Return Me._tips
            End Get
        End Property

      
#End Region

#Region " Factory Methods "

#Region " Object Identity "
        ''' <summary>
        ''' Identity is the movement type, so two presets with the same MvmntType are treated as
        ''' equal.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            ' The movement type is trimmed in FetchObject, so trailing padding in the stored key
            ' does not make two presets differ. A preset from BlankMPInfo has an empty id.
            Return _mvmntType
        End Function
#End Region

        ''' <summary>
        ''' Compares this movement type with ID.ToString(), so a Nothing argument throws. The result
        ''' follows the file's Option Compare setting.
        ''' </summary>
        Public Function CompareTo(ByVal ID As Object) As Integer Implements System.IComparable.CompareTo
            ' ID.ToString is evaluated in each branch, so passing the movement type string works
            ' directly. With Option Compare Binary, "IN" against "OUT" gives -1 because "I" sorts
            ' before "O", and "out" against "OUT" gives 1 because lowercase codes follow uppercase
            ' ones.
            If Me._mvmntType < ID.ToString Then
                Return -1
            ElseIf Me._mvmntType > ID.ToString Then
                Return 1
            Else
                Return 0
            End If
        End Function

        ''' <summary>
        ''' This clears the shared list cache, not this instance. The current object keeps its
        ''' loaded values.
        ''' </summary>
        Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
            MPInfoList.InvalidateCache()
        End Sub

        'Custom Apply Preset Module
        Private Sub ShowTips(ByRef line As MLine)
            ' Every apply step begins with this same guard. Any of them can be called with Nothing
            ' and simply does nothing.
            If line Is Nothing Then Exit Sub

            ' Unlike the other fields, the tip always overwrites the line's tip. An empty preset
            ' therefore blanks it.
            If Regex.IsMatch(Tips, regexFormular) Then
                'formula
                Dim strFormular As String = Regex.Replace(Tips, regexFormular, String.Empty)
                ' A failing tip formula does not stop the caller. The exception message becomes
                ' the tip text instead.
                Try
                    ' ICContext.getValue evaluates the text after the leading "=" against this
                    ' line. If it returned Nothing, the ToString call would throw, and the Catch
                    ' below would also turn that into tip text.
                    line.Tips = ICContext.getValue(strFormular, line).ToString()
                Catch ex As Exception
                    line.Tips = ex.Message
                End Try
            Else
                'Replace .. with .
                line.Tips = TwoDot2OneDot(_tips)
            End If

        End Sub

        ''' <summary>
        ''' A preset of ".." yields a single "." and a preset of "-" yields an empty string, which
        ''' clears the target field. Both checks ignore surrounding spaces. Any other value, such as
        ''' "A..", is returned unchanged and untrimmed.
        ''' </summary>
        Private Function TwoDot2OneDot(ByVal TwoDot As String) As String
            ' Example: a preset of ".." gives ".", "-" gives "", and "" gives "". Callers that
            ' skip empty presets therefore read "" as "no change" but "-" as "clear the field".
            If TwoDot.Trim() = ".." Then Return "."
            If TwoDot.Trim() = "-" Then Return String.Empty
            Return TwoDot
        End Function

        ''' <summary>
        ''' The Cost1 step passes four gates in order: a non-null line, RiInd "R", a Cost1Ctrl
        ''' containing Y, Z or V, and a zero cost. Example: RiInd "R", Cost1Ctrl "NY", Cost1 0 and
        ''' preset "=X" evaluates X. The same line with Cost1 5 is left untouched.
        ''' </summary>
        Private Sub ApplyC1PresetForReceipt(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            ' Any RiInd other than "R" skips the Cost1 preset. The Cost2 and Cost3 steps have no
            ' such gate.
            If line.RiInd <> "R" Then Return
            ' The pattern is not anchored, so it matches any Cost1Ctrl value that contains Y, Z or
            ' V anywhere.
            If Not Regex.IsMatch(line.MvmntTypeInfo().Cost1Ctrl, "Y|Z|V") Then Return
            ' A cost already on the line is kept. Only a zero cost is filled.
            If line.Cost1 <> 0 Then Return

            ' Only a formula preset is applied. A literal Cost1 preset is never copied to the
            ' line.
            If Regex.IsMatch(Cost1, regexFormular) Then
                Dim strFormular As String = Regex.Replace(Cost1, regexFormular, String.Empty)
                Try
                    ' The evaluated text is assigned to the numeric Cost1 through an implicit
                    ' conversion inside the Try. A result that is not a number is therefore also
                    ' caught.
                    line.Cost1 = ICContext.getValue(strFormular, line).ToString()
                Catch ex As Exception
                    ' Resetting the cost to zero keeps the line eligible, so the next
                    ' ApplyPresetAfterEntryItemCode call tries the formula again.
                    line.Cost1 = 0
                End Try
            End If

        End Sub

        Private Sub ApplyC2PresetForReceipt(ByRef line As MLine)
            ' This step has no RiInd check and applies to every line. An evaluation error
            ' propagates to the caller.
            If line Is Nothing Then Exit Sub
            ' Example: a Cost2Ctrl of "N" leaves Cost2 alone. "Y", "Z", "V", or any text
            ' containing one of them, lets the formula run.
            If Not Regex.IsMatch(line.MvmntTypeInfo().Cost2Ctrl, "Y|Z|V") Then Return
            ' As with Cost1, a non-zero cost the user typed survives every rerun of the item-entry
            ' presets.
            If line.Cost2 <> 0 Then Return
            If Regex.IsMatch(Cost2, regexFormular) Then
                Dim strFormular As String = Regex.Replace(Cost2, regexFormular, String.Empty)
                ' The conversion from the formula's text to the numeric cost is not guarded here.
                ' A non-numeric result throws to ApplyPresetAfterEntryItemCode, just as an
                ' evaluation error does.
                line.Cost2 = ICContext.getValue(strFormular, line).ToString()
            End If

        End Sub

        Private Sub ApplyC3PresetForReceipt(ByRef line As MLine)
            ' This step has no RiInd check and applies to every line. An evaluation error
            ' propagates to the caller.
            If line Is Nothing Then Exit Sub
            ' Cost3 has its own control flag, so the three cost steps decide independently. One
            ' cost can be filled while another is skipped.
            If Not Regex.IsMatch(line.MvmntTypeInfo().Cost3Ctrl, "Y|Z|V") Then Return
            If line.Cost3 <> 0 Then Return

            If Regex.IsMatch(Cost3, regexFormular) Then
                Dim strFormular As String = Regex.Replace(Cost3, regexFormular, String.Empty)
                ' Example: preset "=Q", Cost3Ctrl "Z" and line Cost3 0 stores the converted result
                ' of Q. If the line already holds 2.5, nothing changes.
                line.Cost3 = ICContext.getValue(strFormular, line).ToString()
            End If

        End Sub

        ''' <summary>
        ''' ApplyM0Preset is the step for analysis index 0. ApplyM1Preset to ApplyM9Preset repeat it
        ''' field for field with the matching AnalMn preset.
        ''' </summary>
        Private Sub ApplyM0Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub


            ' A formula always overwrites the line's value. A literal fills the field only when it
            ' is empty, so a code the user already entered is kept.
            If Regex.IsMatch(AnalM0, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM0, regexFormular, String.Empty)
                ' The formula overwrites unconditionally. Each rerun of
                ' ApplyPresetAfterEntryItemCode recomputes AnalM0 from the line's current values
                ' and discards a manual edit.
                line.AnalM0 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM0) Then
                    ' Example: a preset "CC" fills an empty AnalM0 with "CC" but leaves "XY"
                    ' alone. A preset "-" writes an empty string, so the field stays empty and can
                    ' still be filled later.
                    line.AnalM0 = TwoDot2OneDot(AnalM0)
                End If
            End If

        End Sub

        Private Sub ApplyM1Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM1, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM1, regexFormular, String.Empty)
                ' AnalM0 has already been set when this runs, so an AnalM1 formula can read it.
                ' The same holds down the chain: AnalM9 sees all nine earlier codes.
                line.AnalM1 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM1) Then
                    ' An empty AnalM1 preset writes an empty string here, so an empty line field
                    ' simply stays empty.
                    line.AnalM1 = TwoDot2OneDot(AnalM1)
                End If
            End If

        End Sub

        Private Sub ApplyM2Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM2, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM2, regexFormular, String.Empty)
                line.AnalM2 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM2) Then
                    ' Example: an empty line AnalM2 with preset ".." becomes "." rather than "..".
                    line.AnalM2 = TwoDot2OneDot(AnalM2)
                End If
            End If

        End Sub

        Private Sub ApplyM3Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM3, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM3, regexFormular, String.Empty)
                line.AnalM3 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM3) Then
                    line.AnalM3 = TwoDot2OneDot(AnalM3)
                End If
            End If

        End Sub

        Private Sub ApplyM4Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM4, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM4, regexFormular, String.Empty)
                line.AnalM4 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM4) Then
                    ' A literal AnalM4 preset never replaces a value the line already has, even
                    ' when it differs.
                    line.AnalM4 = TwoDot2OneDot(AnalM4)
                End If
            End If

        End Sub

        Private Sub ApplyM5Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM5, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM5, regexFormular, String.Empty)
                line.AnalM5 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM5) Then
                    line.AnalM5 = TwoDot2OneDot(AnalM5)
                End If
            End If

        End Sub

        Private Sub ApplyM6Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM6, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM6, regexFormular, String.Empty)
                line.AnalM6 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM6) Then
                    ' A formula here can read AnalM0 to AnalM5 as already filled in this same
                    ' pass.
                    line.AnalM6 = TwoDot2OneDot(AnalM6)
                End If
            End If

        End Sub

        Private Sub ApplyM7Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM7, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM7, regexFormular, String.Empty)
                line.AnalM7 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM7) Then
                    line.AnalM7 = TwoDot2OneDot(AnalM7)
                End If
            End If

        End Sub

        Private Sub ApplyM8Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM8, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM8, regexFormular, String.Empty)
                line.AnalM8 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM8) Then
                    ' The same fill-if-empty rule applies, so entering AnalM8 by hand before the
                    ' item is kept when the preset is a literal.
                    line.AnalM8 = TwoDot2OneDot(AnalM8)
                End If
            End If

        End Sub

        Private Sub ApplyM9Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            If Regex.IsMatch(AnalM9, regexFormular) Then
                Dim strFormular As String = Regex.Replace(AnalM9, regexFormular, String.Empty)
                ' AnalM9 is the last from-code step. The to-code steps that follow see all ten
                ' analysis codes in their final state for this pass.
                line.AnalM9 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.AnalM9) Then
                    line.AnalM9 = TwoDot2OneDot(AnalM9)
                End If
            End If

        End Sub

        ''' <summary>
        ''' Example: RiInd "T", preset "D1" and an empty line ToAnalM0 gives "D1". RiInd "R" leaves
        ''' ToAnalM0 unchanged whatever the preset holds.
        ''' </summary>
        Private Sub ApplyToM0Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            ' To-analysis codes are filled only on lines whose RiInd is "T". Every other line
            ' returns with its to-codes untouched.
            If line.RiInd <> "T" Then Return
            If Regex.IsMatch(ToAnalM0, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM0, regexFormular, String.Empty)
                ' A to-code formula runs after all ten from-codes are in place, so it can derive
                ' the to-code from AnalM0 to AnalM9 of the same line.
                line.ToAnalM0 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM0) Then
                    line.ToAnalM0 = TwoDot2OneDot(ToAnalM0)
                End If
            End If

        End Sub

        Private Sub ApplyToM1Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then Return

            If Regex.IsMatch(ToAnalM1, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM1, regexFormular, String.Empty)
                line.ToAnalM1 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM1) Then
                    line.ToAnalM1 = TwoDot2OneDot(ToAnalM1)
                End If
            End If

        End Sub

        Private Sub ApplyToM2Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then
                Return
            End If
            If Regex.IsMatch(ToAnalM2, regexFormular) Then
                ' As in every to-code step, a formula overwrites the line's ToAnalM2 on each
                ' rerun, while a literal fills it only when it is empty.
                Dim strFormular As String = Regex.Replace(ToAnalM2, regexFormular, String.Empty)
                line.ToAnalM2 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM2) Then
                    line.ToAnalM2 = TwoDot2OneDot(ToAnalM2)
                End If
            End If

        End Sub

        Private Sub ApplyToM3Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then Return

            If Regex.IsMatch(ToAnalM3, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM3, regexFormular, String.Empty)
                ' ToAnalM0 to ToAnalM2 are already set when this runs, so a ToAnalM3 formula can
                ' read them.
                line.ToAnalM3 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM3) Then
                    line.ToAnalM3 = TwoDot2OneDot(ToAnalM3)
                End If
            End If

        End Sub

        Private Sub ApplyToM4Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then Return

            If Regex.IsMatch(ToAnalM4, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM4, regexFormular, String.Empty)
                ' Example: a ToAnalM4 preset of "-" on a "T" line with an empty ToAnalM4 writes an
                ' empty string, leaving the field empty.
                line.ToAnalM4 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM4) Then
                    line.ToAnalM4 = TwoDot2OneDot(ToAnalM4)
                End If
            End If

        End Sub

        Private Sub ApplyToM5Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then Return

            If Regex.IsMatch(ToAnalM5, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM5, regexFormular, String.Empty)
                line.ToAnalM5 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM5) Then
                    line.ToAnalM5 = TwoDot2OneDot(ToAnalM5)
                End If
            End If

        End Sub

        Private Sub ApplyToM6Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then Return
            If Regex.IsMatch(ToAnalM6, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM6, regexFormular, String.Empty)
                ' The same overwrite rule holds: a formula result replaces any code the user typed
                ' into ToAnalM6.
                line.ToAnalM6 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM6) Then
                    line.ToAnalM6 = TwoDot2OneDot(ToAnalM6)
                End If
            End If

        End Sub

        Private Sub ApplyToM7Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then Return

            If Regex.IsMatch(ToAnalM7, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM7, regexFormular, String.Empty)
                ' A failing formula here throws past ToAnalM8, ToAnalM9 and the tip, so they keep
                ' their earlier values.
                line.ToAnalM7 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM7) Then
                    line.ToAnalM7 = TwoDot2OneDot(ToAnalM7)
                End If
            End If

        End Sub

        Private Sub ApplyToM8Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then Return
            If Regex.IsMatch(ToAnalM8, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM8, regexFormular, String.Empty)
                line.ToAnalM8 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM8) Then
                    line.ToAnalM8 = TwoDot2OneDot(ToAnalM8)
                End If
            End If

        End Sub

        Private Sub ApplyToM9Preset(ByRef line As MLine)
            If line Is Nothing Then Exit Sub
            If line.RiInd <> "T" Then Return
            If Regex.IsMatch(ToAnalM9, regexFormular) Then
                Dim strFormular As String = Regex.Replace(ToAnalM9, regexFormular, String.Empty)
                ' This is the last formula evaluated before the tip. A tip formula can therefore
                ' read every to-code.
                line.ToAnalM9 = ICContext.getValue(strFormular, line).ToString()
            Else
                If String.IsNullOrEmpty(line.ToAnalM9) Then
                    line.ToAnalM9 = TwoDot2OneDot(ToAnalM9)
                End If
            End If

        End Sub

        ''' <summary>
        ''' ApplyPreset sets only the date, item, location, account and asset fields, plus the tip.
        ''' Costs and analysis codes are left to ApplyPresetAfterEntryItemCode.
        ''' </summary>
        Public Sub ApplyPreset(ByRef line As MLine)

            If line Is Nothing Then Exit Sub
            ' Each preset field overwrites the line's value whenever it is non-empty, whatever the
            ' line already holds. An empty preset leaves the line as is. A "-" preset clears the
            ' line's field. The tip is then applied last.
            If Not String.IsNullOrEmpty(MvmntDate) Then line.MvmntDate = TwoDot2OneDot(MvmntDate)
            ' Example: an ItemCode preset "ABC" replaces whatever item the line held, "-" clears
            ' it, and "" skips it. These fields take literals only: a value beginning with "=" is
            ' copied as text and is not evaluated.
            If Not String.IsNullOrEmpty(Me.ItemCode) Then line.ItemCode = TwoDot2OneDot(ItemCode)
            If Not String.IsNullOrEmpty(Me.Location) Then line.Location = TwoDot2OneDot(Location)
            ' ToLocation is set whatever the line's RiInd, unlike the to-analysis codes, which
            ' require "T".
            If Not String.IsNullOrEmpty(Me.ToLocation) Then line.ToLocation = TwoDot2OneDot(ToLocation)
            If Not String.IsNullOrEmpty(Me.AccntCode) Then line.AccntCode = TwoDot2OneDot(AccntCode)
            If Not String.IsNullOrEmpty(Me.AssetCode) Then line.AssetCode = TwoDot2OneDot(AssetCode)
            If Not String.IsNullOrEmpty(Me.AssetSub) Then line.AssetSub = TwoDot2OneDot(AssetSub)
            ' ShowTips is called here and again at the end of ApplyPresetAfterEntryItemCode. The
            ' tip is therefore re-evaluated whenever either entry point runs.
            ShowTips(line)
        End Sub

        ''' <summary>
        ''' Only the period is copied to _m. A period preset beginning with "=" is copied as literal
        ''' text and is not evaluated as a formula.
        ''' </summary>
        Public Sub ApplyPresetHeader(ByRef _m As M)
            If _m Is Nothing Then Exit Sub
            ' The header only receives the period. An empty period preset leaves the header's
            ' period unchanged.
            If Not String.IsNullOrEmpty(Period) Then _m.Period = TwoDot2OneDot(Period)
        End Sub

        ''' <summary>
        ''' Runs the per-line presets that depend on an entered item: costs for receipts, analysis
        ''' codes, to-analysis codes for "T" lines, and the tip.
        ''' </summary>
        Public Sub ApplyPresetAfterEntryItemCode(ByRef line As MLine)
            If line Is Nothing Then Exit Sub

            ' Order matters because each formula is evaluated against the line as it stands. Costs
            ' are set first, then the analysis codes, then the to-analysis codes, then the tip. A
            ' tip formula can therefore read codes set just above. If steps are reordered, the
            ' formulas see different values.
            ApplyC1PresetForReceipt(line)
            ' Cost2, Cost3 and the analysis steps do not catch evaluation errors. A failing
            ' formula there stops every later step, and the tip is not refreshed.
            ApplyC2PresetForReceipt(line)
            ApplyC3PresetForReceipt(line)

            ' The analysis steps run after all three cost steps, so an analysis formula can read
            ' costs filled just above.
            ApplyM0Preset(line)
            ApplyM1Preset(line)
            ApplyM2Preset(line)
            ApplyM3Preset(line)
            ApplyM4Preset(line)
            ApplyM5Preset(line)
            ApplyM6Preset(line)
            ApplyM7Preset(line)
            ApplyM8Preset(line)
            ApplyM9Preset(line)

            ' The to-code steps start only after every from-code step has finished.
            ApplyToM0Preset(line)
            ApplyToM1Preset(line)
            ApplyToM2Preset(line)
            ApplyToM3Preset(line)
            ApplyToM4Preset(line)
            ApplyToM5Preset(line)
            ApplyToM6Preset(line)
            ApplyToM7Preset(line)
            ApplyToM8Preset(line)
            ApplyToM9Preset(line)

            ' The tip is refreshed last, after every formula above has run without throwing.
            ShowTips(line)
        End Sub

        ''' <summary>
        ''' Returns a preset with every field empty. Applying it leaves lines unchanged except that
        ''' ShowTips sets the tip to an empty string.
        ''' </summary>
        Public Shared Function BlankMPInfo()
            ' BlankMPInfo uses the private parameterless constructor. Every field keeps its
            ' String.Empty default, including the MvmntType that serves as identity.
            Return New MPInfo()
        End Function
        Friend Shared Function GetMPInfo(ByVal dr As SafeDataReader) As MPInfo
            ' GetMPInfo reads only the reader's current row. The caller must already have advanced
            ' the reader and remains responsible for moving to the next row.
            Return New MPInfo(dr)
        End Function

        ''' <summary>
        ''' Both constructors are private, so instances come only from GetMPInfo and BlankMPInfo.
        ''' </summary>
        Private Sub New(ByVal dr As SafeDataReader)
            Me.Fetch(dr)
        End Sub
        Private Sub New()
        End Sub
        Private Sub Fetch(ByVal dr As SafeDataReader)
            Me.FetchObject(dr)
        End Sub

        ''' <summary>
        ''' SafeDataReader returns an empty string for a null column, so the Trim calls do not fail
        ''' on nulls. Every column listed here must exist in the result set. Trimming means that
        ''' comparisons with ".." and "-" and the formula test see values without padding.
        ''' </summary>
        Private Sub FetchObject(ByVal dr As SafeDataReader)
            ' populate business object properties
            With dr
                ' The key is trimmed here, so Code, GetIdValue and CompareTo all compare it
                ' without padding.
                Me._mvmntType = .GetString("MvmntType").Trim
                Me._mvmntRef = .GetString("MvmntRef").Trim
                Me._period = .GetString("Period").Trim
                Me._location = .GetString("Location").Trim
                Me._toLocation = .GetString("ToLocation").Trim
                Me._itemCode = .GetString("ItemCode").Trim
                ' The date is kept as text. It reaches the line only through TwoDot2OneDot in
                ' ApplyPreset.
                Me._mvmntDate = .GetString("MvmntDate").Trim
                Me._recptRef = .GetString("RecptRef").Trim
                Me._quantity = .GetString("Quantity").Trim
                Me._cost1 = .GetString("Cost1").Trim
                Me._cost2 = .GetString("Cost2").Trim
                Me._cost3 = .GetString("Cost3").Trim
                Me._stdValue = .GetString("StdValue").Trim
                Me._latValue = .GetString("LatValue").Trim
                Me._aveValue = .GetString("AveValue").Trim
                Me._auditDate = .GetString("AuditDate").Trim
                Me._accntCode = .GetString("AccntCode").Trim
                Me._assetCode = .GetString("AssetCode").Trim
                Me._assetSub = .GetString("AssetSub").Trim
                Me._analM0 = .GetString("AnalM0").Trim
                Me._analM1 = .GetString("AnalM1").Trim
                Me._analM2 = .GetString("AnalM2").Trim
                Me._analM3 = .GetString("AnalM3").Trim
                Me._analM4 = .GetString("AnalM4").Trim
                Me._analM5 = .GetString("AnalM5").Trim
                Me._analM6 = .GetString("AnalM6").Trim
                Me._analM7 = .GetString("AnalM7").Trim
                Me._analM8 = .GetString("AnalM8").Trim
                Me._analM9 = .GetString("AnalM9").Trim
                Me._toAnalM0 = .GetString("ToAnalM0").Trim
                Me._toAnalM1 = .GetString("ToAnalM1").Trim
                Me._toAnalM2 = .GetString("ToAnalM2").Trim
                Me._toAnalM3 = .GetString("ToAnalM3").Trim
                Me._toAnalM4 = .GetString("ToAnalM4").Trim
                Me._toAnalM5 = .GetString("ToAnalM5").Trim
                Me._toAnalM6 = .GetString("ToAnalM6").Trim
                Me._toAnalM7 = .GetString("ToAnalM7").Trim
                Me._toAnalM8 = .GetString("ToAnalM8").Trim
                Me._toAnalM9 = .GetString("ToAnalM9").Trim
                ' Whether ShowTips evaluates a formula or copies a literal is decided on this
                ' trimmed value.
                Me._tips = .GetString("Tips").Trim
            End With
        End Sub


#End Region

    End Class

End Namespace
