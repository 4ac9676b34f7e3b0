' Provides the shared services of the program: checking numeric text against optional bounds and
' reporting the result, formatting values in the current display units, and reading and writing
' its settings file, its two section catalogues and its fire-protection material database.
' ValideSaisieTextBox is the common validator: the error-display routines turn its codes into
' messages, and Read_INIFile and InitialiseProtectionMaterial use it to parse file fields and fall
' back to defaults. GetStringInUnit and GetFormatSignificatif render bounds and values using the
' unit indexes that Read_INIFile sets. Each writer emits the layout its matching reader parses, so
' the two must change together. AutoGenerate builds the ULS, SLS and fire load combinations for
' the current member from its load cases and partial factors.
Imports System.IO
Imports System.Math

Module Mod_Tools

#Region "Limite nom fichier"


    ''' <summary>
    ''' Builds Installation\CommonName_XX.LNG, where XX is the two characters just after the last
    ''' underscore of Langue, upper-cased. For example, Langue "abc_fr" gives CommonName_FR.LNG. If
    ''' Langue has no underscore, LastIndexOf returns -1, so the start index is 0 and the first two
    ''' characters are used. Read_INIFile calls this only after it has replaced Langue with an entry
    ''' of tabLangue.
    ''' </summary>
    Function GetLanguageFileName() As String
        Return DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & "_" & InformationMEMBER.Langue.Substring(InformationMEMBER.Langue.LastIndexOf("_") + 1, 2).ToUpper & ".LNG"
    End Function
    ''' <summary>
    ''' Same rule as GetLanguageFileName, applied to LangueNDC with an "_NDC_" infix. For example,
    ''' LangueNDC "x_de" gives CommonName_NDC_DE.LNG in the installation directory.
    ''' </summary>
    Function GetLanguageNDCFileName() As String
        Return DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & "_NDC_" & InformationMEMBER.LangueNDC.Substring(InformationMEMBER.LangueNDC.LastIndexOf("_") + 1, 2).ToUpper & ".LNG"
    End Function
    ''' <summary>
    ''' Same rule again, applied to LangueHelp, with an "_Help_" infix and a .chm extension instead
    ''' of .LNG.
    ''' </summary>
    Function GetHelpFileName() As String
        Return DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & "_Help_" & InformationMEMBER.LangueHelp.Substring(InformationMEMBER.LangueHelp.LastIndexOf("_") + 1, 2).ToUpper & ".chm"
    End Function

#End Region

#Region "GestionErreurTextBox"

    ''' <summary>
    ''' The return value is set to the next error code before each test, so every Exit Function
    ''' returns the code of the test that just failed, and only a run to the end returns 0. Callers
    ''' pass fields of other numeric types (Short, enums, properties) as ValNum. VB converts the
    ''' Double back to that type and writes it back on return, so the caller's variable changes even
    ''' when a bound test fails.
    ''' </summary>
    Function ValideSaisieTextBox(ByRef txtSaisie As String _
                                 , ByVal lMin As Boolean, ByVal lEqualMin As Boolean, ByVal ValMin As Double _
                                 , ByVal lMax As Boolean, ByVal lEqualMax As Boolean, ByVal ValMax As Double _
                                 , ByVal lInteger As Boolean _
                                 , ByRef ValNum As Double) As Integer
        ' Normalising first lets both "2.5" and "2,5" pass IsNumeric on either system. Only the
        ' first separator character is swapped.
        Dim strMySource As String = RealNumberFormat(txtSaisie)
        ' valide (=0) ou erreur (<0) : -1 VIDE, -2 NUM, -3 MIN, -4 MAX, -5 ENTIER
        ValideSaisieTextBox = -1
        If strMySource = String.Empty Then Exit Function
        ValideSaisieTextBox = -2
        If Not IsNumeric(strMySource) Then Exit Function
        ' ValNum is filled before the bound tests. An input of "7" with an inclusive maximum of 5
        ' therefore returns -4 with ValNum already set to 7. Read_INIFile relies on overwriting
        ' such a value with its default afterwards.
        ValNum = CDbl(strMySource)
        ValideSaisieTextBox = -3
        ' With lEqualMin the bound itself is accepted (ValNum >= ValMin). Otherwise the value must
        ' be strictly above it. For example, with ValMin 0, "0" passes only when lEqualMin is True
        ' and returns -3 otherwise.
        If lMin Then
            If lEqualMin Then
                If ValNum < ValMin Then Exit Function
            Else
                If ValNum <= ValMin Then Exit Function
            End If
        End If
        ValideSaisieTextBox = -4
        ' The mirror of the minimum test. With ValMax 100 and lEqualMax False, "100" returns -4
        ' and "99" passes.
        If lMax Then
            If lEqualMax Then
                If ValNum > ValMax Then Exit Function
            Else
                If ValNum >= ValMax Then Exit Function
            End If
        End If
        ValideSaisieTextBox = -5
        ' AFIN DE VERIFIER QU'IL S'AGIT D'UN ENTIER METTRE LINTEGER A TRUE
        If lInteger Then
            ' The integer test compares the value with CInt of the same text, and CInt rounds to
            ' the nearest whole number with ties going to the even one. So "3" and "3.0" pass,
            ' while "2.5" becomes 2, differs from 2.5, and returns -5.
            If ValNum = CInt(strMySource) Then
            Else
                Exit Function
            End If
        End If
        ValideSaisieTextBox = 0
        ' TOUT EST BON ON RETOURNE 0
    End Function

    ''' <summary>
    ''' Validates a TextBox against bounds given in display units. VMin and VMax are multiplied by
    ''' kUnit before the comparison. The integer check is always off here, so code -5 never occurs.
    ''' The result goes to the ErrorProvider as text and to lOk as a flag.
    ''' </summary>
    Sub GestionErreurTextBox(ByRef MyTextBox As TextBox, ByRef MyErrorProv As ErrorProvider _
                                   , ByVal VMin As Single, ByVal lMin As Boolean, ByVal lEqualMin As Boolean _
                                   , ByVal VMax As Single, ByVal lMax As Boolean, ByVal lEqualMax As Boolean _
                                   , ByVal kUnit As Double, ByRef lOk As Boolean _
                                   , ByVal Symbole As String, ByVal strErrValeur As String, ByVal strErrValNum As String _
                                   , ByVal strErrValHLim As String, ByVal Unite As String)

        Dim strMessage As String
        Dim ValNum As Double
        Dim valid As Integer
        ' For example, VMin 0.5 with kUnit 100 gives an effective minimum of 50. That scaled value
        ' is both compared and shown in the message.
        Dim ValMin As Double = VMin * kUnit
        Dim ValMax As Double = VMax * kUnit

        ' Text is passed ByRef but ValideSaisieTextBox only reads it, so the box's content is
        ' unchanged.
        valid = ValideSaisieTextBox(MyTextBox.Text, lMin, lEqualMin, ValMin, lMax, lEqualMax, ValMax, False, ValNum)

        ' A valid entry (0) matches no Case, so the provider's text for this box is not touched
        ' here; only lOk reports success.
        Select Case valid
            Case -1
                MyErrorProv.SetError(MyTextBox, strErrValeur)

            Case -2
                MyErrorProv.SetError(MyTextBox, strErrValNum)

            ' Codes -3 and -4 build the same message, which shows every enabled bound, not just
            ' the one that failed. With "Out of range", bounds 0 and 10, kUnit 1, inclusive
            ' minimum, exclusive maximum, Symbole "L" and Unite "m", the result is "Out of range :
            ' 0.0 m <= L < 10.000 m". The decimal separator follows the system culture.
            Case -3, -4
                strMessage = strErrValHLim & " : "
                If lMin Then
                    ' Type None uses factor 1 and adds no unit, so ValMin, which already includes
                    ' kUnit, is shown as it stands, and Unite is appended separately.
                    strMessage = strMessage & GetStringInUnit(ValMin, Enum_TypeOfVariable.None, False) & " " & Unite
                    If lEqualMin Then
                        strMessage &= " <= "
                    Else
                        strMessage &= " < "
                    End If
                End If
                strMessage &= Symbole
                If lMax Then
                    If lEqualMax Then
                        strMessage &= " <= "
                    Else
                        strMessage &= " < "
                    End If
                    strMessage = strMessage & GetStringInUnit(ValMax, Enum_TypeOfVariable.None, False) & " " & Unite
                End If
                MyErrorProv.SetError(MyTextBox, strMessage)

        End Select

        ' lOk is True only for code 0.
        lOk = (valid = 0)

    End Sub

    ''' <summary>
    ''' Unlike GestionErreurTextBox, this takes a code the caller already computed and bounds in
    ''' calculation units. GetStringInUnit converts each bound with UnitType and appends the unit
    ''' name, so Symbole and the bounds share the current display unit. Code -5 has its own message
    ''' here. Code 0 matches no Case.
    ''' </summary>
    Sub ErrorTextBox(ByRef MyControl As Control, ByVal iValid As Integer, ByRef MyErrorProv As ErrorProvider _
                             , ByVal lMin As Boolean, ByVal lEgalMin As Boolean, ByVal VMin As Double _
                             , ByVal lMax As Boolean, ByVal lEgalMax As Boolean, ByVal VMax As Double _
                             , ByVal UnitType As Enum_TypeOfVariable, ByVal Symbole As String _
                             , ByVal strErrValeur As String _
                             , ByVal strErrValNum As String _
                             , ByVal strErrValLim As String _
                             , ByVal strErrValInt As String)

        Dim strMessage As String

        Select Case iValid
            Case -1
                MyErrorProv.SetError(MyControl, strErrValeur)

            Case -2
                MyErrorProv.SetError(MyControl, strErrValNum)

            ' The message has the layout "<strErrValLim> : <min unit> <= <Symbole> < <max unit>",
            ' built from whichever bounds are enabled. The comparison signs follow the lEgal
            ' flags.
            Case -4, -3
                strMessage = strErrValLim & " : "
                If lMin Then
                    strMessage &= GetStringInUnit(VMin, UnitType, True)
                    If lEgalMin Then
                        strMessage &= " <= "
                    Else
                        strMessage &= " < "
                    End If
                End If
                strMessage &= Symbole
                If lMax Then
                    If lEgalMax Then
                        strMessage &= " <= "
                    Else
                        strMessage &= " < "
                    End If
                    strMessage &= GetStringInUnit(VMax, UnitType, True)
                End If
                MyErrorProv.SetError(MyControl, strMessage)

            ' Code -5 comes from ValideSaisieTextBox when lInteger was set and the value is not
            ' whole.
            Case -5
                MyErrorProv.SetError(MyControl, strErrValInt)

        End Select

    End Sub

    ''' <summary>
    ''' Same code-to-message mapping as ErrorTextBox, but the text goes into the cell's ErrorText
    ''' instead of an ErrorProvider. The cell's foreground colour is then set to ColorError.
    ''' </summary>
    Sub ErrorDataGridView(ByVal MyCell As DataGridViewCell, ByVal iValid As Integer _
                             , ByVal lMin As Boolean, ByVal lEgalMin As Boolean, ByVal VMin As Double _
                             , ByVal lMax As Boolean, ByVal lEgalMax As Boolean, ByVal VMax As Double _
                             , ByVal UnitType As Enum_TypeOfVariable, ByVal Symbole As String _
                             , ByVal strErrValeur As String _
                             , ByVal strErrValNum As String _
                             , ByVal strErrValLim As String _
                             , ByVal strErrValInt As String)

        Dim strMessage As String

        Select Case iValid
            Case -1
                MyCell.ErrorText = strErrValeur

            Case -2
                MyCell.ErrorText = strErrValNum

            Case -4, -3
                strMessage = strErrValLim & " : "
                If lMin Then
                    strMessage &= GetStringInUnit(VMin, UnitType, True)
                    If lEgalMin Then
                        strMessage &= " <= "
                    Else
                        strMessage &= " < "
                    End If
                End If
                strMessage &= Symbole
                If lMax Then
                    If lEgalMax Then
                        strMessage &= " <= "
                    Else
                        strMessage &= " < "
                    End If
                    strMessage &= GetStringInUnit(VMax, UnitType, True)
                End If
                MyCell.ErrorText = strMessage

            Case -5
                MyCell.ErrorText = strErrValInt

        End Select
        MyCell.Style.ForeColor = ColorError

    End Sub

    ''' <summary>
    ''' Places the error icon to the left of the box when booGauche is True and to the right
    ''' otherwise, 2 pixels away. BlinkStyle is a property of the whole ErrorProvider, not of one
    ''' control, so setting it here affects every control that provider serves.
    ''' </summary>
    Sub PrepareErreurTextBox(ByVal MyErrPo As ErrorProvider, ByVal MyTxtBox As TextBox, ByVal booGauche As Boolean)

        If booGauche Then
            MyErrPo.SetIconAlignment(MyTxtBox, ErrorIconAlignment.MiddleLeft)
        Else
            MyErrPo.SetIconAlignment(MyTxtBox, ErrorIconAlignment.MiddleRight)
        End If
        MyErrPo.SetIconPadding(MyTxtBox, 2)
        MyErrPo.BlinkStyle = ErrorBlinkStyle.NeverBlink

    End Sub

    ' ----------------------------------------------------------------
    ' codification apriori des valeurs numeriques :
    ' si systeme avec ',' : on change '.' en ','
    ' si systeme avec '.' : on change ',' en '.'
    ' ----------------------------------------------------------------
    Function RealNumberFormat(ByVal Chaine As String) As String
        ' The Mid statement overwrites one character in place, at the 1-based position that InStr
        ' returns. Only the first matching character is changed: on a comma system "1.5" becomes
        ' "1,5" and "1.000.5" becomes "1,000.5". If SEPARATEURDECIMAL is neither "," nor ".", the
        ' text is returned unchanged.
        Dim position As Integer
        If MyConst.SEPARATEURDECIMAL = "," Then
            position = InStr(Chaine, ".")
            If position > 0 Then
                Mid(Chaine, position, 1) = ","
            End If
        ElseIf MyConst.SEPARATEURDECIMAL = "." Then
            position = InStr(Chaine, ",")
            If position > 0 Then
                Mid(Chaine, position, 1) = "."
            End If
        End If
        RealNumberFormat = Chaine
    End Function

    ''' <summary>
    ''' Removes only the first "&amp;", so "&amp;File" becomes "File" and "a&amp;&amp;b" becomes
    ''' "a&amp;b". Text without "&amp;" is returned as is.
    ''' </summary>
    Function TrimAnd(ByVal s As String) As String
        Dim p As Integer
        p = s.IndexOf("&")
        If p >= 0 Then
            TrimAnd = s.Remove(p, 1)
        Else
            TrimAnd = s
        End If
    End Function

    ''' <summary>
    ''' Drops a single trailing "*", so "Document*" becomes "Document" and "Doc**" becomes "Doc*".
    ''' </summary>
    Function TitleWithoutStar(ByVal OldTitle As String) As String
        TitleWithoutStar = OldTitle
        If OldTitle(OldTitle.Length - 1) = "*" Then TitleWithoutStar = OldTitle.Substring(0, OldTitle.Length - 1)
    End Function

#End Region

#Region "Calculs généraux"
    ' fonction de test de la validite d une valeur dans une unite
    ' Retourne une chaine de résultat .

    Function GetStringInUnit(ByVal Valeur As Double, ByVal Type As Enum_TypeOfVariable, ByVal booShowUnit As Boolean) As String
        ' Converts a value in calculation units to the display unit of its kind by multiplying it
        ' by kUnit. It then formats the result with up to 10 significant digits, capped at
        ' nbDigitMax decimals, and appends the unit label when booShowUnit is set. The unit
        ' indexes are global settings that Read_INIFile fills.
        Dim kUnit As Double
        Dim formatValue As String
        Dim unitOk As Boolean = True
        Dim strUnit As String
        Dim nbDigitMax As Integer = 3
        Dim ValInUnit As Double

        Select Case Type
            Case Enum_TypeOfVariable.Length
                kUnit = kLengthUnits(indLengthUnit)
                strUnit = " " & tabLengthUnits(indLengthUnit)
                ' In VB, True converts to -1. So -3*(ind=0) is 3 only for index 0, and -2*(ind>0)
                ' is 2 for any higher index. The decimal cap is therefore 3 for index 0, 2-1=1 for
                ' index 1 and 2-2=0 for index 2. Length, Dimension and Force all use this formula.
                nbDigitMax = -3 * (indLengthUnit = 0) - 2 * (indLengthUnit > 0) - indLengthUnit
            Case Enum_TypeOfVariable.Dimension
                kUnit = kLengthUnits(indDimensionUnit)
                strUnit = " " & tabLengthUnits(indDimensionUnit)
                nbDigitMax = -3 * (indDimensionUnit = 0) - 2 * (indDimensionUnit > 0) - indDimensionUnit
            Case Enum_TypeOfVariable.Surface
                ' Area takes the square of the dimension factor and adds "2" to the label. The
                ' decimal cap uses the simpler 3-index rule, giving 3, 2 or 1 for indexes 0, 1 and
                ' 2. The cube, fourth- and sixth-power cases below follow the same pattern.
                kUnit = (kLengthUnits(indDimensionUnit)) ^ 2
                strUnit = " " & tabLengthUnits(indDimensionUnit) & "2"
                nbDigitMax = 3 - indDimensionUnit
            Case Enum_TypeOfVariable.InertiaModulusCM3
                kUnit = (kLengthUnits(indDimensionUnit)) ^ 3
                strUnit = " " & tabLengthUnits(indDimensionUnit) & "3"
                nbDigitMax = 3 - indDimensionUnit
            Case Enum_TypeOfVariable.InertiaCM4
                kUnit = (kLengthUnits(indDimensionUnit)) ^ 4
                strUnit = " " & tabLengthUnits(indDimensionUnit) & "4"
                nbDigitMax = 3 - indDimensionUnit
            Case Enum_TypeOfVariable.InertiaCM6
                kUnit = (kLengthUnits(indDimensionUnit)) ^ 6
                strUnit = " " & tabLengthUnits(indDimensionUnit) & "6"
                nbDigitMax = 3 - indDimensionUnit
            Case Enum_TypeOfVariable.Force
                kUnit = kForceUnits(indForceUnit)
                strUnit = " " & tabForceUnits(indForceUnit)
                nbDigitMax = -3 * (indForceUnit = 0) - 2 * (indForceUnit > 0) - indForceUnit
            Case Enum_TypeOfVariable.LineForce
                ' A force per length divides the force factor by the length factor. Its decimal
                ' cap is the larger of the two single-unit caps: force index 0 (3) with length
                ' index 2 (0) allows 3 decimals.
                kUnit = kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit)
                strUnit = " " & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit)
                nbDigitMax = Max(-3 * (indForceUnit = 0) - 2 * (indForceUnit > 0) - indForceUnit, -3 * (indLengthUnit = 0) - 2 * (indLengthUnit > 0) - indLengthUnit)
            Case Enum_TypeOfVariable.SurfaceForce
                ' This case uses the 3-index rule for both units, not the formula used by
                ' LineForce. Force index 0 and length index 1 give Max(3, 2) = 3.
                kUnit = kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit) / kLengthUnits(indLengthUnit)
                strUnit = " " & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & "2"
                nbDigitMax = Max(3 - indForceUnit, 3 - indLengthUnit)
            Case Enum_TypeOfVariable.Moment
                ' The moment factor is the product of the force and length factors. The two labels
                ' are joined with no separator.
                kUnit = kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit)
                strUnit = " " & tabForceUnits(indForceUnit) & tabLengthUnits(indLengthUnit)
                nbDigitMax = Max(-3 * (indForceUnit = 0) - 2 * (indForceUnit > 0) - indForceUnit, -3 * (indLengthUnit = 0) - 2 * (indLengthUnit > 0) - indLengthUnit)
            Case Enum_TypeOfVariable.None
                kUnit = 1
                strUnit = ""
                nbDigitMax = 3
            ' An unhandled kind keeps the value unscaled and labels it "??".
            Case Else
                kUnit = 1
                strUnit = "??"
                unitOk = False
                nbDigitMax = 3
        End Select

        ' For example, a scaled value of 12.345 with nbDigitMax 1 gets the pattern "0.0" and
        ' prints as 12.3 (rounded), followed by the label when booShowUnit is True.
        ValInUnit = Valeur * kUnit
        formatValue = GetFormatSignificatif(ValInUnit, 10, nbDigitMax)
        If booShowUnit Then
            GetStringInUnit = Format(ValInUnit, formatValue) & strUnit
        Else
            GetStringInUnit = Format(ValInUnit, formatValue)
        End If

    End Function

    ''' <summary>
    ''' Returns a Format pattern, "0." followed by NbDecimal zeros, not a formatted number. The
    ''' callers then apply it with Format.
    ''' </summary>
    Function GetFormatSignificatif(ByVal Valeur As Double, ByVal nbSignificatif As Integer, ByVal nbDigitMax As Integer) As String
        ' Soit une valeur (Valeur en unité calcul), un nombre de chiffre significatif (CS) , un nombre de digit max après la decimale (Max!d)
        'Rappel : Valeur =                  0,01234               123,4567              1234567890
        If Valeur = 0 Then
            ' Zero is handled first because Log10(0) is negative infinity. The fixed pattern gives
            ' "0.0".
            GetFormatSignificatif = "0.0"
            Exit Function

        End If
        '       Indice  :                         -1                    2                    9
        Dim indice As Integer = Math.Floor(Log10(Math.Abs(Valeur))) + 1
        '       Range : nbSig = 10    12 11 10 9  8 7 6 5 4 3 2 1  0 -1 -2 -3
        '       Range : nbSig =  5       7  6  5  2 4 3               1  0
        '       Range : nbSig =  3       5       4                    3  2  1  0
        '       Range : nbSig =  1       3       2                       1     0
        '      donne  : nbSig -indice

        Dim NbDecimal As Integer = Math.Max(0, nbSignificatif - indice)
        ' Sauf cas des tres petites valeurs : 0.0001 = 1E-4 lorsqu'il y a plus d'un chiffre significatif on peut reduire
        '                                                 1E-4 = 34  sauf lorsqu'il faut pas moins de 3 digit max decimal 0,000679 ---> 0.001
        If (nbDigitMax >= 0) Then
            ' indice is Floor(Log10|v|)+1. For 123.4567, Log10 is about 2.09, giving 3; for
            ' 0.01234, about -1.91, giving -1. NbDecimal is nbSignificatif minus indice, floored
            ' at 0: with 10 that gives 7 and 11. A non-negative nbDigitMax then caps it, so 3
            ' leaves 3. A negative nbDigitMax leaves it uncapped.
            NbDecimal = Math.Min(nbDigitMax, NbDecimal)
            ' A magnitude smaller than one step of the last allowed decimal gets a single decimal
            ' instead. With nbDigitMax 3, 0.000679 is below 0.001, so the pattern is "0.0" and
            ' prints 0.0. With nbDigitMax 0 the threshold is 1, so 0.5 prints as 0.5, not as a
            ' whole number.
            If (Abs(Valeur) < 1 / (10 ^ nbDigitMax)) Then NbDecimal = 1
        End If
        GetFormatSignificatif = "0."
        ' NbDecimal 0 leaves the pattern as "0." with no zeros after the point.
        For i As Integer = 1 To NbDecimal
            GetFormatSignificatif &= "0"
        Next

    End Function

    ''' <summary>
    ''' Builds the string one character at a time. Each FileGet reads at Address+i, where Address is
    ''' the 1-based position that FileGet uses for files opened in Binary mode. A Longueur of 0
    ''' makes the loop run 0 To -1, which returns an empty string.
    ''' </summary>
    Function FileGetString(ByVal FileAccess As Integer, ByVal Address As Long, ByVal Longueur As Short) As String
        ' Input  :
        '       FileAccess, le numero d'acces au fichier.
        '       Address, l'adresse du debut de la chaine de caractere dans le fichier.
        '       Longueur, la longueur en caractere de la chaine
        ' Output :
        '       FileGetString, la chaine lue
        Dim strString As String = String.Empty
        Dim i As Long
        Dim myChar As Char

        For i = 0 To Longueur - 1
            FileGet(FileAccess, myChar, Address + i)
            strString = strString & myChar
        Next i

        Return strString

    End Function



#End Region

#Region "Initialisation de l'INI et du catalogue"

    Private Sub IsANumericValue(ByVal txt As String, ByRef Value As Double, ByRef lDataValid As Boolean)

        ' ----------------------------------------------------------------
        ' codification apriori des valeurs numeriques :
        ' si systeme avec ',' : on change '.' en ','
        ' si systeme avec '.' : on change ',' en '.'
        ' ----------------------------------------------------------------

        If txt.IndexOf(".") > 0 Then
            txt = txt.Replace(".", MyConst.SEPARATEURDECIMAL)
        ElseIf txt.IndexOf(",") > 0 Then
            txt = txt.Replace(".", MyConst.SEPARATEURDECIMAL)
        End If
        lDataValid = IsNumeric(txt.Trim)
        Value = CDbl(txt.Trim)

    End Sub

    ''' <summary>
    ''' Parses the text PRS catalogue into CataloguePRS, which is cleared first. If reading stops on
    ''' an error, the series added before it stay in the catalogue. Any exception is caught, and
    ''' every failure path ends in one localised message box. Write_PRSCatalogue produces the layout
    ''' parsed here.
    ''' </summary>
    Sub InitialiseCataloguePRS(ByVal NomFichier As String)
        ' Lecture du fichier PRS (Catalogue europpeen)

        CataloguePRS.Clear()

        Dim strValeur As String
        Dim Ligne As String
        Dim ValDbl As Double
        Dim Nbseries As Integer = 0
        Dim NbItem As Integer = 0
        Dim PRS As New cls_Section
        Dim lDataValid As Boolean = True

        Dim ParamSerie As SeriePRS

        Try
            Using PRSFile As New StreamReader(NomFichier)
                ' Header lines are skipped until one whose first eight characters are NBSERIES and
                ' that contains "=", such as "NBSERIES = 3" as Write_PRSCatalogue writes it.
                Do
                    Ligne = PRSFile.ReadLine
                Loop Until Ligne Is Nothing Or (Ligne.Length > 8 AndAlso Ligne.Substring(0, 8) = "NBSERIES" AndAlso Ligne.IndexOf("=") > -1)
                If (Not Ligne Is Nothing) Then
                    ' The series count is whatever follows the first "=". It must be numeric and
                    ' whole: CInt and CDbl must agree. The loop below runs only for a positive
                    ' count.
                    strValeur = Ligne.Remove(0, Ligne.IndexOf("=") + 1)
                    lDataValid = False
                    If IsNumeric(strValeur) Then
                        ValDbl = CDbl(strValeur)
                        Nbseries = CInt(strValeur)
                        lDataValid = (Nbseries = ValDbl)
                    End If

                    If lDataValid AndAlso Nbseries > 0 Then
                        For iserie As Integer = 0 To Nbseries - 1
                            ' Blank lines and lines starting with a space or "#" are skipped
                            ' before each series header. This covers the empty and "#SERIE n"
                            ' lines that the writer puts between series.
                            Do
                                Ligne = PRSFile.ReadLine
                            Loop While Ligne.Length <= 0 OrElse Ligne.Substring(0, 1) = " " OrElse Ligne.Substring(0, 1) = "#"
                            ' ----------------
                            ' Lecture prs serie
                            ' ----------------
                            If Ligne.IndexOf(",") > 0 Then
                                PRS.Gamme = Ligne.Substring(0, Ligne.IndexOf(","))
                            Else
                                lDataValid = False
                            End If
                            If lDataValid Then
                                Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                                ' After the name is removed, the item count runs up to the next
                                ' comma and must be a positive whole number. Whatever follows that
                                ' comma becomes the description, which may itself contain commas.
                                strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim
                            End If
                            If lDataValid AndAlso IsNumeric(strValeur) AndAlso CInt(strValeur) > 0 Then
                                ValDbl = CDbl(strValeur)
                                NbItem = CInt(strValeur)
                                lDataValid = (NbItem = ValDbl)
                            Else
                                lDataValid = False
                            End If
                            If lDataValid Then
                                Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                            Else
                                ' Erreur de lecture
                                Exit For
                            End If

                            ' The series is registered, with a new empty section dictionary,
                            ' before its items are read. Items are then added through
                            ' CataloguePRS(PRS.Gamme).PRS. A repeated series name makes
                            ' Dictionary.Add throw an ArgumentException, which the Catch turns
                            ' into the error message.
                            ParamSerie.Description = Ligne
                            ParamSerie.PRS = New Dictionary(Of String, cls_Section)
                            CataloguePRS.Add(PRS.Gamme, ParamSerie)

                            ' Each item line is "label, Bf, Tf, web height, Tw, Bf, Tf, Rc". Every
                            ' number is divided by 1000 and has its "." turned into the system
                            ' separator before IsNumeric and CDbl. Every field except the last
                            ' needs a comma after it.
                            For iprs As Integer = 0 To NbItem - 1
                                Ligne = PRSFile.ReadLine
                                If Ligne.IndexOf(",") > 0 Then
                                    PRS.Etiquette = Ligne.Substring(0, Ligne.IndexOf(","))
                                    Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                                    strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid AndAlso Ligne.IndexOf(",") > 0 AndAlso IsNumeric(strValeur) Then
                                    ' Bf must be strictly positive.
                                    PRS.Bf = CDbl(strValeur) / 1000
                                    lDataValid = (PRS.Bf > 0)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid Then
                                    Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                                    strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso Ligne.IndexOf(",") > 0 AndAlso IsNumeric(strValeur) Then
                                    ' The same substring that passed IsNumeric is parsed again
                                    ' here. Tf must be strictly positive.
                                    PRS.Tf = CDbl(Ligne.Substring(0, Ligne.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)) / 1000
                                    lDataValid = (PRS.Tf > 0)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid Then
                                    Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                                    strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso Ligne.IndexOf(",") > 0 AndAlso IsNumeric(strValeur) Then
                                    ValDbl = CDbl(strValeur) / 1000
                                    ' The third field is the height between the flanges, so the
                                    ' total height adds both flanges. A web height of 180 with Tf
                                    ' 10 gives Ht = 0.18 + 2*0.01 = 0.2.
                                    PRS.Ht = ValDbl + 2 * PRS.Tf
                                    lDataValid = (ValDbl > 0)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid Then
                                    Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                                    strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso Ligne.IndexOf(",") > 0 AndAlso IsNumeric(strValeur) Then
                                    PRS.Tw = CDbl(strValeur) / 1000
                                    lDataValid = (PRS.Tw > 0)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid Then
                                    Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                                    strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                ' The fifth and sixth fields repeat Bf and Tf and must equal them
                                ' exactly after division. "P1, 200, 10, 180, 6, 200, 10, 8"
                                ' passes; a fifth field of 210 marks the file invalid.
                                If lDataValid AndAlso Ligne.IndexOf(",") > 0 AndAlso IsNumeric(strValeur) Then
                                    ValDbl = CDbl(strValeur) / 1000
                                    lDataValid = (PRS.Bf = ValDbl)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid Then
                                    Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                                    strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso Ligne.IndexOf(",") > 0 AndAlso IsNumeric(strValeur) Then
                                    ValDbl = CDbl(strValeur) / 1000
                                    lDataValid = (PRS.Tf = ValDbl)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid Then
                                    Ligne = Ligne.Remove(0, Ligne.IndexOf(",") + 1)
                                    ' The radius is the rest of the line after the last comma,
                                    ' trimmed.
                                    strValeur = Ligne.Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso IsNumeric(strValeur) Then
                                    PRS.Rc = CDbl(strValeur) / 1000
                                    ' The radius must be non-negative and must fit the section.
                                    ' With Bf 0.2, Tw 0.006 and Rc 0.008, 2*0.008+0.006 = 0.022 <
                                    ' 0.2. With Ht 0.2, 2*0.008+2*0.01 = 0.036 < 0.2. Both checks
                                    ' pass.
                                    lDataValid = (PRS.Rc >= 0 And 2 * PRS.Rc + PRS.Tw < PRS.Bf And 2 * PRS.Rc + 2 * PRS.Tf < PRS.Ht)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid Then
                                    ' A new cls_Section is built from PRS for storage. PRS itself
                                    ' serves as the scratch record that the next line overwrites.
                                    ' A repeated label within one series makes Add throw, and the
                                    ' Catch reports it.
                                    CataloguePRS(PRS.Gamme).PRS.Add(PRS.Etiquette, New cls_Section(PRS))
                                Else
                                    ' Erreur de lecture
                                    Exit For
                                End If
                            Next iprs
                            ' One bad item stops the reading of all remaining series, not only the
                            ' current one.
                            If Not lDataValid Then Exit For

                        Next iserie
                    End If
                Else
                    lDataValid = False
                End If
                PRSFile.Close()
            End Using

        Catch ex As Exception
            lDataValid = False
        End Try

        ' The default English text stays in place when the "#MESSAGEERREURS" block has no
        ' ERRCATALOGUEPRS key. Item throws KeyNotFoundException, the one-line Try swallows it, and
        ' Finally clears the dictionary either way. The same pattern is used for the other
        ' localised messages in this module.
        If Not lDataValid Then
            Dim strMessage As String
            Dim filler As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            Dim tabMessage As New Dictionary(Of String, String)

            filler.CreationBloc(tabMessage)
            strMessage = "Error in reading the PRS catalogue file"
            Try : strMessage = tabMessage.Item("ERRCATALOGUEPRS") : Catch ex As Exception : Finally : tabMessage.Clear() : End Try
            MsgBox(strMessage & " " & FileMEMBER.PRS, MsgBoxStyle.Critical)
        End If

    End Sub

    ''' <summary>
    ''' Reads the binary section catalogue on file number 11 into Catalogue, which is cleared first.
    ''' The layout is: a Short series count at byte 21, then Integer series addresses from byte 25,
    ''' 4 bytes apart. Each series address holds a 16-character name, with a Short profile count 16
    ''' bytes further on. Profile records start 25 bytes after the series address and are 44 bytes
    ''' long.
    ''' </summary>
    Sub InitialiseCatalogue(ByVal NomFichier As String)
        '------------------------------
        ' Lecture du fichier de profilé
        '------------------------------
        Catalogue.Clear()
        Try
            FileOpen(11, NomFichier, OpenMode.Binary)

            Dim AddressSerieInBinaryFile As Integer
            Dim NameOfSerie As String
            Dim h, bf, rw, tw, ra As Single
            Dim tf, AddressBeamInBinaryFile As Short
            Dim NbSerie, NbProfileInSerie As Short
            Dim AddIndex As Long
            Dim NameOfProfile As String
            ' nombre de série
            FileGet(11, NbSerie, 21)

            If NbSerie > 0 Then
                For iserie As Short = 1 To NbSerie
                    ' Adresse de la serie de profilés
                    FileGet(11, AddressSerieInBinaryFile, 25 + (iserie - 1) * 4)
                    NameOfSerie = FileGetString(11, AddressSerieInBinaryFile, 16).Trim
                    ' Longueur de la serie
                    FileGet(11, NbProfileInSerie, AddressSerieInBinaryFile + 16)
                    ' A repeated series name makes Dictionary.Add throw, which lands in the Catch
                    ' and shows the "FILE" message.
                    Catalogue.Add(NameOfSerie, New Dictionary(Of String, cls_Section))

                    For iprofile As Integer = 1 To NbProfileInSerie
                        ' Each 44-byte record holds a 20-character name, then Singles h at +20, bf
                        ' at +24, rw at +28, tw at +32 and ra at +36, then Shorts tf at +40 and a
                        ' second address at +42. For a series at 1000, profile 3 starts at
                        ' 1000+25+2*44 = 1113, with h at 1133 and tf at 1153.
                        AddIndex = AddressSerieInBinaryFile + 25 + (iprofile - 1) * 44

                        NameOfProfile = FileGetString(11, AddIndex, 20).Trim

                        FileGet(11, h, AddIndex + 20)
                        FileGet(11, bf, AddIndex + 24)
                        FileGet(11, rw, AddIndex + 28)
                        FileGet(11, tw, AddIndex + 32)
                        FileGet(11, ra, AddIndex + 36)
                        FileGet(11, tf, AddIndex + 40)
                        FileGet(11, AddressBeamInBinaryFile, AddIndex + 42)

                        ' The Singles are scaled by 0.001 and passed as text through
                        ' RealNumberFormat, while tf and the address are passed as read. tw is
                        ' passed before rw, which is not the order in which they sit in the
                        ' record.
                        Catalogue(NameOfSerie).Add(NameOfProfile,
                                                   New cls_Section(NameOfSerie,
                                                                   NameOfProfile,
                                                                   RealNumberFormat(h * 0.001F),
                                                                   RealNumberFormat(bf * 0.001F),
                                                                   RealNumberFormat(tw * 0.001F),
                                                                   RealNumberFormat(rw * 0.001F),
                                                                   RealNumberFormat(ra * 0.001F),
                                                                   tf,
                                                                   AddressBeamInBinaryFile))
                    Next iprofile

                Next iserie
            End If

        Catch
            Dim tabMessage As New Dictionary(Of String, String)
            Dim filler As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            filler.CreationBloc(tabMessage)
            MsgBox(tabMessage("FILE"), MsgBoxStyle.Critical, frm_MAIN.Text)
            tabMessage.Clear()
        Finally
            ' Finally releases channel 11 on both success and failure. FileOpen throws if number
            ' 11 is already in use, and that also ends in the Catch.
            FileClose(11)
        End Try

    End Sub
    ''' <summary>
    ''' Makes a number's text use "." by replacing every system separator. Whole numbers get a
    ''' trailing point. On a comma system "12,5" becomes "12.5" and "200" becomes "200.".
    ''' </summary>
    Private Function ModifyDemicalPoint(ByVal str As String) As String
        If str.IndexOf(MyConst.SEPARATEURDECIMAL) > -1 Then
            str = str.Replace(MyConst.SEPARATEURDECIMAL, ".")
        Else
            str &= "."
        End If
        Return str
    End Function
    ''' <summary>
    ''' Writes one "KEY = value" line per setting. The keys are padded only to line up the "="
    ''' signs. Read_INIFile looks at just the first four characters of each key, so the padding and
    ''' the key's tail do not matter. USERNAME and COMPANY are omitted when empty.
    ''' </summary>
    Sub Write_INIFile()

        Dim strLines As New List(Of String)
        Dim strData As String

        strLines.Add("WORKING_DIR   = " & DirectoryMEMBER.Working)
        ' Each language is stored as its first two characters upper-cased. Read_INIFile matches
        ' this code against the first two characters of the entries in its language list.
        strLines.Add("LANGUE        = " & InformationMEMBER.Langue.Substring(0, 2).ToUpper)
        strLines.Add("NDCLANGUE     = " & InformationMEMBER.LangueNDC.Substring(0, 2).ToUpper)
        strLines.Add("HELPLANGUE    = " & InformationMEMBER.LangueHelp.Substring(0, 2).ToUpper)
        strLines.Add("SHEET         = " & CStr(InformationMEMBER.NiveauNDC))
        If InformationMEMBER.UserName <> String.Empty Then strLines.Add("USERNAME      = " & InformationMEMBER.UserName)
        If InformationMEMBER.Company <> String.Empty Then strLines.Add("COMPANY       = " & InformationMEMBER.Company)
        strLines.Add("U_LENGTHS     = " & tabLengthUnits(indLengthUnit))
        strLines.Add("U_DIMENSIONS  = " & tabLengthUnits(indDimensionUnit))
        strLines.Add("U_FORCES      = " & tabForceUnits(indForceUnit))
        If lWebVersionControl Then
            strLines.Add("WEBVERSION    = YES")
        Else
            strLines.Add("WEBVERSION    = NO")
        End If
        If lWebSectionsControl Then
            strLines.Add("WEBSECTION    = YES")
        Else
            strLines.Add("WEBSECTION    = NO")
        End If
        strLines.Add("DATASECTION   = " & CStr(VersionMEMBER.DataSection))

        strLines.Add("GAGINF        = " & CStr(GammaFactorsDefaut.GammaGInf))
        strLines.Add("GAGSUP        = " & CStr(GammaFactorsDefaut.GammaGSup))
        strLines.Add("GAMQ          = " & CStr(GammaFactorsDefaut.GammaQ))
        strLines.Add("GAM0          = " & CStr(GammaFactorsDefaut.GammaM0))
        strLines.Add("GAM1          = " & CStr(GammaFactorsDefaut.GammaM1))
        strLines.Add("GMFC          = " & CStr(GammaFactorsDefaut.GammaMfi_concrete))
        strLines.Add("GMFS          = " & CStr(GammaFactorsDefaut.GammaMfi_steel))
        strLines.Add("GMFR          = " & CStr(GammaFactorsDefaut.GammaMfi_reinforcingbars))
        strLines.Add("GAMC          = " & CStr(GammaFactorsDefaut.Gammac))
        strLines.Add("GAMS          = " & CStr(GammaFactorsDefaut.Gammas))
        strLines.Add("ETABUCKLING   = " & CStr(EurocodesFactorsDefaut.Eta))
        strLines.Add("ANMOMENT      = " & CStr(EurocodesFactorsDefaut.BucklingM))
        strLines.Add("ANMN          = " & CStr(EurocodesFactorsDefaut.BucklingMN))
        strLines.Add("RECOMMENDED   = " & CStr(EurocodesFactorsDefaut.RecommendedValues))
        ' CInt(True) is -1, so the negation stores 1 for True and 0 for False. Read_INIFile turns
        ' 1 back into True.
        strLines.Add("DEFCHECK      = " & CStr(-CInt(EurocodesFactorsDefaut.DeflectionsCheck)))
        strLines.Add("VIBCHECK      = " & CStr(-CInt(EurocodesFactorsDefaut.VibrationsCheck)))
        strLines.Add("WMAX          = " & CStr(EurocodesFactorsDefaut.WmaxLim))
        strLines.Add("W3MAX         = " & CStr(EurocodesFactorsDefaut.W3Lim))
        strLines.Add("FMAX          = " & CStr(EurocodesFactorsDefaut.FLim))
        strLines.Add("STANDARD      = " & CStr(EurocodesFactorsDefaut.SteelStandard))
        strLines.Add("LIVELOADS     = " & CStr(EurocodesFactorsDefaut.LiveLoadsPercent))
        strLines.Add("CORRFACTOR    = " & CStr(-CInt(EurocodesFactorsDefaut.CorrectionFactor)))
        strLines.Add("PLASTICMOMENT = " & CStr(EurocodesFactorsDefaut.PlasticMoment))
        strLines.Add("SECONDORDER   = " & CStr(EurocodesFactorsDefaut.SecondOrder))

        strData = String.Empty
        ' Every path is followed by ";", so two files give "a;b;". The reader drops the empty
        ' piece after the last separator.
        For raw As Integer = 0 To lstRecentFiles.Count - 1
            strData &= lstRecentFiles.Item(raw) & ";"
        Next
        strLines.Add("RECENTFILES   = " & strData)

        WriteToTextFile(FileMEMBER.INI, strLines)

    End Sub

    ''' <summary>
    ''' Writes CataloguePRS in the exact text layout InitialiseCataloguePRS reads. The boxed header
    ''' is skipped by the reader's search for NBSERIES, and the "#SERIE n" lines are skipped as
    ''' comment lines. The localised error text is fetched before the file is opened, so it is ready
    ''' if a write fails.
    ''' </summary>
    Sub Write_PRSCatalogue()

        Dim filler As cls_LinesOfFile
        Dim tabMessage As Dictionary(Of String, String)
        Dim strMessage As String

        strMessage = "Error in writting file"
        tabMessage = New Dictionary(Of String, String)
        filler = New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        filler.CreationBloc(tabMessage)

        Try : strMessage = tabMessage.Item("WRITE") : Catch ex As Exception : Finally : tabMessage.Clear() : End Try

        Dim aFileStream As New StreamWriter(FileMEMBER.PRS)
        Try
            aFileStream.WriteLine("+-----------------------+")
            aFileStream.WriteLine("| PRS profiles database |")
            aFileStream.WriteLine("+-----------------------+")
            aFileStream.WriteLine("")
            aFileStream.WriteLine("NBSERIES = " & CStr(CataloguePRS.Count))
            Dim iserie As Integer = 0
            For Each Item As KeyValuePair(Of String, SeriePRS) In CataloguePRS
                iserie += 1
                aFileStream.WriteLine("")
                aFileStream.WriteLine("#SERIE " & CStr(iserie))
                ' The series header line is "name,item count,description", matching the reader's
                ' first two commas.
                aFileStream.WriteLine(Item.Key & "," & CStr(CataloguePRS.Item(Item.Key).PRS.Count) & "," & CataloguePRS.Item(Item.Key).Description)
                For Each subItem As KeyValuePair(Of String, cls_Section) In CataloguePRS.Item(Item.Key).PRS
                    aFileStream.Write(subItem.Key & ", ")
                    ' Values are written back in thousandths by multiplying by 1000. The third
                    ' column is Ht minus both flanges, and the fifth and sixth repeat Bf and Tf,
                    ' so the reader's equality checks pass. ModifyDemicalPoint keeps the separator
                    ' "." whatever the system uses.
                    aFileStream.Write(ModifyDemicalPoint(CStr(subItem.Value.Bf * 1000)) & ", ")
                    aFileStream.Write(ModifyDemicalPoint(CStr(subItem.Value.Tf * 1000)) & ", ")
                    aFileStream.Write(ModifyDemicalPoint(CStr((subItem.Value.Ht - 2 * subItem.Value.Tf) * 1000)) & ", ")
                    aFileStream.Write(ModifyDemicalPoint(CStr(subItem.Value.Tw * 1000)) & ", ")
                    aFileStream.Write(ModifyDemicalPoint(CStr(subItem.Value.Bf * 1000)) & ", ")
                    aFileStream.Write(ModifyDemicalPoint(CStr(subItem.Value.Tf * 1000)) & ", ")
                    aFileStream.WriteLine(ModifyDemicalPoint(CStr(subItem.Value.Rc * 1000)))
                Next

            Next

        Catch exp As Exception
            MsgBox(strMessage & " " & FileMEMBER.PRS, MsgBoxStyle.Critical)
        Finally
            ' Closing in Finally flushes the writer and releases the file even after an exception.
            aFileStream.Close()
        End Try

    End Sub
    ''' <summary>
    ''' Applies each "key = value" line of the settings file. The line is split at the first "=",
    ''' the value is trimmed, and the first four characters of the key, upper-cased, choose the
    ''' setting. Unknown keys are ignored. Numeric settings are checked with ValideSaisieTextBox and
    ''' replaced by a fixed default when the check fails.
    ''' </summary>
    Sub Read_INIFile()

        Dim strValeur As String
        Dim filler As New cls_LinesOfFile(FileMEMBER.INI)

        For iparam As Integer = 0 To filler.Lines.Count - 1
            Dim TheFullLine As String = filler.Lines.Item(iparam)
            ' Lines with no "=", or with "=" as their first character, are skipped.
            If TheFullLine.IndexOf("=") > 0 Then
                Dim strCode(1) As String
                strCode(0) = TheFullLine.Substring(0, TheFullLine.IndexOf("="))
                strCode(1) = TheFullLine.Substring(TheFullLine.IndexOf("=") + 1)
                strValeur = strCode(1).Trim

                Select Case strCode(0).Substring(0, 4).ToUpper
                    Case "WORK" ' _________________________________________     RÉPERTOIRE DE TRAVAIL
                        ' A working directory that no longer exists is replaced by a Work folder
                        ' under the user's application data folder.
                        If Not Directory.Exists(strValeur) Then
                            ' _________________________________________   RÉPERTOIRE DES DONNÉES
                            Dim appDirectory As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\" & FileMEMBER.CommonName
                            DirectoryMEMBER.Working = appDirectory & "\Work"
                        Else
                            DirectoryMEMBER.Working = strValeur
                        End If

                    Case "LANG" ' _________________________________________     LANGUE PROGRAMME
                        InformationMEMBER.Langue = strValeur
                        ' Count serves as the "not found" index. A match needs the trimmed value,
                        ' upper-cased, to equal an entry's first two characters: "FR" matches an
                        ' entry starting "fr", but "FRA" never matches.
                        indLangue = tabLangue.Count
                        For iLangue As Integer = 0 To tabLangue.Count - 1
                            If tabLangue.Item(iLangue).Substring(0, 2).ToUpper = InformationMEMBER.Langue.Trim.ToUpper Then
                                indLangue = iLangue
                                Exit For
                            End If
                        Next
                        ' When nothing matches, a message names the expected file and index 0 is
                        ' chosen if the list has any entries. If the list is empty, Langue keeps
                        ' the raw value from the file and no language file name is set.
                        If indLangue = tabLangue.Count Then
                            MsgBox("Language files " & FileMEMBER.CommonName & "_" & InformationMEMBER.Langue.Substring(InformationMEMBER.Langue.LastIndexOf("_") + 1, 2).ToUpper & ".LNG for interface cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, frm_MAIN.Text)
                            If tabLangue.Count > 0 Then indLangue = 0
                        Else
                            indLangue = If(indLangueWarning > (tabLangue.Count - 1), 0, indLangueWarning)
                        End If
                        ' Langue is replaced by the full list entry, and the file name is derived
                        ' from that entry with GetLanguageFileName.
                        If tabLangue.Count > 0 Then
                            InformationMEMBER.Langue = tabLangue.Item(indLangue)
                            FileMEMBER.Langue = GetLanguageFileName()
                        End If

                    Case "HELP" ' _________________________________________     LANGUE DU Help
                        InformationMEMBER.LangueHelp = strValeur
                        indLangueHelp = tabLangueHelp.Count
                        For iLangue As Integer = 0 To tabLangueHelp.Count - 1
                            If tabLangueHelp.Item(iLangue).Substring(0, 2).ToUpper = InformationMEMBER.LangueHelp.Trim.ToUpper Then
                                indLangueHelp = iLangue
                                Exit For
                            End If
                        Next
                        If indLangueHelp = tabLangueHelp.Count Then
                            MsgBox("Help language files " & FileMEMBER.CommonName & "_" & InformationMEMBER.LangueHelp.Substring(InformationMEMBER.LangueHelp.LastIndexOf("_") + 1, 2).ToUpper & ".LNG for help cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, "Help language")
                            If tabLangueHelp.Count > 0 Then indLangueHelp = 0
                        End If
                        If tabLangueHelp.Count > 0 Then
                            InformationMEMBER.LangueHelp = tabLangueHelp.Item(indLangueHelp)
                            FileMEMBER.Help = GetHelpFileName()
                        End If

                    Case "NDCL" ' _________________________________________     LANGUE NDC
                        InformationMEMBER.LangueNDC = strValeur
                        indLangueNDC = tabLangueNDC.Count
                        For iLangue As Integer = 0 To tabLangueNDC.Count - 1
                            If tabLangueNDC.Item(iLangue).Substring(0, 2).ToUpper = InformationMEMBER.LangueNDC.Trim.ToUpper Then
                                indLangueNDC = iLangue
                                Exit For
                            End If
                        Next
                        If indLangueNDC = tabLangueNDC.Count Then
                            MsgBox("Language files " & FileMEMBER.CommonName & "_" & InformationMEMBER.LangueNDC.Substring(InformationMEMBER.LangueNDC.LastIndexOf("_") + 1, 2).ToUpper & ".LNG for calculation sheets cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, frm_MAIN.Text)
                            If tabLangueNDC.Count > 0 Then indLangueNDC = 0
                        End If
                        If tabLangueNDC.Count > 0 Then
                            InformationMEMBER.LangueNDC = tabLangueNDC.Item(indLangueNDC)
                            FileMEMBER.LangueNDC = GetLanguageNDCFileName()
                        End If

                    Case "SHEE" ' _________________________________________     NIVEAU NDC
                        ' The level must be a whole number from 0 to 2 inclusive. Because ValNum
                        ' is written back first, "5" briefly sets the level to 5 before this line
                        ' resets it to 0.
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 2, True, InformationMEMBER.NiveauNDC) <> 0 Then
                            InformationMEMBER.NiveauNDC = 0
                        End If

                    Case "USER" ' _________________________________________     NOM UTILISATEUR
                        InformationMEMBER.UserName = strValeur

                    Case "COMP" ' _________________________________________     SOCIETE
                        InformationMEMBER.Company = strValeur

                    Case "U_LE" ' _________________________________________     UNITE LONGUEUR
                        ' Unit names map to indexes 0, 1 and 2, compared without regard to case.
                        ' Unknown names fall back to index 0 for lengths and forces but to index 1
                        ' for dimensions.
                        Select Case strValeur.ToUpper
                            Case "M"
                                indLengthUnit = 0
                            Case "CM"
                                indLengthUnit = 1
                            Case "MM"
                                indLengthUnit = 2
                            Case Else
                                indLengthUnit = 0
                        End Select

                    Case "U_DI" ' _________________________________________     UNITE DIMENSION
                        Select Case strValeur.ToUpper
                            Case "M"
                                indDimensionUnit = 0
                            Case "CM"
                                indDimensionUnit = 1
                            Case "MM"
                                indDimensionUnit = 2
                            Case Else
                                indDimensionUnit = 1
                        End Select

                    Case "U_FO" ' _________________________________________     UNITE FORCE
                        Select Case strValeur.ToUpper
                            Case "KN"
                                indForceUnit = 0
                            Case "DAN"
                                indForceUnit = 1
                            Case "N"
                                indForceUnit = 2
                            Case Else
                                indForceUnit = 0
                        End Select

                    Case "WEBV"
                        ' Only "NO", in any case, turns the check off. Any other value, including
                        ' an empty one, turns it on.
                        If strValeur.ToUpper = "NO" Then
                            lWebVersionControl = False
                        Else
                            lWebVersionControl = True
                        End If

                    Case "WEBS"
                        If strValeur.ToUpper = "NO" Then
                            lWebSectionsControl = False
                        Else
                            lWebSectionsControl = True
                        End If

                    Case "DATA" ' _________________________________________     VERIFICTION DE COMPATIBILITE
                        ' The value must be a whole number of at least 1, or it becomes 1.
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, True, VersionMEMBER.DataSection) <> 0 Then
                            VersionMEMBER.DataSection = 1
                        End If

                    Case "GAGI" ' _________________________________________     GAMMA DE GG INF
                        ' Each of these factors must be numeric and at least 1, with no upper
                        ' bound and no integer rule. "0.9" fails with -3 and the factor returns to
                        ' its default, here 1.0.
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaGInf) <> 0 Then
                            GammaFactorsDefaut.GammaGInf = 1.0#
                        End If

                    Case "GAGS" ' _________________________________________     GAMMA DE GG Sup
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaGSup) <> 0 Then
                            GammaFactorsDefaut.GammaGSup = 1.35
                        End If

                    Case "GAMQ" ' _________________________________________     GAMMA DE Q
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaQ) <> 0 Then
                            GammaFactorsDefaut.GammaQ = 1.5
                        End If

                    Case "GAM0" ' _________________________________________     GAMMA M0
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaM0) <> 0 Then
                            GammaFactorsDefaut.GammaM0 = 1.0#
                        End If

                    Case "GAM1" ' _________________________________________     GAMMA M1
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaM1) <> 0 Then
                            GammaFactorsDefaut.GammaM1 = 1.0#
                        End If

                    Case "GMFC" ' _________________________________________     FACTEUR GAMMA MFI DU MATERIAU !GC fire
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaMfi_concrete) <> 0 Then
                            GammaFactorsDefaut.GammaMfi_concrete = 1.0#
                        End If

                    Case "GMFS" ' _________________________________________     FACTEUR GAMMA MFI  DU MATERIAU !GS fire
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaMfi_steel) <> 0 Then
                            GammaFactorsDefaut.GammaMfi_steel = 1.0#
                        End If

                    Case "GMFR" ' _________________________________________     FACTEUR GAMMA MFI DES ACIERS !GS fire
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaMfi_reinforcingbars) <> 0 Then
                            GammaFactorsDefaut.GammaMfi_reinforcingbars = 1.0#
                        End If

                    Case "GAMC" ' _________________________________________     GAMMA C
                        ' GAMC and GAMS must lie between 1 and 2 inclusive. For GAMS, "2.5" fails
                        ' with -4 and the default 1.15 applies.
                        If ValideSaisieTextBox(strValeur, True, True, 1, True, True, 2, False, GammaFactorsDefaut.Gammac) <> 0 Then
                            GammaFactorsDefaut.Gammac = 1.5
                        End If

                    Case "GAMS" ' _________________________________________     GAMMA S
                        If ValideSaisieTextBox(strValeur, True, True, 1, True, True, 2, False, GammaFactorsDefaut.Gammas) <> 0 Then
                            GammaFactorsDefaut.Gammas = 1.15
                        End If

                    Case "ETAB" ' _________________________________________     ETA COEFFICIENT D'ELANCEMENT LT
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, EurocodesFactorsDefaut.Eta) <> 0 Then
                            EurocodesFactorsDefaut.Eta = 1.2
                        End If

                    Case "ANMO" ' _________________________________________     BUCKLING MOMENT HANDLING
                        ' Option settings are stored as whole numbers 0 or 1. Anything else,
                        ' including 2 or 0.5, resets them to the named default enum member.
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.BucklingM) <> 0 Then
                            EurocodesFactorsDefaut.BucklingM = Enum_BucklingM.Clause6322
                        End If

                    Case "ANMN" ' _________________________________________     BUCKLING MOMENT HANDLING
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.BucklingMN) <> 0 Then
                            EurocodesFactorsDefaut.BucklingMN = Enum_BucklingMN.AnnexeA
                        End If

                    Case "RECO" ' _________________________________________     RECOMMENDED VALUES
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.RecommendedValues) <> 0 Then
                            EurocodesFactorsDefaut.RecommendedValues = Enum_RecommendesValues.Eurocodes
                        End If

                    Case "DEFC" ' _________________________________________     DEFLECTION CHECK
                        Dim iTemp As Short
                        ' The option is read as 0 or 1 through a Short. "0" gives False, "1" gives
                        ' True, and any invalid text falls back to 1 and so to True.
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, iTemp) <> 0 Then iTemp = 1
                        EurocodesFactorsDefaut.DeflectionsCheck = iTemp = 1

                    Case "VIBC" ' _________________________________________     vibration CHECK
                        Dim iTemp As Short
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, iTemp) <> 0 Then iTemp = 1
                        EurocodesFactorsDefaut.VibrationsCheck = iTemp = 1

                    Case "WMAX" ' _________________________________________     DEFLECTION LIMIT LCOMB  Wmax défaut
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, EurocodesFactorsDefaut.WmaxLim) <> 0 Then
                            EurocodesFactorsDefaut.WmaxLim = 200
                        End If

                    Case "W3MA" ' _________________________________________     DEFLECTION LIMIT  W3max défaut
                        If ValideSaisieTextBox(strValeur, True, True, 1, False, False, 0, False, EurocodesFactorsDefaut.W3Lim) <> 0 Then
                            EurocodesFactorsDefaut.W3Lim = 250
                        End If

                    Case "FMAX" ' _________________________________________     Fréquence minimum avec 0 comme borne autorisé Fmax défaut
                        ' The frequency limit must be strictly above 0, with no maximum. "0" fails
                        ' with -3 and becomes 2.6.
                        If ValideSaisieTextBox(strValeur, True, False, 0, False, False, 0, False, EurocodesFactorsDefaut.FLim) <> 0 Then
                            EurocodesFactorsDefaut.FLim = 2.6
                        End If

                    Case "STAN" ' _________________________________________     STEEL DESIGN STANDARD
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.SteelStandard) <> 0 Then
                            EurocodesFactorsDefaut.SteelStandard = enu_SteelStandard.EN1993_1_1
                        End If

                    Case "LIVE" ' _________________________________________     Permanant live loads
                        ' The percentage must be a whole number strictly between 0 and 100. Both
                        ' "0" and "100" fall back to 20.
                        If ValideSaisieTextBox(strValeur, True, False, 0, True, False, 100.0, True, EurocodesFactorsDefaut.LiveLoadsPercent) <> 0 Then
                            EurocodesFactorsDefaut.LiveLoadsPercent = 20
                        End If

                    Case "CORR" ' _________________________________________     CORRECTION FACTOR
                        Dim iTemp As Short
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, iTemp) <> 0 Then iTemp = 1
                        EurocodesFactorsDefaut.CorrectionFactor = iTemp = 1

                    Case "PLAS" ' _________________________________________     PLASTIC BENDING MOMENT'S CALCULATION
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.PlasticMoment) <> 0 Then
                            EurocodesFactorsDefaut.PlasticMoment = Enum_PlasticMoment.Exact
                        End If

                    Case "SECO" ' _________________________________________     SECONDODER MOMENTS AFTER STABILIZATION
                        If ValideSaisieTextBox(strValeur, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.SecondOrder) <> 0 Then
                            EurocodesFactorsDefaut.SecondOrder = Enum_SecondOrder.Exact
                        End If

                    Case "RECE" ' _________________________________________     RECENT FILES
                        ' The list is rebuilt from the semicolon-separated value. The loop stops
                        ' one piece short of the upper bound: "a;b;" splits into three pieces and
                        ' adds "a" and "b". A value with no trailing ";", such as "a", splits into
                        ' one piece and adds nothing.
                        lstRecentFiles.Clear()
                        Dim strValeurs() As String = strValeur.Split(";"c)
                        For iparams As Integer = 0 To strValeurs.GetUpperBound(0) - 1
                            lstRecentFiles.Add(strValeurs(iparams))
                        Next iparams

                End Select

            End If
        Next

    End Sub

#End Region

#Region "Initialisations diverses"

    ''' <summary>
    ''' Appends automatically named combinations for the member at indMemberEnCours to the three
    ''' lists passed in; it does not clear them. Load case 0 always takes the permanent-load factor.
    ''' Each other case in turn takes the leading role, and every subset of the remaining cases is
    ''' added as companions. ULS, SLS and fire combinations are each numbered in their own sequence.
    ''' </summary>
    Sub AutoGenerate(ByRef MyCombinaisonsELU As List(Of cls_Combinaison), ByRef MyCombinaisonsELS As List(Of cls_Combinaison), ByRef MyCombinaisonsELF As List(Of cls_Combinaison))
        '----------------------------------
        ' FONCTION DE GENERATION AUTOMATIQUE
        ' DES COMBINAISONS POUR LE COMBOBOX
        '----------------------------------
        Dim NombreDeCas As Integer
        Dim EtendreCombiNat As Boolean
        Dim kf As Integer
        ' The three work arrays are indexed like LoadCases: factor k applies to LoadCases(k). With
        ' no load cases they are empty, and every loop below runs zero times.
        Dim tabIncrementation() As Double = New Double(tabMembers.Item(indMemberEnCours).LoadCases.Count - 1) {}
        Dim tabPsi() As Double = New Double(tabMembers.Item(indMemberEnCours).LoadCases.Count - 1) {}
        Dim lCompanion() As Boolean = New Boolean(tabMembers.Item(indMemberEnCours).LoadCases.Count - 1) {}
        Dim tit As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCOMBINAISONS")
        Dim tabMessage As New Dictionary(Of String, String)
        Dim strDescription As String
        Dim MyCombinaison As cls_Combinaison

        tit.CreationBloc(tabMessage)

        Dim strULSName() As String = New String() {"ULS", "SLS", "(Auto)", "FIRE"}

        ' All four lookups share one Try. The first missing key stops the rest, and the names from
        ' that point on keep their English defaults.
        Try : strULSName(0) = tabMessage.Item("COMBULS") : strULSName(1) = tabMessage.Item("COMBSLS") : strULSName(2) = tabMessage.Item("AUTO") : strULSName(3) = tabMessage.Item("COMBFLS") : Catch ex As Exception : Finally : tabMessage.Clear() : End Try

        '----------------------------------------------
        ' LA LISTE DES COMBINAISONS EST REDEFINIE
        '----------------------------------------------
        Dim No_ComboNat_ELU As Integer = 0
        Dim No_ComboNat_ELS As Integer = 0
        Dim No_ComboNat_FIRE As Integer = 0
        NombreDeCas = tabMembers.Item(indMemberEnCours).LoadCases.Count

        '------------------------
        ' Cas du ELU et ELS mono
        '------------------------
        If NombreDeCas = 1 Then

            '--------------
            ' Cas du ELU
            '--------------
            No_ComboNat_ELU += 1
            ' With a single load case, only the permanent case is combined, once with GammaGSup
            ' and once with GammaGInf. Leading index 1 is passed even though no case 1 exists.
            tabIncrementation(0) = tabMembers.Item(indMemberEnCours).Gamma.GammaGSup
            ' Names are the prefix, a two-digit number and the "(Auto)" label: "ULS03 (Auto)",
            ' then "ULS10 (Auto)" once the number reaches 10. The counter keeps rising across all
            ' leading cases.
            If No_ComboNat_ELU < 10 Then
                strDescription = strULSName(0) & "0" & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.GSup, 1, True, tabIncrementation, True, Enum_FirePsi.None)
            Else
                strDescription = strULSName(0) & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.GSup, 1, True, tabIncrementation, True, Enum_FirePsi.None)
            End If
            MyCombinaisonsELU.Add(MyCombinaison)

            No_ComboNat_ELU += 1
            tabIncrementation(0) = tabMembers.Item(indMemberEnCours).Gamma.GammaGInf
            If No_ComboNat_ELU < 10 Then
                strDescription = strULSName(0) & "0" & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.Ginf, 1, True, tabIncrementation, True, Enum_FirePsi.None)
            Else
                strDescription = strULSName(0) & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.Ginf, 1, True, tabIncrementation, True, Enum_FirePsi.None)
            End If
            MyCombinaisonsELU.Add(MyCombinaison)

        End If

        '------------------------
        ' Cas du ELU et ELS multi
        '------------------------
        EtendreCombiNat = True
        ' Each variable case j leads in turn. Factors and companion flags 1..N-1 are cleared
        ' first, which also removes the previous leader's factor.
        For j As Integer = 1 To NombreDeCas - 1
            For iCas As Integer = 1 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
                tabIncrementation(iCas) = 0
                lCompanion(iCas) = False
            Next iCas
            '----------------------------------
            ' Ajout de la combinaison naturelle
            '----------------------------------
            No_ComboNat_ELU += 1
            ' The first two combinations for each leader have no companions: the permanent case at
            ' GammaGSup or GammaGInf, plus case j at GammaQ.
            tabIncrementation(0) = tabMembers.Item(indMemberEnCours).Gamma.GammaGSup
            tabIncrementation(j) = tabMembers.Item(indMemberEnCours).Gamma.GammaQ
            If No_ComboNat_ELU < 10 Then
                strDescription = strULSName(0) & "0" & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.GSup, j, True, tabIncrementation, True, Enum_FirePsi.None)
            Else
                strDescription = strULSName(0) & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.GSup, j, True, tabIncrementation, True, Enum_FirePsi.None)
            End If
            MyCombinaisonsELU.Add(MyCombinaison)
            No_ComboNat_ELU += 1
            tabIncrementation(0) = tabMembers.Item(indMemberEnCours).Gamma.GammaGInf
            tabIncrementation(j) = tabMembers.Item(indMemberEnCours).Gamma.GammaQ
            If No_ComboNat_ELU < 10 Then
                strDescription = strULSName(0) & "0" & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.Ginf, j, True, tabIncrementation, True, Enum_FirePsi.None)
            Else
                strDescription = strULSName(0) & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.Ginf, j, True, tabIncrementation, True, Enum_FirePsi.None)
            End If
            MyCombinaisonsELU.Add(MyCombinaison)

            EtendreCombiNat = True
            ' The loop counts through companion subsets like a binary counter. With four cases (0
            ' permanent) and j = 1, the companion sets are {3}, {2}, then {2,3}, after which no
            ' candidate remains. That is 2^(N-2)-1 subsets, each emitted as a GSup and a GInf
            ' combination. Each leader thus gives 2*2^(N-2) ULS combinations, or (N-1)*2^(N-1) in
            ' all: 24 for N = 4.
            While EtendreCombiNat
                EtendreCombiNat = False
                ' This scans the companion cases from the highest index down and stops at the
                ' first one not yet included, skipping the leading case j. lCompanion marks which
                ' cases are present in the current combination.
                For kf = tabMembers.Item(indMemberEnCours).LoadCases.Count - 1 To 1 Step -1
                    If kf <> j And Not lCompanion(kf) Then
                        EtendreCombiNat = True
                        Exit For
                    End If
                Next kf
                If EtendreCombiNat Then
                    ' Clearing the cases above kf works like the carry in the counter. After {3},
                    ' choosing kf = 2 clears 3 to give {2}. The leader j is skipped so that its
                    ' factor survives.
                    For iRaz As Integer = kf + 1 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
                        If iRaz <> j Then
                            tabIncrementation(iRaz) = 0
                            lCompanion(iRaz) = False
                        End If
                    Next iRaz
                    lCompanion(kf) = True
                    No_ComboNat_ELU += 1
                    tabIncrementation(0) = tabMembers.Item(indMemberEnCours).Gamma.GammaGSup
                    tabIncrementation(j) = tabMembers.Item(indMemberEnCours).Gamma.GammaQ
                    ' A newly added companion gets GammaQ times its Psi0: for example, 1.5*0.7 =
                    ' 1.05. Companions that are already included keep the factors they were given
                    ' earlier.
                    tabIncrementation(kf) = tabMembers.Item(indMemberEnCours).Gamma.GammaQ * tabMembers.Item(indMemberEnCours).LoadCases.Item(kf).Psi0

                    If No_ComboNat_ELU < 10 Then
                        strDescription = strULSName(0) & "0" & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.GSup, j, True, tabIncrementation, True, Enum_FirePsi.None)
                    Else
                        strDescription = strULSName(0) & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.GSup, j, True, tabIncrementation, True, Enum_FirePsi.None)
                    End If
                    MyCombinaisonsELU.Add(MyCombinaison)

                    No_ComboNat_ELU += 1
                    tabIncrementation(0) = tabMembers.Item(indMemberEnCours).Gamma.GammaGInf
                    tabIncrementation(j) = tabMembers.Item(indMemberEnCours).Gamma.GammaQ
                    tabIncrementation(kf) = tabMembers.Item(indMemberEnCours).Gamma.GammaQ * tabMembers.Item(indMemberEnCours).LoadCases(kf).Psi0
                    If No_ComboNat_ELU < 10 Then
                        strDescription = strULSName(0) & "0" & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.Ginf, j, True, tabIncrementation, True, Enum_FirePsi.None)
                    Else
                        strDescription = strULSName(0) & CStr(No_ComboNat_ELU) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.Ginf, j, True, tabIncrementation, True, Enum_FirePsi.None)
                    End If
                    MyCombinaisonsELU.Add(MyCombinaison)

                End If
            End While
        Next j

        '--------------------------
        ' Cas du ELS Rare mono
        '--------------------------

        If NombreDeCas = 1 Then
            No_ComboNat_ELS = No_ComboNat_ELS + 1
            ' The single-case SLS combination puts the permanent case at factor 1.
            tabIncrementation(0) = 1
            If No_ComboNat_ELS < 10 Then
                strDescription = strULSName(1) & "0" & CStr(No_ComboNat_ELS) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, 1, True, tabIncrementation, True, Enum_FirePsi.None)
            Else
                strDescription = strULSName(1) & CStr(No_ComboNat_ELS) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, 1, True, tabIncrementation, True, Enum_FirePsi.None)
            End If
            MyCombinaisonsELS.Add(MyCombinaison)
        End If
        '------------------------
        ' Cas du ELS Rare multi
        '------------------------
        EtendreCombiNat = True
        For j As Integer = 1 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
            For iCas As Integer = 1 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
                tabIncrementation(iCas) = 0
                lCompanion(iCas) = False
            Next iCas
            No_ComboNat_ELS += 1
            tabIncrementation(0) = 1
            ' In the SLS combinations, the permanent and leading cases carry factor 1 and each
            ' companion carries its Psi0, for example 0.7. The companion subsets are enumerated
            ' exactly as in the ULS loop, giving one combination per subset.
            tabIncrementation(j) = 1
            If No_ComboNat_ELS < 10 Then
                strDescription = strULSName(1) & "0" & CStr(No_ComboNat_ELS) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.None)
            Else
                strDescription = strULSName(1) & CStr(No_ComboNat_ELS) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.None)
            End If
            MyCombinaisonsELS.Add(MyCombinaison)
            EtendreCombiNat = True
            While EtendreCombiNat
                EtendreCombiNat = False
                For kf = tabMembers.Item(indMemberEnCours).LoadCases.Count - 1 To 1 Step -1
                    If kf <> j And Not lCompanion(kf) Then
                        EtendreCombiNat = True
                        Exit For
                    End If
                Next kf
                If EtendreCombiNat Then
                    ' The slots above kf are cleared before kf is set, as in the ULS loop.
                    For iRaz As Integer = kf + 1 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
                        If iRaz <> j Then
                            tabIncrementation(iRaz) = 0
                            lCompanion(iRaz) = False
                        End If
                    Next iRaz
                    lCompanion(kf) = True
                    No_ComboNat_ELS += 1
                    tabIncrementation(0) = 1
                    tabIncrementation(j) = 1
                    tabIncrementation(kf) = tabMembers.Item(indMemberEnCours).LoadCases.Item(kf).Psi0
                    If No_ComboNat_ELS < 10 Then
                        strDescription = strULSName(1) & "0" & CStr(No_ComboNat_ELS) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.None)
                    Else
                        strDescription = strULSName(1) & CStr(No_ComboNat_ELS) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.None)
                    End If
                    MyCombinaisonsELS.Add(MyCombinaison)
                End If
            End While
        Next j

        '--------------------------
        ' Cas du ELS Fire mono
        '--------------------------
        If NombreDeCas = 1 Then
            No_ComboNat_FIRE = No_ComboNat_FIRE + 1
            tabIncrementation(0) = 1
            If No_ComboNat_FIRE < 10 Then
                strDescription = strULSName(3) & "0" & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, 1, True, tabIncrementation, True, Enum_FirePsi.None)
            Else
                strDescription = strULSName(3) & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, 1, True, tabIncrementation, True, Enum_FirePsi.None)
            End If
            MyCombinaisonsELF.Add(MyCombinaison)
        End If
        '--------------------------
        ' Cas du ELS Fire multi
        '--------------------------
        EtendreCombiNat = True
        For j As Integer = 1 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
            For iCas As Integer = 1 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
                tabIncrementation(iCas) = 0
                lCompanion(iCas) = False
            Next iCas
            No_ComboNat_FIRE += 1
            tabIncrementation(0) = 1
            ' Each fire leader is emitted twice, first at its Psi1 (tagged Psi11) and then at its
            ' Psi2 (tagged Psi21). The permanent case stays at 1. Per leader this gives 2 +
            ' 2*(2^(N-2)-1) fire combinations.
            tabIncrementation(j) = tabMembers.Item(indMemberEnCours).LoadCases.Item(j).Psi1
            If No_ComboNat_FIRE < 10 Then
                strDescription = strULSName(3) & "0" & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.Psi11)
            Else
                strDescription = strULSName(3) & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.Psi11)
            End If
            MyCombinaisonsELF.Add(MyCombinaison)

            No_ComboNat_FIRE += 1
            ' Only the leader's factor changes for the second combination. The permanent factor of
            ' 1 set just above is still in place.
            tabIncrementation(j) = tabMembers.Item(indMemberEnCours).LoadCases.Item(j).Psi2
            If No_ComboNat_FIRE < 10 Then
                strDescription = strULSName(3) & "0" & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.Psi21)
            Else
                strDescription = strULSName(3) & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.Psi21)
            End If
            MyCombinaisonsELF.Add(MyCombinaison)

            EtendreCombiNat = True
            While EtendreCombiNat
                EtendreCombiNat = False
                For kf = tabMembers.Item(indMemberEnCours).LoadCases.Count - 1 To 1 Step -1
                    If kf <> j And Not lCompanion(kf) Then
                        EtendreCombiNat = True
                        Exit For
                    End If
                Next kf
                If EtendreCombiNat Then
                    ' The slots above kf are cleared before kf is set, as in the ULS loop.
                    For iRaz As Integer = kf + 1 To tabMembers.Item(indMemberEnCours).LoadCases.Count - 1
                        If iRaz <> j Then
                            tabIncrementation(iRaz) = 0
                            lCompanion(iRaz) = False
                        End If
                    Next iRaz
                    lCompanion(kf) = True
                    No_ComboNat_FIRE += 1
                    tabIncrementation(0) = 1
                    ' A companion whose Psi2 is 0 is still marked as included in lCompanion,
                    ' so the search above moves on to the next case.
                    tabIncrementation(kf) = tabMembers.Item(indMemberEnCours).LoadCases.Item(kf).Psi2
                    ' The leader goes back to Psi1 because the previous emission left its Psi2 in
                    ' that slot.
                    tabIncrementation(j) = tabMembers.Item(indMemberEnCours).LoadCases.Item(j).Psi1
                    If No_ComboNat_FIRE < 10 Then
                        strDescription = strULSName(3) & "0" & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.Psi11)
                    Else
                        strDescription = strULSName(3) & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.Psi11)
                    End If
                    MyCombinaisonsELF.Add(MyCombinaison)

                    No_ComboNat_FIRE += 1
                    tabIncrementation(j) = tabMembers.Item(indMemberEnCours).LoadCases.Item(j).Psi2
                    If No_ComboNat_FIRE < 10 Then
                        strDescription = strULSName(3) & "0" & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.Psi21)
                    Else
                        strDescription = strULSName(3) & CStr(No_ComboNat_FIRE) & " " & strULSName(2)
                        MyCombinaison = New cls_Combinaison(strDescription, String.Empty, Enum_TypeOfG.G, j, True, tabIncrementation, True, Enum_FirePsi.Psi21)
                    End If
                    MyCombinaisonsELF.Add(MyCombinaison)
                End If
            End While
        Next j
    End Sub

    ''' <summary>
    ''' Secondaire and Revision are joined with no separator. Principal 3, Secondaire 1 and Revision
    ''' 2 give "v 3.12", and Beta 4 adds " Beta 4".
    ''' </summary>
    Function GetVersion() As String
        Dim strBeta As String = String.Empty
        If VersionMEMBER.Beta > 0 Then strBeta = " Beta " & CStr(VersionMEMBER.Beta)
        GetVersion = "v " & CStr(VersionMEMBER.Principal) & "." & CStr(VersionMEMBER.Secondaire) & CStr(VersionMEMBER.Revision) & strBeta
    End Function

    Function GetVersionDbl() As Double
        ' Matches the text form only while both minor parts are single digits: 3 + 1/10 + 2/100 =
        ' 3.12.
        GetVersionDbl = VersionMEMBER.Principal + VersionMEMBER.Secondaire / 10 + VersionMEMBER.Revision / 100
    End Function

#End Region

#Region "Recouvrement"

    ''' <summary>
    ''' Looks up a minimum value for the structural and exposure class pair. Any pair not listed,
    ''' including an unlisted structural class, leaves valMin at 0.
    ''' </summary>
    Function Cnom(ByVal MyStructuralClass As Enum_StructuralClass, ByVal MyExposureClass As Enum_ExposureClass, ByVal MyLongDiameter As Enum_LongDiameters) As Double
        Dim valMin As Integer
        ' Case S1
        Select Case MyStructuralClass

            Case Enum_StructuralClass.S1

                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        valMin = 10
                    Case Enum_ExposureClass.XC1
                        valMin = 10
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        valMin = 10

                    Case Enum_ExposureClass.XC4
                        valMin = 15
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        valMin = 20
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        valMin = 25
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        valMin = 30
                End Select

            Case Enum_StructuralClass.S2
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        valMin = 10
                    Case Enum_ExposureClass.XC1
                        valMin = 10
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        valMin = 15
                    Case Enum_ExposureClass.XC4
                        valMin = 20
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        valMin = 25
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        valMin = 30
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        valMin = 35
                End Select

            Case Enum_StructuralClass.S3
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        valMin = 10
                    Case Enum_ExposureClass.XC1
                        valMin = 10
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        valMin = 20
                    Case Enum_ExposureClass.XC4
                        valMin = 25
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        valMin = 30
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        valMin = 35
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        valMin = 40
                End Select

            Case Enum_StructuralClass.S4
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        valMin = 10
                    Case Enum_ExposureClass.XC1
                        valMin = 15
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        valMin = 25
                    Case Enum_ExposureClass.XC4
                        valMin = 30
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        valMin = 35
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        valMin = 40
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        valMin = 45
                End Select

            Case Enum_StructuralClass.S5
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        valMin = 15
                    Case Enum_ExposureClass.XC1
                        valMin = 20
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        valMin = 30
                    Case Enum_ExposureClass.XC4
                        valMin = 35
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        valMin = 40
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        valMin = 45
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        valMin = 50
                End Select

            Case Enum_StructuralClass.S6
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        valMin = 20
                    Case Enum_ExposureClass.XC1
                        valMin = 25
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        valMin = 35
                    Case Enum_ExposureClass.XC4
                        valMin = 40
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        valMin = 45
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        valMin = 50
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        valMin = 55
                End Select
        End Select

        ' The bar diameter is scaled by the factor of length unit index 2 and compared with
        ' valMin. The larger of the two, plus 10, is divided by that same factor. For class S4 and
        ' XC4, valMin is 30. A scaled diameter of 20 gives (30 + 10) divided by the factor, and
        ' one of 32 gives 42 divided by the factor.
        Cnom = (Max(valMin * 1.0, LongDiameters(MyLongDiameter) * kLengthUnits(2)) + 10) / kLengthUnits(2)

    End Function


#End Region

#Region "Matériau de protection au feu"

    ''' <summary>
    ''' Parses the protection material file into three lists keyed by protection type, which are
    ''' rebuilt first. A block is "#name", a type word, a minimum thickness, three point counts,
    ''' then that many "x, y" lines for the CP, Lambda and Rho tables in turn.
    ''' SaveProtectionMaterials writes this same layout.
    ''' </summary>
    Sub InitialiseProtectionMaterial(ByVal NomFichier As String)

        ProtectionMaterials.Clear()
        ProtectionMaterials.Add(Enum_FireProtection.Contour, New List(Of cls_ProtectionMaterial))
        ProtectionMaterials.Add(Enum_FireProtection.Hollow, New List(Of cls_ProtectionMaterial))
        ProtectionMaterials.Add(Enum_FireProtection.Paint, New List(Of cls_ProtectionMaterial))

        Dim NewMaterial As New cls_ProtectionMaterial
        Dim lDataValid As Boolean = True
        Dim strValeur As String = String.Empty
        Dim Ligne As String = String.Empty
        Dim TypeMaterial As Enum_FireProtection
        Dim itemProtection As cls_ProtectionMaterial

        Try
            Using MaterialFile As New StreamReader(NomFichier)

                Do
                    Ligne = MaterialFile.ReadLine
                    If Not Ligne Is Nothing Then
                        ' Only lines that begin with "#" start a block. Every other line between
                        ' blocks, such as the saved file's title line and blank separators, is
                        ' read and ignored.
                        If Ligne.IndexOf("#") = 0 Then
                            NewMaterial.Name = Ligne.Remove(0, 1)

                            ' lDataValid is never reset per block, so after the first error later
                            ' blocks only get a name. Nothing more is added, and one message is
                            ' shown at the end.
                            If lDataValid Then
                                Ligne = MaterialFile.ReadLine
                                ' The type word is trimmed and compared in upper case: FLOCAGE,
                                ' CAISSON or INTUMESCENTE. Any other word marks the file invalid.
                                Select Case Ligne.ToUpper.Trim
                                    Case "FLOCAGE"
                                        TypeMaterial = Enum_FireProtection.Contour
                                    Case "CAISSON"
                                        TypeMaterial = Enum_FireProtection.Hollow
                                    Case "INTUMESCENTE"
                                        TypeMaterial = Enum_FireProtection.Paint
                                    Case Else : lDataValid = False
                                End Select
                            End If

                            If lDataValid Then
                                Ligne = MaterialFile.ReadLine
                                ' Turning "D" into "E" makes an exponent written as 1.5D+02 parse
                                ' as 1.5E+02.
                                Ligne = Ligne.Replace("D", "E")
                            End If
                            ' The minimum thickness must be numeric and strictly above 0.
                            lDataValid = lDataValid AndAlso ValideSaisieTextBox(Ligne, True, False, 0, False, False, 0, False, NewMaterial.ThicknessMin) = 0
                            If lDataValid Then Ligne = MaterialFile.ReadLine

                            ' Each table needs a whole-number point count of at least 2.
                            If lDataValid AndAlso ValideSaisieTextBox(Ligne, True, True, 2, False, False, 0, True, NewMaterial.nbPointsCP) = 0 Then
                            Else
                                lDataValid = False
                            End If
                            If lDataValid Then Ligne = MaterialFile.ReadLine

                            If lDataValid AndAlso ValideSaisieTextBox(Ligne, True, True, 2, False, False, 0, True, NewMaterial.nbPointsLambda) = 0 Then
                            Else
                                lDataValid = False
                            End If
                            If lDataValid Then Ligne = MaterialFile.ReadLine

                            If lDataValid AndAlso ValideSaisieTextBox(Ligne, True, True, 2, False, False, 0, True, NewMaterial.nbPointsRho) = 0 Then
                            Else
                                lDataValid = False
                            End If

                            If lDataValid Then
                                ' Each table is a 2-by-n array: row 0 holds the x values and row 1
                                ' the y values. A count of 3 gives indexes (0..1, 0..2).
                                ReDim NewMaterial.CP(1, NewMaterial.nbPointsCP - 1)
                                For iPt As Integer = 0 To NewMaterial.nbPointsCP - 1
                                    If lDataValid Then
                                        Ligne = MaterialFile.ReadLine
                                        Ligne = Ligne.Replace("D", "E")
                                    End If
                                    If lDataValid Then
                                        ' Each point line is split at its first comma. Both parts
                                        ' must be numeric and at least 0.
                                        strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim
                                        If ValideSaisieTextBox(strValeur, True, True, 0, False, False, 0, False, NewMaterial.CP(0, iPt)) = 0 Then
                                            strValeur = Ligne.Substring(Ligne.IndexOf(",") + 1).Trim
                                            If ValideSaisieTextBox(strValeur, True, True, 0, False, False, 0, False, NewMaterial.CP(1, iPt)) = 0 Then
                                            Else
                                                lDataValid = False
                                            End If
                                        Else
                                            lDataValid = False
                                        End If
                                    End If
                                Next iPt

                                ReDim NewMaterial.Lambda(1, NewMaterial.nbPointsLambda - 1)
                                For iPt As Integer = 0 To NewMaterial.nbPointsLambda - 1
                                    If lDataValid Then
                                        Ligne = MaterialFile.ReadLine
                                        Ligne = Ligne.Replace("D", "E")
                                    End If
                                    If lDataValid Then
                                        strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim
                                        If ValideSaisieTextBox(strValeur, True, True, 0, False, False, 0, False, NewMaterial.Lambda(0, iPt)) = 0 Then
                                            strValeur = Ligne.Substring(Ligne.IndexOf(",") + 1).Trim
                                            If ValideSaisieTextBox(strValeur, True, True, 0, False, False, 0, False, NewMaterial.Lambda(1, iPt)) = 0 Then
                                            Else
                                                lDataValid = False
                                            End If
                                        Else
                                            lDataValid = False
                                        End If
                                    End If
                                Next iPt

                                ReDim NewMaterial.Rho(1, NewMaterial.nbPointsRho - 1)
                                For iPt As Integer = 0 To NewMaterial.nbPointsRho - 1
                                    If lDataValid Then
                                        Ligne = MaterialFile.ReadLine
                                        Ligne = Ligne.Replace("D", "E")
                                    End If
                                    If lDataValid Then
                                        strValeur = Ligne.Substring(0, Ligne.IndexOf(",")).Trim
                                        If ValideSaisieTextBox(strValeur, True, True, 0, False, False, 0, False, NewMaterial.Rho(0, iPt)) = 0 Then
                                            strValeur = Ligne.Substring(Ligne.IndexOf(",") + 1).Trim
                                            If ValideSaisieTextBox(strValeur, True, True, 0, False, False, 0, False, NewMaterial.Rho(1, iPt)) = 0 Then
                                            Else
                                                lDataValid = False
                                            End If
                                        Else
                                            lDataValid = False
                                        End If
                                    End If
                                Next iPt
                            End If

                            If lDataValid Then
                                ' A material that IsTheSame judges equal to one already in the
                                ' same type's list marks the file invalid. This also stops the
                                ' loading of all later blocks.
                                For Each itemProtection In ProtectionMaterials(TypeMaterial)
                                    If itemProtection.IsTheSame(NewMaterial) Then
                                        lDataValid = False
                                        Exit For
                                    End If
                                Next
                            End If

                            If lDataValid Then
                                ' A new object built from NewMaterial is stored, and NewMaterial
                                ' is reused as the scratch record for the next block.
                                ProtectionMaterials(TypeMaterial).Add(New cls_ProtectionMaterial(NewMaterial))
                            End If

                        End If
                    End If
                Loop While Not Ligne Is Nothing

                MaterialFile.Close()
            End Using

        Catch ex As Exception
            lDataValid = False
        Finally

        End Try

        ' The message uses the "#MESSAGEERREURS" key ERRMATERIAL, with an English fallback, and
        ' names FileMEMBER.ProtectionMaterial.
        If Not lDataValid Then
            Dim strMessage As String
            Dim filler As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            Dim tabMessage As New Dictionary(Of String, String)

            filler.CreationBloc(tabMessage)
            strMessage = "Error in reading the database of protection materials"
            Try : strMessage = tabMessage.Item("ERRMATERIAL") : Catch ex As Exception : Finally : tabMessage.Clear() : End Try
            MsgBox(strMessage & " " & FileMEMBER.ProtectionMaterial, MsgBoxStyle.Critical)
        End If

    End Sub


    ''' <summary>
    ''' Writes every material in the block layout that InitialiseProtectionMaterial reads. The For
    ''' steps through every enum value from Contour to Paint, so each value in that range must be a
    ''' key of ProtectionMaterials. InitialiseProtectionMaterial adds exactly those three.
    ''' </summary>
    Sub SaveProtectionMaterials()

        Dim strLines As New List(Of String)
        strLines.Add("Database for fire protection material")

        Dim strValeur As String
        For Item As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
            For Each itemMaterial As cls_ProtectionMaterial In ProtectionMaterials(Item)
                strLines.Add(String.Empty)
                strLines.Add("#" & itemMaterial.Name)
                ' The type words written here are the ones the reader compares in upper case.
                Select Case Item
                    Case Enum_FireProtection.Contour
                        strLines.Add("Flocage")
                    Case Enum_FireProtection.Hollow
                        strLines.Add("Caisson")
                    Case Else
                        strLines.Add("Intumescente")
                End Select

                With itemMaterial
                    ' The thickness is written with "." whatever the system separator. The
                    ' reader's validation swaps that first separator back.
                    strLines.Add(CStr(.ThicknessMin).Replace(",", "."))
                    strLines.Add(CStr(.nbPointsCP))
                    strLines.Add(CStr(.nbPointsLambda))
                    strLines.Add(CStr(.nbPointsRho))
                    For iPt As Integer = 0 To .nbPointsCP - 1
                        ' Each x value is written as a whole number and left-padded with spaces to
                        ' the width of the table's last x. If the last CP x is 1200 (4
                        ' characters), 20 is written as "  20".
                        strValeur = Format(.CP(0, iPt), "0")
                        If strValeur.Length < Format(.CP(0, .nbPointsCP - 1), "0").Length Then
                            For iSpace As Integer = strValeur.Length To Format(.CP(0, .nbPointsCP - 1), "0").Length - 1
                                strValeur = " " & strValeur
                            Next
                        End If
                        ' The y value goes through CStr, then RealNumberFormat, then has ","
                        ' replaced by ".", so the file always uses "." as its separator.
                        strLines.Add(strValeur & ", " & RealNumberFormat(CStr(.CP(1, iPt))).Replace(",", "."))
                    Next
                    For iPt As Integer = 0 To .nbPointsLambda - 1
                        strValeur = Format(.Lambda(0, iPt), "0")
                        If strValeur.Length < Format(.Lambda(0, .nbPointsLambda - 1), "0").Length Then
                            For iSpace As Integer = strValeur.Length To Format(.Lambda(0, .nbPointsLambda - 1), "0").Length - 1
                                strValeur = " " & strValeur
                            Next
                        End If
                        strLines.Add(strValeur & ", " & RealNumberFormat(CStr(.Lambda(1, iPt))).Replace(",", "."))
                    Next
                    For iPt As Integer = 0 To .nbPointsRho - 1
                        strValeur = Format(.Rho(0, iPt), "0")
                        If strValeur.Length < Format(.Rho(0, .nbPointsRho - 1), "0").Length Then
                            For iSpace As Integer = strValeur.Length To Format(.Rho(0, .nbPointsRho - 1), "0").Length - 1
                                strValeur = " " & strValeur
                            Next
                        End If
                        strLines.Add(strValeur & ", " & RealNumberFormat(CStr(.Rho(1, iPt))).Replace(",", "."))
                    Next
                End With
            Next
        Next

        ' All the lines are written to the file in one call, after the whole list is built.
        WriteToTextFile(FileMEMBER.ProtectionMaterial, strLines)

    End Sub

#End Region

#Region "Durée de résistance au Feu"
    ''' <summary>
    ''' Returns the number carried in the enum member's name, such as 60 for R60. A value not listed
    ''' returns the Integer default, 0.
    ''' </summary>
    Function Duration(ByVal R As Enum_FireResistance) As Integer

        Select Case R
            Case Enum_FireResistance.R15
                Return 15
            Case Enum_FireResistance.R30
                Return 30
            Case Enum_FireResistance.R60
                Return 60
            Case Enum_FireResistance.R90
                Return 90
            Case Enum_FireResistance.R120
                Return 120
            Case Enum_FireResistance.R180
                Return 180
            Case Enum_FireResistance.R240
                Return 240
        End Select

    End Function
#End Region

End Module
