' Holds one read-only row of the category/code records that NC edits and exposes its values for
' lists and lookups through IInfo. Instances are built only through GetNCInfo, which reads a
' SafeDataReader's current row without advancing it, or through EmptyNCInfo. The identity
' "category:code" matches NC's, and CompareTo parses the same form to order entries by category
' and then code.
Imports velvatix.Helper
Imports Csla
Imports Csla.Data
Imports System.Text.RegularExpressions

Namespace LA
#Region " NCInfo class "

    <Serializable()> _
    Public Class NCInfo
        Inherits ReadOnlyBase(Of NCInfo)
        Implements IInfo


#Region " Business Properties and Methods "
        Private _category As String = String.Empty
        Private _code As String = String.Empty
        Private _lookup As String = String.Empty
        Private _name As String = String.Empty
        Private _prohbPost As String = String.Empty
        Private _data1 As String = String.Empty
        Private _budgetCheck As String = String.Empty
        Private _budgetStop As String = String.Empty

        Public ReadOnly Property Category() As String
            Get
                Return _category
            End Get
        End Property

        Public ReadOnly Property Code() As String Implements IInfo.Code
            Get

                Return _code

            End Get
        End Property


        Public ReadOnly Property LookUp() As String Implements IInfo.LookUp

            Get

                Return _lookup

            End Get

        End Property

        ''' <summary>
        ''' Name and Description both return the stored name converted by StrUtilities.VNI2UniCode;
        ''' the raw value is not exposed.
        ''' </summary>
        Public ReadOnly Property Name() As String
            Get
                Return StrUtilities.VNI2UniCode(_name)
            End Get

        End Property

        Public ReadOnly Property Description() As String Implements IInfo.Description
            Get
                Return StrUtilities.VNI2UniCode(_name)
            End Get
        End Property


        Public ReadOnly Property ProhbPost() As String
            Get
                Return _prohbPost
            End Get

        End Property

        ''' <summary>
        ''' Trims and upper-cases before comparing, so "y" or " Y" gives 1, while BudgetStop
        ''' compares with exactly "Y".
        ''' </summary>
        Public ReadOnly Property Status() As Byte
            Get
                If _prohbPost.Trim.ToUpper = "Y" Then
                    Return 1
                Else
                    Return 0
                End If
            End Get
        End Property

        Public ReadOnly Property BudgetCheck() As String
            Get
                Return _budgetCheck
            End Get
        End Property

        Public ReadOnly Property BudgetStop() As Boolean
            Get
                ' Throws when the current user may not read BudgetStop.
                CanReadProperty("BudgetStop", True)

                Return _budgetStop = "Y"
            End Get
        End Property

        Public ReadOnly Property DataAccessGroup() As String
            Get
                Return _data1
            End Get
        End Property

        ''' <summary>
        ''' Builds the same "category:code" form that NC.GetIdValue returns.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object

            Return _category + ":" + _code

        End Function

        ''' <summary>
        ''' ID must be a string in "category:code" form, and a missing code part compares as empty.
        ''' Strings are compared in VB order, not as numbers: for this "A:2" against "A:10" the
        ''' categories are equal, and "2" sorts after "10", so the result is 1.
        ''' </summary>
        Public Function CompareTo(ByVal ID As Object) As Integer

            Dim category As String = Regex.Match(CType(ID, String), "(?<=[\:])[^\:]*|^[^\:]*").ToString
            Dim code As String = Regex.Match(CType(ID, String), "(?<=[\:])[^\:]*|^[^\:]*").NextMatch.ToString
            If _category < category Then
                Return -1
            ElseIf _category > category Then
                Return 1
            Else
                If _code < code Then
                    Return -1
                ElseIf _code > code Then
                    Return 1
                Else
                    Return 0
                End If
            End If
        End Function


#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' Reads the reader's current row without calling Read, so the caller must position the
        ''' reader first.
        ''' </summary>
        Friend Shared Function GetNCInfo(ByVal dr As SafeDataReader) As NCInfo

            Return New NCInfo(dr)

        End Function

        Friend Shared Function EmptyNCInfo() As NCInfo
            Return New NCInfo()
        End Function

        ''' <summary>
        ''' Being private, it forces construction through GetNCInfo or EmptyNCInfo.
        ''' </summary>
        Private Sub New()
            ' Require use of factory methods

        End Sub

        Private Sub New(ByVal dr As SafeDataReader)

            Fetch(dr)
        End Sub
        Private Sub Fetch(ByVal dr As SafeDataReader)
            ' Value properties
            FetchObject(dr)
            ' Child collections
            FetchChildren(dr)
        End Sub
        Private Sub FetchObject(ByVal dr As SafeDataReader)

            ' Values are trimmed the same way as in NC.FetchObject, so both classes see the same
            ' codes.
            _category = dr.GetString("CATEGORY").Trim
            _code = dr.GetString("CODE").Trim
            _lookup = dr.GetString("LOOKUP").Trim
            _name = dr.GetString("NAME").Trim
            _prohbPost = dr.GetString("PROHB_POST").Trim
            _budgetCheck = dr.GetString("BUDGET_CHECK").Trim
            _budgetStop = dr.GetString("BUDGET_STOP").Trim
            _data1 = dr.GetString("DATA_1").Trim

        End Sub
        Private Sub FetchChildren(ByVal dr As SafeDataReader)

        End Sub

#End Region

#Region " CacheInvalidation "

        ''' <summary>
        ''' Clears NCInfoList's cache rather than anything held by this instance.
        ''' </summary>
        Public Sub InvalidateCache() Implements IInfo.InvalidateCache
            NCInfoList.InvalidateCache()
        End Sub

#End Region

    End Class

#End Region

End Namespace
