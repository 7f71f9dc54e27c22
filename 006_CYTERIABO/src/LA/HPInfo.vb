' Read-only journal summary row loaded from a SafeDataReader: period, journal number, line count,
' debit and credit totals, type, source, reference, posting date, and the in-use flag with its
' holding operator. It also implements ILockable as a hold stored on the journal's rows in a
' ledger table whose name is built from the current ledger and BE code. isLocked judges a hold by
' another user from the flag and holder held in memory. LockMe checks and claims the hold in the
' database inside one transaction and then records the holder locally. IInfo maps the journal
' number, type and source to Code, LookUp and Description.
Option Strict Off

Imports System.Data.SqlClient
Imports Csla
Imports Csla.Data
Imports System.Xml.Linq
Imports velvatix.BO


Namespace LA
    <Serializable()> _
    Partial Public Class HPInfo
        Inherits ReadOnlyBase(Of HPInfo)
        Implements velvatix.Helper.IInfo, ILockable
#Region " Business Methods "
        Private _period As New velvatix.Helper.SmartPeriod
        Private _jrnalNo As Integer
        Private _lines As Integer
        Private _debit As velvatix.Helper.SmartFloat
        Private _credit As velvatix.Helper.SmartFloat
        Private _jrnalType As String = String.Empty                                    'DESCR
        Private _jrnalSrce As String = String.Empty                                    'DESCR
        Private _postingDate As velvatix.Helper.SmartDate
        Private _treference As String = String.Empty                                    'DESCR
        Private _inUseFlag As String = String.Empty
        Private _holdOpId As String = String.Empty
        Private _key As Guid                                            'A 'key'

        Public ReadOnly Property Period() As String
            Get
                Return _period.Text
            End Get
        End Property

        Public ReadOnly Property Treference() As String
            Get
                Return _treference
            End Get
        End Property

        ''' <summary>
        ''' JrnalNo and Lines are both flagged as key fields, not identity fields, for data-bound
        ''' designers.
        ''' </summary>
        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property JrnalNo() As Integer
            Get
                Return _jrnalNo
            End Get
        End Property

        Public ReadOnly Property Code() As String Implements velvatix.Helper.IInfo.Code
            Get
                Return _jrnalNo.ToString
            End Get
        End Property

        <System.ComponentModel.DataObjectField(True, False)> _
        Public ReadOnly Property Lines() As Integer
            Get
                Return _lines
            End Get
        End Property

        Public ReadOnly Property Debit() As String
            Get
                Return _debit.Text
            End Get
        End Property

        Public ReadOnly Property Credit() As String
            Get
                Return _credit.Text
            End Get
        End Property

        Public ReadOnly Property LookUp() As String Implements velvatix.Helper.IInfo.LookUp
            Get
                Return _jrnalType
            End Get
        End Property

        Public ReadOnly Property Description() As String Implements velvatix.Helper.IInfo.Description
            Get
                Return _jrnalSrce
            End Get
        End Property

        Public ReadOnly Property PostingDate() As String
            Get
                Return _postingDate.Text
            End Get
        End Property

        ''' <summary>
        ''' The test ignores case, so a lower-case 'y' also counts as in use.
        ''' </summary>
        Public ReadOnly Property InUseFlag() As Boolean
            Get
                Return _inUseFlag.Equals("Y", StringComparison.OrdinalIgnoreCase)
            End Get
        End Property

        Public ReadOnly Property HoldOpId() As String
            Get
                Return _holdOpId
            End Get
        End Property

        ''' <summary>
        ''' CSLA identity is the journal number alone.
        ''' </summary>
        Protected Overrides Function GetIdValue() As Object
            Return _jrnalNo
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return _key.GetHashCode()
        End Function

        Public Sub InvalidateCache() Implements velvatix.Helper.IInfo.InvalidateCache
            HPInfoList.InvalidateCache()
        End Sub

#End Region

#Region " Factory Methods "

        Friend Shared Function GetHPInfo(ByVal dr As SafeDataReader) As HPInfo
            Return New HPInfo(dr)
        End Function

        Private Sub New(ByVal dr As SafeDataReader)
            Fetch(dr)
        End Sub
#End Region

#Region " Data Access & Object Fill "

        Private Sub Fetch(ByVal dr As SafeDataReader)
            FetchObject(dr)

        End Sub

        ''' <summary>
        ''' SafeDataReader returns empty strings and zeros for database nulls, so the Trim calls
        ''' never meet Nothing. The reference keeps its leading blanks because only its end is
        ''' trimmed.
        ''' </summary>
        Private Sub FetchObject(ByVal dr As SafeDataReader)
            _period.Text = dr.GetInt32("PERIOD")
            _jrnalNo = dr.GetInt32("JRNAL_NO")
            _lines = dr.GetInt32("LINES")
            _credit.Float = dr.GetDecimal("CREDIT")
            _debit.Float = dr.GetDecimal("DEBIT")
            _jrnalType = dr.GetString("JRNAL_TYPE").Trim
            _jrnalSrce = dr.GetString("JRNAL_SRCE").Trim
            _treference = dr.GetString("TREFERENCE").TrimEnd()
            _postingDate.Text = dr.GetInt32("POSTING_DATE")
            _inUseFlag = dr.GetString("IN_USE_FLAG").Trim
            _holdOpId = dr.GetString("HOLD_OP_ID").Trim
        End Sub

#End Region

#Region "Lockable"

        Public Function isLocked() As Boolean Implements ILockable.isLocked
            ' True only when the flag is Y and the holder differs from the current user, with both
            ' compared ignoring case; every other case falls out of the Select and returns the
            ' default False. The state checked is what was loaded or last set by LockMe, not a
            ' fresh read from the database.
            Select Case _inUseFlag.Equals("Y", StringComparison.OrdinalIgnoreCase) AndAlso Not isLockedBy.Equals(velvatix.Helper.Context.velvatixContext.CurrentUserCode, StringComparison.OrdinalIgnoreCase)
                Case True
                    Return True
            End Select
        End Function

        Public Function isLockedBy() As String Implements ILockable.isLockedBy
            Return _holdOpId
        End Function

        ''' <summary>
        ''' No message text is supplied for a locked journal.
        ''' </summary>
        Public Function LockingMessage() As String Implements ILockable.LockingMessage
            Return String.Empty
        End Function

        Public Function isLockedsomeWhereInFamily() As Boolean Implements ILockable.isLockedsomeWhereInFamily
            Return isLocked()
        End Function

        Public Function LockMe() As Boolean Implements ILockable.LockMe
            ' A journal already held by this user in memory returns at once, with no database
            ' call. This test is case-sensitive, unlike isLocked.
            Select Case _holdOpId = velvatix.Helper.Context.velvatixContext.CurrentUserCode() AndAlso _inUseFlag = "Y"
                Case True
                    Return True
            End Select


            ' Example: ledger 'AXA' and BE code 'BE1' give table 'SALXLFLDGBE1', because every
            ' capital A in the ledger becomes L.
            Dim SAML_table As String = String.Format("SA{0}FLDG{1}", velvatix.Helper.Context.velvatixContext.CurrentLDG.Replace("A", "L"), velvatix.Helper.Context.velvatixContext.CurrentBECode)
            _inUseFlag = "Y"
            Dim _Script As XElement
            Dim Script As String
            ' &lt;&gt; is the SQL <> operator inside the XML literal. Quotes in the user code are
            ' doubled so the SQL string literal stays intact.
            ' The count and the write run in one transaction holding update locks on the journal
            ' rows, so a second caller waits and then sees this hold.
            _Script = <Script>
                          SET NOCOUNT ON
                          BEGIN TRAN
                          DECLARE @held INT
                          SELECT @held = COUNT(CASE WHEN [IN_USE_FLAG] = 'Y' AND [HOLD_OP_ID] &lt;&gt; '<%= velvatix.Helper.Context.velvatixContext.CurrentUserCode().Replace("'", "''") %>' THEN 1 END) FROM  <%= SAML_table %> WITH (UPDLOCK, HOLDLOCK) WHERE [JRNAL_NO] = <%= _jrnalNo %>
                          IF @held = 0 UPDATE  <%= SAML_table %> SET [IN_USE_FLAG] = 'Y',  HOLD_OP_ID = '<%= velvatix.Helper.Context.velvatixContext.CurrentUserCode().Replace("'", "''") %>' WHERE [JRNAL_NO] = <%= _jrnalNo %>
                          COMMIT TRAN
                          SELECT @held
                           </Script>
            ' Value flattens the literal to text, so the embedded user code, table name and
            ' journal number become plain SQL.
            Script = _Script.Value
            ' The script returns how many of the journal's rows another user holds; any nonzero
            ' count means the hold was not taken and no row was written.
            If SQLCommander.GetScalarInteger(Script, "") > 0 Then Return False 'locked

            ' Recording the holder lets isLocked and the shortcut at the top of LockMe treat this
            ' user as the owner.
            _holdOpId = velvatix.Helper.Context.velvatixContext.CurrentUserCode()
            _Script = <Script>
                          UPDATE  <%= SAML_table %> SET [IN_USE_FLAG] = 'Y',  HOLD_OP_ID = '<%= _holdOpId.Replace("'", "''") %>' WHERE [JRNAL_NO] = <%= _jrnalNo %>
                      </Script>
            Script = _Script.Value
            SQLCommander.RunInsertUpdate(Script, "")
            Return True
        End Function

        ''' <summary>
        ''' Delegates to LockMe, which holds every row of the journal through its number.
        ''' </summary>
        Public Function LockMyFamily() As Boolean Implements ILockable.LockMyFamily
            Return LockMe()
        End Function

#End Region


    End Class
End Namespace
