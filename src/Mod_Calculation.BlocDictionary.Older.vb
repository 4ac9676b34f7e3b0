' Adds a private string-to-string dictionary shared by the partial module's other parts.
Partial Module Mod_Calculation

    ''' <summary>
    ''' Starts empty, and keys compare case-sensitively.
    ''' </summary>
    Private Bloc As Dictionary(Of String, String) = New Dictionary(Of String, String)

End Module
