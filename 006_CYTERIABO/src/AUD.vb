Imports Csla
Imports System
Imports System.Data.SqlClient
Imports velvatix.Helper
Imports velvatix.Helper.SatResourceProxy
Imports Csla.Validation
Imports System.Linq
Imports System.Collections
Imports System.Collections.Generic
Imports velvatix.Helper.jalratoExtensions
<Serializable()> _
Public Class AUD
    Inherits BusinessBase(Of AUD)
    Implements IGenPartObject
    Implements IComparable

#Region " Business Properties and Methods "
    Private _DTB As String = String.Empty

    Friend Const ClassName As String = "AUD"

    Private _audCa As String = String.Empty
    Private _audAr As String = String.Empty
    Private _audAa As String = String.Empty
    Private _audNd As String = String.Empty
    Private _audNc As String = String.Empty
    Private _audCn As String = String.Empty
    Private _audCv As String = String.Empty
    Private _audDc As String = String.Empty
    Private _audJd As String = String.Empty
    Private _audJp As String = String.Empty
    Private _audNa As String = String.Empty
    Private _audBk As String = String.Empty
    Private _audIr As String = String.Empty
    Private _audLo As String = String.Empty
    Private _audLoc As String = String.Empty
    Private _audCl As String = String.Empty
    Private _audSn As String = String.Empty
    Private _audMd As String = String.Empty
    Private _audMp As String = String.Empty
    Private _audLd As String = String.Empty
    Private _audDb As String = String.Empty
    Private _audRd As String = String.Empty
    Private _audOd As String = String.Empty
    Private _audOg As String = String.Empty
    Private _audLq As String = String.Empty
    Private _audJline As String = String.Empty
    Private _audARLQ As String = String.Empty
    Private _audCtr As String = String.Empty
    Private _audPro As String = String.Empty
    Private _audPre As String = String.Empty
    Private _audIa As String = String.Empty
    Private _audMv As String = String.Empty
    Private _audMline As String = String.Empty
    Private _audMIline As String = String.Empty
    Private _audWBI As String = String.Empty
    Private _audBIV As String = String.Empty
    Private _audFCV As String = String.Empty
    Private _audFCA As String = String.Empty

    Public Property AudCa() As Boolean
        Get
            Return _audCa.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudCa", True)
            If Not (_audCa.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audCa = "Y"
                Else
                    _audCa = String.Empty
                End If
                PropertyHasChanged("AudCa")
            End If
        End Set
    End Property

    Public Property AudAr() As Boolean
        Get
            Return _audAr.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudAr", True)
            If Not (_audAr.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audAr = "Y"
                Else
                    _audAr = String.Empty
                End If
                PropertyHasChanged("AudAr")
            End If
        End Set
    End Property

    Public Property AudAa() As Boolean
        Get
            Return _audAa.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudAa", True)
            If Not (_audAa.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audAa = "Y"
                Else
                    _audAa = String.Empty
                End If
                PropertyHasChanged("AudAa")
            End If
        End Set
    End Property

    Public Property AudNd() As Boolean
        Get
            Return _audNd.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudNd", True)
            If Not (_audNd.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audNd = "Y"
                Else
                    _audNd = String.Empty
                End If
                PropertyHasChanged("AudNd")
            End If
        End Set
    End Property

    Public Property AudNc() As Boolean
        Get
            Return _audNc.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudNc", True)
            If Not (_audNc.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audNc = "Y"
                Else
                    _audNc = String.Empty
                End If
                PropertyHasChanged("AudNc")
            End If
        End Set
    End Property

    Public Property AudCn() As Boolean
        Get
            Return _audCn.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudCn", True)
            If Not (_audCn.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audCn = "Y"
                Else
                    _audCn = String.Empty
                End If
                PropertyHasChanged("AudCn")
            End If
        End Set
    End Property

    Public Property AudCv() As Boolean
        Get
            Return _audCv.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudCv", True)
            If Not (_audCv.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audCv = "Y"
                Else
                    _audCv = String.Empty
                End If
                PropertyHasChanged("AudCv")
            End If
        End Set
    End Property

    Public Property AudDc() As Boolean
        Get
            Return _audDc.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudDc", True)
            If Not (_audDc.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audDc = "Y"
                Else
                    _audDc = String.Empty
                End If
                PropertyHasChanged("AudDc")
            End If
        End Set
    End Property

    Public Property AudJd() As Boolean
        Get
            Return _audJd.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudJd", True)
            If Not (_audJd.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audJd = "Y"
                Else
                    _audJd = String.Empty
                End If
                PropertyHasChanged("AudJd")
            End If
        End Set
    End Property

    Public Property AudJp() As Boolean
        Get
            Return _audJp.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudJp", True)
            If Not (_audJp.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audJp = "Y"
                Else
                    _audJp = String.Empty
                End If
                PropertyHasChanged("AudJp")
            End If
        End Set
    End Property

    Public Property AudNa() As Boolean
        Get
            Return _audNa.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudNa", True)
            If Not (_audNa.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audNa = "Y"
                Else
                    _audNa = String.Empty
                End If
                PropertyHasChanged("AudNa")
            End If
        End Set
    End Property

    Public Property AudBk() As Boolean
        Get
            Return _audBk.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudBk", True)
            If Not (_audBk.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audBk = "Y"
                Else
                    _audBk = String.Empty
                End If
                PropertyHasChanged("AudBk")
            End If
        End Set
    End Property

    Public Property AudIr() As Boolean
        Get
            Return _audIr.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudIr", True)
            If Not (_audIr.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audIr = "Y"
                Else
                    _audIr = String.Empty
                End If
                PropertyHasChanged("AudIr")
            End If
        End Set
    End Property

    Public Property AudLo() As Boolean
        Get
            Return _audLo.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudLo", True)
            If Not (_audLo.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audLo = "Y"
                Else
                    _audLo = String.Empty
                End If
                PropertyHasChanged("AudLo")
            End If
        End Set
    End Property

    Public Property AudLoc() As Boolean
        Get
            Return _audLoc.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudLoc", True)
            If Not (_audLoc.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audLoc = "Y"
                Else
                    _audLoc = String.Empty
                End If
                PropertyHasChanged("AudLoc")
            End If
        End Set
    End Property

    Public Property AudCl() As Boolean
        Get
            Return _audCl.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudCl", True)
            If Not (_audCl.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audCl = "Y"
                Else
                    _audCl = String.Empty
                End If
                PropertyHasChanged("AudCl")
            End If
        End Set
    End Property

    Public Property AudSn() As Boolean
        Get
            Return _audSn.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudSn", True)
            If Not (_audSn.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audSn = "Y"
                Else
                    _audSn = String.Empty
                End If
                PropertyHasChanged("AudSn")
            End If
        End Set
    End Property

    Public Property AudMd() As Boolean
        Get
            Return _audMd.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudMd", True)
            If Not (_audMd.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audMd = "Y"
                Else
                    _audMd = String.Empty
                End If
                PropertyHasChanged("AudMd")
            End If
        End Set
    End Property

    Public Property AudMp() As Boolean
        Get
            Return _audMp.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudMp", True)
            If Not (_audMp.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audMp = "Y"
                Else
                    _audMp = String.Empty
                End If
                PropertyHasChanged("AudMp")
            End If
        End Set
    End Property

    Public Property AudLd() As Boolean
        Get
            Return _audLd.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudLd", True)
            If Not (_audLd.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audLd = "Y"
                Else
                    _audLd = String.Empty
                End If
                PropertyHasChanged("AudLd")
            End If
        End Set
    End Property

    Public Property AudDb() As Boolean
        Get
            Return _audDb.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudDb", True)
            If Not (_audDb.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audDb = "Y"
                Else
                    _audDb = String.Empty
                End If
                PropertyHasChanged("AudDb")
            End If
        End Set
    End Property

    Public Property AudRd() As Boolean
        Get
            Return _audRd.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudRd", True)
            If Not (_audRd.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audRd = "Y"
                Else
                    _audRd = String.Empty
                End If
                PropertyHasChanged("AudRd")
            End If
        End Set
    End Property

    Public Property AudOd() As Boolean
        Get
            Return _audOd.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudOd", True)
            If Not (_audOd.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audOd = "Y"
                Else
                    _audOd = String.Empty
                End If
                PropertyHasChanged("AudOd")
            End If
        End Set
    End Property

    Public Property AudOg() As Boolean
        Get
            Return _audOg.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudOg", True)
            If Not (_audOg.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audOg = "Y"
                Else
                    _audOg = String.Empty
                End If
                PropertyHasChanged("AudOg")
            End If
        End Set
    End Property

    Public Property AudLq() As Boolean
        Get
            Return _audLq.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudLq", True)
            If Not (_audLq.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audLq = "Y"
                Else
                    _audLq = String.Empty
                End If
                PropertyHasChanged("AudLq")
            End If
        End Set
    End Property

    Public Property AudJline() As Boolean
        Get
            Return _audJline.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudJline", True)
            If Not (_audJline.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audJline = "Y"
                Else
                    _audJline = String.Empty
                End If
                PropertyHasChanged("AudJline")
            End If
        End Set
    End Property

    Public Property AudARLQ() As Boolean
        Get
            Return _audARLQ.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudARLQ", True)
            If Not (_audARLQ.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audARLQ = "Y"
                Else
                    _audARLQ = String.Empty
                End If
                PropertyHasChanged("AudARLQ")
            End If
        End Set
    End Property

    Public Property AudCtr() As Boolean
        Get
            Return _audCtr.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudCtr", True)
            If Not (_audCtr.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audCtr = "Y"
                Else
                    _audCtr = String.Empty
                End If
                PropertyHasChanged("AudCtr")
            End If
        End Set
    End Property

    Public Property AudPro() As Boolean
        Get
            Return _audPro.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudPro", True)
            If Not (_audPro.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audPro = "Y"
                Else
                    _audPro = String.Empty
                End If
                PropertyHasChanged("AudPro")
            End If
        End Set
    End Property

    Public Property AudPre() As Boolean
        Get
            Return _audPre.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudPre", True)
            If Not (_audPre.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audPre = "Y"
                Else
                    _audPre = String.Empty
                End If
                PropertyHasChanged("AudPre")
            End If
        End Set
    End Property

    Public Property AudIa() As Boolean
        Get
            Return _audIa.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudIa", True)
            If Not (_audIa.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audIa = "Y"
                Else
                    _audIa = String.Empty
                End If
                PropertyHasChanged("AudIa")
            End If
        End Set
    End Property

    Public Property AudMv() As Boolean
        Get
            Return _audMv.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudMv", True)
            If Not (_audMv.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audMv = "Y"
                Else
                    _audMv = String.Empty
                End If
                PropertyHasChanged("AudMv")
            End If
        End Set
    End Property

    Public Property AudMline() As Boolean
        Get
            Return _audMline.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudMline", True)
            If Not (_audMline.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audMline = "Y"
                Else
                    _audMline = String.Empty
                End If
                PropertyHasChanged("AudMline")
            End If
        End Set
    End Property

    Public Property AudMIline() As Boolean
        Get
            Return _audMIline.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudMIline", True)
            If Not (_audMIline.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audMIline = "Y"
                Else
                    _audMIline = String.Empty
                End If
                PropertyHasChanged("AudMIline")
            End If
        End Set
    End Property

    Public Property AudWBI() As Boolean
        Get
            Return _audWBI.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudWBI", True)
            If Not (_audWBI.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audWBI = "Y"
                Else
                    _audWBI = String.Empty
                End If
                PropertyHasChanged("AudWBI")
            End If
        End Set
    End Property

    Public Property AudBIV() As Boolean
        Get
            Return _audBIV.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudBIV", True)
            If Not (_audBIV.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audBIV = "Y"
                Else
                    _audBIV = String.Empty
                End If
                PropertyHasChanged("AudBIV")
            End If
        End Set
    End Property

    Public Property AudFCV() As Boolean
        Get
            Return _audFCV.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudFCV", True)
            If Not (_audFCV.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audFCV = "Y"
                Else
                    _audFCV = String.Empty
                End If
                PropertyHasChanged("AudFCV")
            End If
        End Set
    End Property

    Public Property AudFCA() As Boolean
        Get
            Return _audFCA.Equals("Y", StringComparison.OrdinalIgnoreCase)
        End Get
        Set(ByVal value As Boolean)
            CanWriteProperty("AudFCA", True)
            If Not (_audFCA.Trim().Equals("Y", StringComparison.OrdinalIgnoreCase) = value) Then
                If value Then
                    _audFCA = "Y"
                Else
                    _audFCA = String.Empty
                End If
                PropertyHasChanged("AudFCA")
            End If
        End Set
    End Property

    Protected Overrides Function GetIdValue() As Object
        Return String.Format("{0}_AUDIT_DEF", _DTB)
    End Function

    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements IComparable.CompareTo
        Dim d As String = IDObject.ToString
        Return 0
    End Function

#End Region
#Region " Common Biz Rules "

    Private Sub AddSharedCommonRules()

    End Sub


#End Region
#Region " Biz Rules "

    Protected Overrides Sub AddBusinessRules()
        AddSharedCommonRules()

        '' Code generation (CSLA) - DO NOT EDIT BELOW HERE ''
        Dim i As ClassField
        For Each i In ClassSchema(Of AUD)._fieldList
            If i.Required Then
                ValidationRules.AddRule(AddressOf Validation.CommonRules.StringRequired, i.FieldName, 0)
            End If
            If Not String.IsNullOrEmpty(i.RegexPattern) Then
                ValidationRules.AddRule(AddressOf Validation.CommonRules.RegExMatch, New Validation.CommonRules.RegExRuleArgs(i.FieldName, i.RegexPattern), 1)
            End If
        Next
        MyBase.AddBusinessRules()

    End Sub

#End Region
#Region " Factory Methods "

    Private Sub New()
        ' require use of factory methods
        _DTB = Context.velvatixContext.CurrentBECode()
    End Sub

    Public Shared Function BlankAUD() As AUD
        Return New AUD
    End Function

    Public Shared Function NewAUD() As AUD
        Return DataPortal.Create(Of AUD)(New Criteria())
    End Function

    Public Shared Function NewBO(ByVal ID As String) As AUD
        Return NewAUD()
    End Function

    Public Shared Function GetAUD() As AUD
        Return DataPortal.Fetch(Of AUD)(New Criteria())
    End Function

    Public Shared Function GetBO(ByVal ID As String) As AUD
        Return GetAUD()
    End Function


    Public Shared Sub DeleteAUD()
    End Sub

#End Region

#Region " Save Override "

    Public Overrides Function Save() As AUD
        If Not IsDirty Then Throw New Validation.ValidationException(ResStr("NOTDIRTY"))
        If Not IsSavable Then
            Throw New Validation.ValidationException( _
            String.Format(ResStr("INVALID"), ResStr("AUD")))
        End If
        ApplyEdit()
        AUDInfo.InvalidateCache()
        Return MyBase.Save()
    End Function

#End Region

#Region " Data Access "

    <Serializable()> _
    Private Class Criteria
        Public Sub New()
        End Sub
    End Class

    <RunLocal()> _
    Private Sub DataPortal_Create(ByVal criteria As Criteria)
        ValidationRules.CheckRules()
    End Sub

    Private Sub DataPortal_Fetch(ByVal criteria As Criteria)
        Using ctx As ContextManager(Of REF_DATADataContext) = _
            ContextManager(Of REF_DATADataContext).GetDataContext

            Dim info = From data In ctx.DataContext.velvatix_RFMSCs _
                Where data.VELVATIX_DB = _DTB AndAlso data.VELVATIX_TB = Me.ClassName _
                AndAlso data.KEY_FIELDS = _DTB
            For Each dataRow In info
                Dim cyteriaData$ = dataRow.PSM_DATA.TrimEnd()

                _audCa = ClassSchema(Of AUD).GetSubData("_audCa", cyteriaData).Trim()
                _audAr = ClassSchema(Of AUD).GetSubData("_audAr", cyteriaData).Trim()
                _audAa = ClassSchema(Of AUD).GetSubData("_audAa", cyteriaData).Trim()
                _audNd = ClassSchema(Of AUD).GetSubData("_audNd", cyteriaData).Trim()
                _audNc = ClassSchema(Of AUD).GetSubData("_audNc", cyteriaData).Trim()
                _audCn = ClassSchema(Of AUD).GetSubData("_audCn", cyteriaData).Trim()
                _audCv = ClassSchema(Of AUD).GetSubData("_audCv", cyteriaData).Trim()
                _audDc = ClassSchema(Of AUD).GetSubData("_audDc", cyteriaData).Trim()
                _audJd = ClassSchema(Of AUD).GetSubData("_audJd", cyteriaData).Trim()
                _audJp = ClassSchema(Of AUD).GetSubData("_audJp", cyteriaData).Trim()
                _audNa = ClassSchema(Of AUD).GetSubData("_audNa", cyteriaData).Trim()
                _audBk = ClassSchema(Of AUD).GetSubData("_audBk", cyteriaData).Trim()
                _audIr = ClassSchema(Of AUD).GetSubData("_audIr", cyteriaData).Trim()
                _audLo = ClassSchema(Of AUD).GetSubData("_audLo", cyteriaData).Trim()
                _audLoc = ClassSchema(Of AUD).GetSubData("_audLoc", cyteriaData).Trim()
                _audCl = ClassSchema(Of AUD).GetSubData("_audCl", cyteriaData).Trim()
                _audSn = ClassSchema(Of AUD).GetSubData("_audSn", cyteriaData).Trim()
                _audMd = ClassSchema(Of AUD).GetSubData("_audMd", cyteriaData).Trim()
                _audMp = ClassSchema(Of AUD).GetSubData("_audMp", cyteriaData).Trim()
                _audLd = ClassSchema(Of AUD).GetSubData("_audLd", cyteriaData).Trim()
                _audDb = ClassSchema(Of AUD).GetSubData("_audDb", cyteriaData).Trim()
                _audRd = ClassSchema(Of AUD).GetSubData("_audRd", cyteriaData).Trim()
                _audOd = ClassSchema(Of AUD).GetSubData("_audOd", cyteriaData).Trim()
                _audOg = ClassSchema(Of AUD).GetSubData("_audOg", cyteriaData).Trim()
                _audLq = ClassSchema(Of AUD).GetSubData("_audLq", cyteriaData).Trim()
                _audJline = ClassSchema(Of AUD).GetSubData("_audJline", cyteriaData).Trim()
                _audARLQ = ClassSchema(Of AUD).GetSubData("_audARLQ", cyteriaData).Trim()
                _audCtr = ClassSchema(Of AUD).GetSubData("_audCtr", cyteriaData).Trim()
                _audPro = ClassSchema(Of AUD).GetSubData("_audPro", cyteriaData).Trim()
                _audPre = ClassSchema(Of AUD).GetSubData("_audPre", cyteriaData).Trim()
                _audIa = ClassSchema(Of AUD).GetSubData("_audIa", cyteriaData).Trim()
                _audMv = ClassSchema(Of AUD).GetSubData("_audMv", cyteriaData).Trim()
                _audMIline = ClassSchema(Of AUD).GetSubData("_audMILine", cyteriaData).Trim()
                _audMline = ClassSchema(Of AUD).GetSubData("_audMline", cyteriaData).Trim()
                _audWBI = ClassSchema(Of AUD).GetSubData("_audWBI", cyteriaData).Trim()
                _audBIV = ClassSchema(Of AUD).GetSubData("_audBIV", cyteriaData).Trim()
                _audFCV = ClassSchema(Of AUD).GetSubData("_audFCV", cyteriaData).Trim()
                _audFCA = ClassSchema(Of AUD).GetSubData("_audFCA", cyteriaData).Trim()
                Exit For 'single item
            Next
        End Using

    End Sub

    Protected Overrides Sub DataPortal_Insert()
        Using ctx As ContextManager(Of REF_DATADataContext) = _
            ContextManager(Of REF_DATADataContext).GetDataContext

            Dim VELVATIX_DB = _DTB
            Dim CYTERIA_DATA$ = String.Empty

            ClassSchema(Of AUD).SetSubData("_audCa", _audCa, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audAr", _audAr, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audAa", _audAa, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audNd", _audNd, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audNc", _audNc, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audCn", _audCn, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audCv", _audCv, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audDc", _audDc, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audJd", _audJd, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audJp", _audJp, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audNa", _audNa, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audBk", _audBk, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audIr", _audIr, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audLo", _audLo, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audLoc", _audLoc, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audCl", _audCl, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audSn", _audSn, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audMd", _audMd, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audMp", _audMp, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audLd", _audLd, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audDb", _audDb, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audRd", _audRd, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audOd", _audOd, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audOg", _audOg, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audLq", _audLq, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audJline", _audJline, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audARLQ", _audARLQ, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audCtr", _audCtr, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audPro", _audPro, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audPre", _audPre, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audIa", _audIa, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audMv", _audMv, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audMIline", _audMIline, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audMline", _audMline, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audWBI", _audWBI, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audBIV", _audBIV, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audFCV", _audFCV, CYTERIA_DATA)
            ClassSchema(Of AUD).SetSubData("_audFCA", _audFCA, CYTERIA_DATA)
            ctx.DataContext.velvatix_RFMSC_InsertUpdate(_DTB, "AUD", VELVATIX_DB, String.Empty, Today.ToSunDate(), CYTERIA_DATA)
        End Using

    End Sub

    Protected Overrides Sub DataPortal_Update()
        DataPortal_Insert()
    End Sub

    Protected Overrides Sub DataPortal_DeleteSelf()
        DataPortal_Delete(New Criteria)
    End Sub

    Private Sub DataPortal_Delete(ByVal criteria As Criteria)
    End Sub

    Protected Overrides Sub DataPortal_OnDataPortalInvokeComplete( _
    ByVal e As Csla.DataPortalEventArgs)
        If ApplicationContext.ExecutionLocation = ApplicationContext.ExecutionLocations.Server Then
            AUDInfo.InvalidateCache()
        End If
    End Sub

#End Region
#Region " Exists Command "
    <Serializable()> _
    Private Class ExistsCommand
        Inherits CommandBase


        Public _DTB As String = String.Empty

        Public ReadOnly Property Exists() As Boolean
            Get
                Return mExists
            End Get
        End Property

        Private mExists As Boolean
        Public Sub New()
            _DTB = Context.velvatixContext.CurrentBECode()
        End Sub

        Protected Overrides Sub DataPortal_Execute()
            Using ctx As ContextManager(Of REF_DATADataContext) = _
                  ContextManager(Of REF_DATADataContext).GetDataContext
                Dim info = From row In ctx.DataContext.velvatix_RFMSCs _
                    Where row.VELVATIX_DB = _DTB AndAlso row.VELVATIX_TB = "AUD"
                mExists = info.Count > 0
            End Using
        End Sub
    End Class
    Public Shared Function Exists() As Boolean
        Dim cmd As New ExistsCommand
        cmd = DataPortal.Execute(cmd)
        Return cmd.Exists
    End Function

#End Region
#Region " IGenPartObject "

    Public Function CommandOf(ByVal shortcut As String) As String _
    Implements IGenPartObject.CommandOf
        Return velvatix.Helper.Action.CommandOf(shortcut)
    End Function

    Public Function getBOObject(ByVal id As String) As Object Implements IGenPartObject.getBO

        Return GetBO(id)

    End Function

    Public Function myCommands() As String() Implements IGenPartObject.myCommands

        Return New String() {
                             "Amend",
                             "Report",
                             "Excel", "|",
                             "ClearDown"
                             }

    End Function
    Public Function myFullName() As String Implements IGenPartObject.myFullName

        Return GetType(AUD).ToString

    End Function

    Public Function myName() As String Implements IGenPartObject.myName

        Return GetType(AUD).ToString.Leaf

    End Function
    Public Function myQueryList() As System.Collections.IList Implements IGenPartObject.myQueryList
        Return Nothing
    End Function

#End Region

End Class
