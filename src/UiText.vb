''' <summary>
''' Holds shared mail settings in public fields that any code can set or read.
''' </summary>
Public Module UiText
    Public MailTo As String
    Public MailFrom As String
    Public MailFooter As String
    Public MailSubject As String


End Module
