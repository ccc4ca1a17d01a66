''' <summary>
''' Carries one outgoing email: a recipients string, a subject, a body, a list of attachment file
''' paths and an untyped document row. The constructor starts Attachments as an empty list so
''' callers can add to it straight away. The sender loops over that list, splits Recipients on
''' semicolons and stamps CompleteDocRow.
''' </summary>
Public Class GenericEmailObject

    Private _recipients As String
    Private _subject As String
    Private _body As String
    Private _attachments As List(Of String)

    Property Recipients As String
        Get
            Return _recipients
        End Get
        Set(value As String)
            _recipients = value
        End Set
    End Property

    Property Subject As String
        Get
            Return _subject
        End Get
        Set(value As String)
            _subject = value
        End Set
    End Property

    Property Body As String
        Get
            Return _body
        End Get
        Set(value As String)
            _body = value
        End Set
    End Property

    Property Attachments As List(Of String)
        Get
            Return _attachments
        End Get
        Set(value As List(Of String))
            _attachments = value
        End Set
    End Property

    Property CompleteDocRow As Object

    Public Sub New()
        Attachments = New List(Of String)
    End Sub

End Class
