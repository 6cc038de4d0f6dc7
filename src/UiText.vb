Public Module UiText
    Public PrimaryText As String
    Public SecondaryText As String
    Public FooterText As String
    Public HeaderText As String


End Module
