' Read-only snapshot of one psmMSG row, built only through the Friend factories. It mirrors MSG's
' fields, but nothing can change them after construction, and it exposes the status as MSGStatus
' rather than Integer. It also offers Code, LookUp and Description aliases and a sort order by
' send date, and SendData issues a direct SQL update against its row.
Imports Csla
Imports velvatix.Helper

<Serializable()> _
Public Class MSGInfo
    Inherits Csla.ReadOnlyBase(Of MSGInfo)
    Implements IComparable

#Region " Properties "

    Public ReadOnly Property MsgId() As Guid

        Get
            Return _msgId
        End Get
    End Property

    Private _msgId As Guid

    Public ReadOnly Property Sender() As String

        Get
            Return _sender
        End Get
    End Property

    Private _sender As String = String.Empty

    Public ReadOnly Property Receipient() As String

        Get
            Return _receipient
        End Get
    End Property

    Private _receipient As String = String.Empty

    Public ReadOnly Property SendDate() As String

        Get
            Return _sendDate.Text
        End Get
    End Property

    Private _sendDate As velvatix.Helper.SmartDate

    Public ReadOnly Property ResponseDate() As String

        Get
            Return _responseDate.Text
        End Get
    End Property

    Private _responseDate As velvatix.Helper.SmartDate

    Public ReadOnly Property Title() As String

        Get
            Return _title
        End Get
    End Property

    Private _title As String = String.Empty

    Public ReadOnly Property Message() As String

        Get
            Return _message
        End Get
    End Property

    Private _message As String = String.Empty

    Public ReadOnly Property Response() As String

        Get
            Return _response
        End Get
    End Property

    Private _response As String = String.Empty

    Public ReadOnly Property Attachment() As String

        Get
            Return _attachment
        End Get
    End Property

    Private _attachment As String = String.Empty

    Public ReadOnly Property MsgType() As String

        Get
            Return _msgType
        End Get
    End Property

    Private _msgType As String = String.Empty

    Public ReadOnly Property HasAttachment() As Boolean
        Get
            Return Not String.IsNullOrEmpty(_attachment)
        End Get
    End Property
    Public ReadOnly Property Status() As MSGStatus

        Get
            Return _status
        End Get
    End Property

    Private _status As MSGStatus

#End Region

#Region " IDataErrorInfo "

    Protected Overrides Function GetIdValue() As Object
        Return _msgId
    End Function

#End Region

#Region " Sort "
    Public Function CompareTo(ByVal IDObject As Object) As Integer Implements System.IComparable.CompareTo

        Dim ID As String = IDObject.ToString
        ' Accepts another MSGInfo, whose send date is used, or any other object, whose string form
        ' is used. Either way the comparison is on the ToSunDate string, so the order follows the
        ' text order of that form.
        If TypeOf IDObject Is MSGInfo Then ID = DirectCast(IDObject, MSGInfo)._sendDate.ToSunDate.ToString

        If Me._sendDate.ToSunDate.ToString < ID Then Return -1
        If Me._sendDate.ToSunDate.ToString > ID Then Return 1
        Return 0

    End Function

#End Region

#Region " ISMARTTBO "

    ''' <summary>
    ''' Code, LookUp and Description return sender, recipient and title for callers that treat
    ''' objects generically.
    ''' </summary>
    Public ReadOnly Property Code() As String
        Get
            Return Me._sender
        End Get
    End Property

    Public ReadOnly Property LookUp() As String
        Get
            Return Me._receipient
        End Get
    End Property

    Public ReadOnly Property Description() As String
        Get
            Return Me._title
        End Get
    End Property

#End Region

    Public Function SendData() As Integer
        ' Builds the UPDATE with a VB XML literal, embedding the Guid's string form in the WHERE
        ' clause. STATUS is set to its own value, so the stored data stays the same, and the
        ' return value is whatever RunInsertUpdate reports.
        Dim SQLScript As String = <script>
UPDATE    psmMSG
SET   STATUS = STATUS
WHERE MSG_ID = '<%= Me._msgId.ToString %>'
                      </script>.Value
        Return velvatix.BO.SQLCommander.RunInsertUpdate(SQLScript, "")
    End Function

#Region " Factory Methods "

    Friend Shared Function GetMSGInfo(ByVal dr As psmMSG) As MSGInfo

        Return New MSGInfo(dr)

    End Function
    Friend Shared Function EmptyMSGInfo() As MSGInfo

        Dim result As New MSGInfo()
        With result
            ' Assigning Nothing to a Guid gives the default Guid, so the placeholder has that key
            ' and empty strings.
            ._msgId = Nothing
        End With
        Return result

    End Function

    Private Sub New(ByVal _MSG As psmMSG)

        'Data ReadOnly information from a data source.
        With _MSG

            _msgId = .MSG_ID
            _sender = .SENDER.Trim
            _receipient = .RECEIPIENT.Trim
            _sendDate.Text = .SEND_DATE
            _responseDate.Text = .RESPONSE_DATE
            _title = .TITLE.Trim
            _message = .MESSAGE.Trim
            _response = .RESPONSE.Trim
            _attachment = .ATTACHMENT.Trim
            _msgType = .MSG_TYPE.Trim
            ' STATUS is cast to MSGStatus; a number with no matching member is still kept as it
            ' is.
            _status = CType(.STATUS, MSGStatus)
        End With

    End Sub

    ''' <summary>
    ''' Used only by EmptyMSGInfo, leaving every field at its initial value.
    ''' </summary>
    Private Sub New()
    End Sub

#End Region

End Class
