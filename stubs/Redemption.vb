' Stand-in for Redemption, the outside library whose Safe... objects read Outlook items without
' Outlook's security prompts; not to be had here. Each wrapper reads through to the Outlook
' stand-in's item that Item holds.
Namespace Redemption

    ''' <summary>What every Safe... wrapper shares: the Outlook item it reads through to.</summary>
    Public Class SafeItem
        Public Property Item As Object
    End Class

    Public Class SafeMailItem
        Inherits SafeItem

        Public ReadOnly Property Recipients() As Outlook.Recipients
            Get
                Return CType(Item, Outlook.MailItem).Recipients
            End Get
        End Property

        Public ReadOnly Property SenderName() As String
            Get
                Return CType(Item, Outlook.MailItem).SenderName
            End Get
        End Property

        Public Sub Send()
            CType(Item, Outlook.MailItem).Send()
        End Sub
    End Class

    Public Class SafeMailItemClass
        Inherits SafeMailItem
    End Class

    Public Class SafeAppointmentItem
        Inherits SafeItem
    End Class

    Public Class SafeAppointmentItemClass
        Inherits SafeAppointmentItem
    End Class

    Public Class SafeTaskItem
        Inherits SafeItem

        Public ReadOnly Property Owner() As String
            Get
                Return CType(Item, Outlook.TaskItem).Owner
            End Get
        End Property
    End Class

    Public Class SafeTaskItemClass
        Inherits SafeTaskItem
    End Class

    Public Class SafeContactItem
        Inherits SafeItem

        Public ReadOnly Property Email1Address() As String
            Get
                Return CType(Item, Outlook.ContactItem).Email1Address
            End Get
        End Property

        Public ReadOnly Property Email1AddressType() As String
            Get
                Return CType(Item, Outlook.ContactItem).Email1AddressType
            End Get
        End Property
    End Class

    Public Class SafeContactItemClass
        Inherits SafeContactItem
    End Class

    ''' <summary>The user of the session: the name of the account that runs it.</summary>
    Public Class SafeCurrentUser
        Public ReadOnly Property Name() As String
            Get
                Return Environment.UserName
            End Get
        End Property

        Public Sub Cleanup()
        End Sub
    End Class

    Public Class SafeCurrentUserClass
        Inherits SafeCurrentUser
    End Class

End Namespace
