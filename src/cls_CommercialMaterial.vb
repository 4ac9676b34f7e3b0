Public Class cls_CommercialMaterial

    ''' <summary>
    ''' The fields start as empty strings, not Nothing.
    ''' </summary>
    Public Name As String = String.Empty
    Public Company As String = String.Empty
    Public CompanyWebsite As String = String.Empty

    Public Sub New()

    End Sub

    ''' <summary>
    ''' Copies each field from the source, which must not be Nothing.
    ''' </summary>
    Public Sub New(ByVal MyCommercialMaterial As cls_CommercialMaterial)
        With MyCommercialMaterial
            Name = .Name
            Company = .Company
            CompanyWebsite = .CompanyWebsite
        End With

    End Sub
End Class
