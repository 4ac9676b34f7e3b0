' Holds a commercial material's name, company and website as three strings; one constructor starts
' them empty and the other copies another instance.
Option Explicit On

Public Class cls_CommercialMaterial

    Public Name As String 'Nom commercial
    Public Company As String 'Nom de la société
    Public CompanyWebsite As String 'Adresse du site de la société
    Public Sub New()
        Me.Name = String.Empty
        Me.Company = String.Empty
        Me.CompanyWebsite = String.Empty
    End Sub

    ''' <summary>
    ''' The fields are emptied first and then overwritten with the source's values.
    ''' </summary>
    Public Sub New(ByVal MyCommercialMaterial As cls_CommercialMaterial)
        Me.Name = String.Empty
        Me.Company = String.Empty
        Me.CompanyWebsite = String.Empty
        With MyCommercialMaterial
            Me.Name = .Name
            Me.Company = .Company
            Me.CompanyWebsite = .CompanyWebsite
        End With
    End Sub
End Class
