' Extension helpers that add or strip a trailing F fee marker on item codes, and check service
' items by looking up the unmarked code in PB.IRInfoList.
Imports System.Runtime.CompilerServices
Imports System.Text.RegularExpressions

Imports velvatix.Helper

Public Module psmExtensions
    <Extension()> _
    Public Function WithFee(itemcode As String) As String
        If itemcode Is Nothing OrElse String.IsNullOrEmpty(itemcode.Trim) Then Return String.Empty
        If itemcode.Trim.MatchesRegExp("F$", False) Then Return itemcode.Trim
        ' The code is trimmed before the F is appended, so " AB " becomes "ABF".
        Return itemcode.Trim & "F"
    End Function
    <Extension()> _
    Public Function WithoutFee(itemcode As String) As String
        If itemcode Is Nothing Then Return String.Empty
        ' Only one trailing F is removed, so "ABFF" becomes "ABF".
        Return Regex.Replace(itemcode.Trim, "F$", String.Empty)
    End Function
    <Extension()> _
    Public Function IsServiceWithFeeItem(itemcode As String) As Boolean
        If itemcode Is Nothing Then Return False
        ' The code is not trimmed here, so "ABF " returns False.
        If Not itemcode.EndsWith("F") Then Return False
        With PB.IRInfoList.GetIRinfo(itemcode.WithoutFee)
            If .IsService Then Return True
        End With
        Return False
    End Function
    <Extension()> _
    Public Function ToSunPeriod(ByVal simpleDate As Date) As String
        ' The month is zero-padded to three digits, so month 3 of 2024 gives "2024003".
        Return String.Format("{0:yyyy}{1:000}", simpleDate, simpleDate.Month)
    End Function
End Module
