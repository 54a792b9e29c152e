''' <summary>
''' Declares the message form class, with no members or behavior here.
''' </summary>
Public Class Message_Form

End Class
