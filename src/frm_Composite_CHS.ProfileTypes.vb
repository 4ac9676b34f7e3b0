Imports Elnevik_Analys2D_A3C.clsSection
Partial Public Class frm_Composite_CHS
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code"
#End Region

    ''' <summary>
    ''' Or and And evaluate every operand, so indMemberEnCours must index a valid entry of
    ''' tabMembers whenever any of these checks runs. All of them read the section kind from
    ''' CHS_Exterior.TypeOfProfile.
    ''' </summary>
    Private Function IsCHS()
        ' Circular sections have no edition check, unlike SHS and RHS. A catalogue CHS is always
        ' offered, and one entered by dimensions only in expert mode.
        Return (tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.CHS_Catalogue Or (tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.CHS_Dimensions And InformationMEMBER.lExpertMode = True))
    End Function
    Private Function IsSHS()
        ' A catalogue SHS needs the ELNEVIK edition or expert mode. An SHS entered by dimensions
        ' always needs expert mode, whatever the edition.
        Return ((GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Or InformationMEMBER.lExpertMode = True) And _
                     (tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.SHS_Catalogue Or (tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.SHS_Dimensions And InformationMEMBER.lExpertMode = True)))
    End Function
    Private Function IsRHS()
        ' Uses the same gate as IsSHS, so an RHS catalogue profile is rejected outside the ELNEVIK
        ' edition unless expert mode is on.
        Return ((GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Or InformationMEMBER.lExpertMode = True) And _
        (tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.RHS_Catalogue Or (tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.RHS_Dimensions And InformationMEMBER.lExpertMode = True)))
    End Function
    Private Function IsProfileI()
        ' There is no edition or expert check here, so a welded section entered by dimensions is
        ' accepted in any mode, unlike the hollow sections.
        Return (tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.Rolled_Catalogue Or _
                    tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.Welded_Catalogue Or _
                    tabMembers(indMemberEnCours).CompositeSection.CHS_Exterior.TypeOfProfile = enu_TypeOfProfile.Welded_Dimensions)
    End Function

    ''' <summary>
    ''' Holds the same edition-or-expert condition that opens IsSHS and IsRHS.
    ''' </summary>
    Private Function IsycomprisPRS()
        Return (GarledorOuELNEVIK = Enum_Version_ELNEVIK_PriroNor.ELNEVIK Or InformationMEMBER.lExpertMode = True)
    End Function

End Class
