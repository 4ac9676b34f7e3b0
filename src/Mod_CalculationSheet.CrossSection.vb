Partial Module Mod_CalculationSheet

#Region "Variables"
#End Region

    Private Sub EditionCrossSection(ByVal MyMember As cls_Member, ByVal MySection As cls_Section)

        Dim Libs As New Generic.Dictionary(Of String, String)
        ' Labels come from the "#NDCSECTION" block of the language file; CreationBloc fills Libs
        ' with them, so a key missing from that block makes the Libs(...) lookups below throw.
        Dim LinesOfFile As New cls_LinesOfFile(Mod_Tools.GetLanguageNDCFileName(), "#NDCSECTION")

        LinesOfFile.CreationBloc(Libs)

        AddTitre(2, Libs("SECTION"))
        AddLigneNDC(TABW2 & Libs("PROFILE") & " :\T25" & MySection.Etiquette)
        With MySection
            ' Grade and norm appear in the header only for steels not flagged as user-defined; the
            ' mechanical block below always shows the grade.
            If .AcierNew.lUser = False Then
                AddLigneNDC(TABW2 & Libs("GRADE") & " :\T25" & .AcierNew.Nuance & " - " & .AcierNew.Qualite)
                AddLigneNDC(TABW2 & Libs("NORM") & " :\T25" & .AcierNew.Reduction)
            End If
        End With
        Call SauteLigne()
        AddImageNdC("SECTION", 33.0!, 25.0!, True, Libs("SECTION"), String.Empty)
        AddTitre(3, Libs("PROPERTIES") & " :")

        ' GetStringInUnit formats by indDimensionUnit, so it is forced to 1 to make the values
        ' match the hard-coded cm, cm² and cm⁴ labels; the previous index is kept in
        ' OldindDimensionUnit.
        OldindDimensionUnit = indDimensionUnit
        indDimensionUnit = 1

        ' Mass per metre is RHOACIER times the section area, printed with three decimals.
        AddLigneNDC("\T20 A\T25 = " & Mod_Tools.GetStringInUnit(MySection.Area, Mod_Declarations.Enum_TypeOfVariable.Surface, False) & " cm\+2\=\T60 m\T65 = " & Format(RHOACIER * MySection.Area(), "0.000") & " kg/m")
        ' Avz depends on the member's Eta factor, so the same section can show different shear
        ' areas on different members.
        AddLigneNDC("\T20 A\-v,y\=\T25 = " & Mod_Tools.GetStringInUnit(MySection.Avy, Mod_Declarations.Enum_TypeOfVariable.Surface, False) & " cm\+2\=\T60 A\-v,z\=\T65 = " & Mod_Tools.GetStringInUnit(MySection.Avz(MyMember.ECFactors.Eta), Mod_Declarations.Enum_TypeOfVariable.Surface, False) & " cm\+2\=")
        AddLigneNDC("\T20 I\-y\=\T25 = " & Mod_Tools.GetStringInUnit(MySection.Iyy, Mod_Declarations.Enum_TypeOfVariable.InertiaCM4, False) & " cm\+4\=\T60 I\-z\=\T65 = " & Mod_Tools.GetStringInUnit(MySection.Izz, Mod_Declarations.Enum_TypeOfVariable.InertiaCM4, False) & " cm\+4\=")
        AddLigneNDC("\T20 W\-el,y\=\T25 = " & Mod_Tools.GetStringInUnit(MySection.Wely, Mod_Declarations.Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=\T60 W\-el,z\=\T65 = " & Mod_Tools.GetStringInUnit(MySection.Welz, Mod_Declarations.Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
        AddLigneNDC("\T20 W\-pl,y\=\T25 = " & Mod_Tools.GetStringInUnit(MySection.Wply, Mod_Declarations.Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=\T60 W\-pl,z\=\T65 = " & Mod_Tools.GetStringInUnit(MySection.Wplz, Mod_Declarations.Enum_TypeOfVariable.InertiaModulusCM3, False) & " cm\+3\=")
        AddLigneNDC("\T20 I\-t\=\T25 = " & Mod_Tools.GetStringInUnit(MySection.It, Mod_Declarations.Enum_TypeOfVariable.InertiaCM4, False) & " cm\+4\=")
        AddLigneNDC("\T20 I\-w\=\T25 = " & Mod_Tools.GetStringInUnit(MySection.Iw, Mod_Declarations.Enum_TypeOfVariable.InertiaCM6, False) & " cm\+6\=")

        AddTitre(3, Libs("MECHANICAL") & " :")

        With MySection
            AddLigneNDC(TABW2 & Libs("GRADE") & " :\T40" & .AcierNew.Nuance & " - " & .AcierNew.Qualite)
            Select Case .TypeOfProfile
                Case enu_TypeOfProfile.Rolled_Catalogue, enu_TypeOfProfile.Welded_Catalogue, enu_TypeOfProfile.Welded_Dimensions
                    ' Builds one comparable number from the version parts, e.g. 2.1.3 gives 2 +
                    ' 0.1 + 0.03 = 2.13.
                    Dim ver As Double = VersionMEMBER.Principal + VersionMEMBER.Secondaire / 10 + VersionMEMBER.Revision / 100
                    ' From version VERSIONS(43) on, standard 20 takes the last NormeStd entry;
                    ' otherwise iStandard is treated as 1-based.
                    If ver >= VERSIONS(43) AndAlso .AcierNew.iStandard = 20 Then
                        AddLigneNDC(TABW2 & Libs("NORM") & " :\T40" & NewSteelBase.NormeStd(NewSteelBase.NormeStd.Count - 1))
                    Else
                        AddLigneNDC(TABW2 & Libs("NORM") & " :\T40" & NewSteelBase.NormeStd(.AcierNew.iStandard - 1))
                    End If
                    ' Flange and web yield strengths depend on their thicknesses Tf and Tw;
                    ' dividing by 1000 gives MPa, rounded to a whole number, e.g. 355000 prints
                    ' "355".
                    AddLigneNDC(TABW2 & Libs("FLANGE") & " :\T40" & "f\-y\= = " & Format(.AcierNew.LimiteFy(.Tf) / 1000, "0") & " MPa")
                    AddLigneNDC(TABW2 & Libs("WEB") & " :\T40" & "f\-y\= = " & Format(.AcierNew.LimiteFy(.Tw) / 1000, "0") & " MPa")
                Case Else
                    ' Other profile types read the norm from HSSteelBase and print no separate
                    ' flange and web strengths.
                    AddLigneNDC(TABW2 & Libs("NORM") & " :\T40" & Mod_Declarations.HSSteelBase.NormeStd(.AcierNew.iStandard - 1))
            End Select

            AddLigneNDC(TABW2 & Libs("SECTION") & " :\T40" & "f\-y\= = " & Format(.LimiteFy() / 1000, "0") & " MPa")
            ' 235000 is in the same unit as LimiteFy, i.e. 235 MPa; for fy = 355000 this gives
            ' sqrt(0.662) ≈ 0.81.
            Dim se As Double = Math.Sqrt(235000 / .LimiteFy())
            AddLigneNDC("\T40\Se\s = " & Format(se, "0.00"))
        End With

    End Sub

End Module
