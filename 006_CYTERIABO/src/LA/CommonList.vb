' Supplies two shared lookup lists of SimpleInfo entries, each built on its first call and then
' returned from a shared field on every later call. AM holds fixed marker codes, while Periods
' derives a window of period entries around the current period. Callers receive the cached list
' itself, so any change they make to it is seen by every later caller.
Imports velvatix.Helper

Namespace LA
Public Class CommonList

    Private Shared _AM As List(Of SimpleInfo)

    ''' <summary>
    ''' Builds the list once with sixteen entries in a fixed order: a blank-coded entry first, then
    ''' Y, A, C, W and F, then the digits 0 to 9. Every entry has an empty LookUp.
    ''' </summary>
    Public Shared Function AM() As List(Of SimpleInfo)

        If _AM Is Nothing Then
            _AM = New List(Of SimpleInfo)
            _AM.Add(New SimpleInfo With {._Code = "", ._LookUp = "", ._Description = "Clear Allocation Marker"})
            _AM.Add(New SimpleInfo With {._Code = "Y", ._LookUp = "", ._Description = "Select for allocation"})
            _AM.Add(New SimpleInfo With {._Code = "A", ._LookUp = "", ._Description = "Allocated"})
            _AM.Add(New SimpleInfo With {._Code = "C", ._LookUp = "", ._Description = "Correction Marker"})
            _AM.Add(New SimpleInfo With {._Code = "W", ._LookUp = "", ._Description = "WithHold"})
            _AM.Add(New SimpleInfo With {._Code = "F", ._LookUp = "", ._Description = "Mark for Force Payment"})
            _AM.Add(New SimpleInfo With {._Code = "0", ._LookUp = "", ._Description = "Marker 0"})
            _AM.Add(New SimpleInfo With {._Code = "1", ._LookUp = "", ._Description = "Marker 1"})
            _AM.Add(New SimpleInfo With {._Code = "2", ._LookUp = "", ._Description = "Marker 2"})
            _AM.Add(New SimpleInfo With {._Code = "3", ._LookUp = "", ._Description = "Marker 3"})
            _AM.Add(New SimpleInfo With {._Code = "4", ._LookUp = "", ._Description = "Marker 4"})
            _AM.Add(New SimpleInfo With {._Code = "5", ._LookUp = "", ._Description = "Marker 5"})
            _AM.Add(New SimpleInfo With {._Code = "6", ._LookUp = "", ._Description = "Marker 6"})
            _AM.Add(New SimpleInfo With {._Code = "7", ._LookUp = "", ._Description = "Marker 7"})
            _AM.Add(New SimpleInfo With {._Code = "8", ._LookUp = "", ._Description = "Marker 8"})
            _AM.Add(New SimpleInfo With {._Code = "9", ._LookUp = "", ._Description = "Marker 9"})
        End If
        Return _AM

    End Function

    Private Shared _periods As List(Of SimpleInfo)

    ''' <summary>
    ''' Builds 2 × MaxNumOfPeriod + 1 entries, ordered from the most negative offset to the most
    ''' positive. For example, a maximum of 2 gives entries from -2, -1, the current period, +1 and
    ''' +2. Because of the cache, a later change to the maximum or to the current period does not
    ''' alter the list.
    ''' </summary>
    Public Shared Function Periods() As List(Of SimpleInfo)
        If _periods Is Nothing Then
            _periods = New List(Of SimpleInfo)
            Dim iMaxPeriod As Integer = LDInfo.MaxNumOfPeriod
            For i As Integer = -iMaxPeriod To iMaxPeriod
                Dim dp As New SmartPeriod
                If i = 0 Then
                    ' Offset zero is built from the current period's stored value rather than from
                    ' a relative text.
                    dp = New SmartPeriod(CStr(SmartPeriod.CurrentPeriod.DBValue))
                ElseIf i > 0 Then
                    ' Positive offsets are set through Text as "+i", for example "+3". Negative
                    ' ones go to the constructor as CStr(i), for example "-3".
                    dp.Text = String.Format("+{0}", i)
                Else
                    dp = New SmartPeriod(CStr(i))
                End If
                ' Code takes the period's stored value, LookUp its year, and Description the text
                ' in the yyyy-ppp pattern.
                _periods.Add(New SimpleInfo With {._Code = dp.DBValue, ._LookUp = dp.Year, ._Description = dp.ToString("yyyy-ppp")})
            Next
        End If
        Return _periods
    End Function

End Class
End Namespace
