Imports velvatix.Helper
Imports Csla
Imports Csla.Data

Namespace LA

    ''' <summary>
    ''' Read-only summary of one analysis dimension (ND), one row of NDInfoList. Code is the
    ''' category, as in ND.
    ''' </summary>
    <Serializable()> _
    Public Class NDInfo
        Inherits ReadOnlyBase(Of NDInfo)
        Implements IInfo

#Region " Business Properties and Methods "
        ''' <summary>
        ''' Every field holds trimmed column text; in an instance made by EmptyNDInfo, all but
        ''' _category stay empty.
        ''' </summary>
        Private _category As String = String.Empty
        Private _subCategory As String = String.Empty
        Private _lookUp As String = String.Empty
        Private _description As String = String.Empty
        Private _shortDesc As String = String.Empty
        Private _nonValidated As String = String.Empty
        Private _amendable As String = String.Empty
        Private _inputRule As String = String.Empty
        Private _sample As String = String.Empty

        Public ReadOnly Property Category() As String
            Get
                Return _category
            End Get
        End Property

        Public ReadOnly Property SubCategory() As String
            Get
                Return _subCategory
            End Get
        End Property

        ''' <summary>
        ''' Returns the category, the same value as Category; SubCategory plays no part in the code.
        ''' </summary>
        Public ReadOnly Property Code() As String Implements IInfo.Code
            Get
                Return _category
            End Get
        End Property

        Public ReadOnly Property LookUp() As String Implements IInfo.LookUp
            Get
                Return _lookUp
            End Get
        End Property

        Public ReadOnly Property Description() As String Implements IInfo.Description
            Get
                Return _description
            End Get
        End Property

        Public ReadOnly Property ShortDesc() As String
            Get
                Return _shortDesc
            End Get
        End Property

        Public ReadOnly Property NonValidated() As Boolean
            Get
                ' Exact, case-sensitive test: only an uppercase Y counts, so y or empty gives
                ' False. Amendable follows the same rule.
                Return _nonValidated = "Y"
            End Get
        End Property

        Public ReadOnly Property Amendable() As Boolean
            Get
                Return _amendable = "Y"
            End Get
        End Property

        Public ReadOnly Property InputRule() As String
            Get
                Return _inputRule
            End Get
        End Property

        Public ReadOnly Property Sample() As String
            Get
                Return _sample
            End Get
        End Property

        Protected Overrides Function GetIdValue() As Object
            ' Category and subcategory together form the identity, so two rows that share a
            ' category but not a subcategory stay distinct. An EmptyNDInfo gives the category
            ' followed by a bare colon.
            Return String.Format("{0}:{1}", _category, _subCategory)
        End Function

#End Region

#Region " Factory Methods "

        ''' <summary>
        ''' Reads only the reader's current row; the caller advances the reader.
        ''' </summary>
        Friend Shared Function GetNDInfo(ByVal dr As SafeDataReader) As NDInfo
            Return New NDInfo(dr)
        End Function

        ''' <summary>
        ''' Builds a placeholder that carries only the category: every other text property is empty,
        ''' and NonValidated and Amendable are both False.
        ''' </summary>
        Friend Shared Function EmptyNDInfo(ByVal category As String) As NDInfo
            Dim info As New NDInfo()
            info._category = category
            Return info
        End Function

        Private Sub New()
            ' Require use of factory methods
        End Sub

        ''' <summary>
        ''' Reads the current row of NDInfoList's query. Records that only have the 30-character
        ''' input rule fall back to it, as ND does.
        ''' </summary>
        Private Sub New(ByVal dr As SafeDataReader)
            ' Every column is trimmed, so stored padding never reaches the properties.
            _category = dr.GetString("Category").Trim
            _subCategory = dr.GetString("SubCategory").Trim
            _lookUp = dr.GetString("LookUp").Trim
            _description = dr.GetString("Description").Trim
            _shortDesc = dr.GetString("ShortDesc").Trim
            _nonValidated = dr.GetString("NonValidated").Trim
            _amendable = dr.GetString("Amendable").Trim
            _inputRule = dr.GetString("InputRule").Trim
            ' OldInputRule is read only when InputRule is empty after trimming.
            If String.IsNullOrEmpty(_inputRule) Then _inputRule = dr.GetString("OldInputRule").Trim
            _sample = dr.GetString("Sample").Trim
        End Sub

#End Region

        ''' <summary>
        ''' An instance method that clears the whole shared list cache through NDInfoList, not just
        ''' this entry.
        ''' </summary>
        Public Sub InvalidateCache() Implements IInfo.InvalidateCache
            NDInfoList.InvalidateCache()
        End Sub

    End Class

End Namespace
