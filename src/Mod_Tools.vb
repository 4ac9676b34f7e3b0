Option Strict Off
Option Explicit On
Imports System.Math
Imports System.IO
Imports System.Runtime.InteropServices

''' <summary>
''' Shared helpers that validate typed numbers against limits and report failures beside a control
''' or grid cell, format values in the display units, read and write the settings, expert-mode,
''' welded-profile and fire-material files, generate load combinations and merge language files.
''' ValideSaisieTextBox is the common parser; the file readers pass it the target field as its ByRef
''' result and set a default when it returns non-zero. Readers and writers come in pairs, so a
''' layout change on one side must be mirrored on the other. Everything works on module-level state
''' such as the unit indexes, language tables, tabMembers and the catalogues.
''' </summary>
Module Mod_Tools
#Region "Different names"
    ''' <summary>
    ''' Builds the path of the interface language file. An empty tabLangue gives an empty string,
    ''' and an entry whose first two letters are "US" gives FileMEMBER.LangueUser. Otherwise the
    ''' code is the two characters after the last "_" of InformationMEMBER.Langue, or its first two
    ''' when there is no "_": Langue "FR" gives Installation\CommonName_FR.LNG. Read_INIFile assigns
    ''' Langue from tabLangue(indLangue) just before calling, which keeps the index and the text in
    ''' step.
    ''' </summary>
    Public Function GetLanguageFileName() As String
        If tabLangue.Count > 0 Then
            If tabLangue(indLangue).Substring(0, 2).ToUpper = "US" Then
                GetLanguageFileName = FileMEMBER.LangueUser
            Else
                GetLanguageFileName = DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & "_" & InformationMEMBER.Langue.Substring(InformationMEMBER.Langue.LastIndexOf("_") + 1, 2).ToUpper & ".LNG"
            End If
        Else
            GetLanguageFileName = String.Empty
        End If
    End Function

    ''' <summary>
    ''' Same rule as GetLanguageFileName for the calculation-sheet language, using tabLangueNDC,
    ''' indLangueNDC and FileMEMBER.LangueNDCUser with an "_NDC_" infix: LangueNDC "FR" gives
    ''' Installation\CommonName_NDC_FR.LNG.
    ''' </summary>
    Public Function GetLanguageNDCFileName() As String
        If tabLangueNDC.Count > 0 Then
            If tabLangueNDC(indLangueNDC).Substring(0, 2).ToUpper = "US" Then
                GetLanguageNDCFileName = FileMEMBER.LangueNDCUser
            Else
                GetLanguageNDCFileName = DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & "_NDC_" & InformationMEMBER.LangueNDC.Substring(InformationMEMBER.LangueNDC.LastIndexOf("_") + 1, 2).ToUpper & ".LNG"
            End If
        Else
            GetLanguageNDCFileName = String.Empty
        End If
    End Function

    ''' <summary>
    ''' Builds the help file path from InformationMEMBER.LangueHelp with the same two-letter rule,
    ''' e.g. "EN" gives Installation\CommonName_Help_EN.chm. There is no empty-table or "US" branch
    ''' here, so LangueHelp must hold at least two characters after its last "_", or at its start
    ''' when it has none.
    ''' </summary>
    Public Function GetHelpFileName() As String
        GetHelpFileName = DirectoryMEMBER.Installation & "\" & FileMEMBER.CommonName & "_Help_" & InformationMEMBER.LangueHelp.Substring(InformationMEMBER.LangueHelp.LastIndexOf("_") + 1, 2).ToUpper & ".chm"
    End Function
#End Region

#Region "Validation textbox range"
    ''' <summary>
    ''' Parses txtSaisie and checks it against optional limits, returning 0 when accepted, -1 for
    ''' empty text, -2 for non-numeric text, -3 below the minimum, -4 above the maximum and -5 when
    ''' a whole number is required but the value has a fraction. The checks run in that order, so a
    ''' value both out of range and fractional reports -3 or -4. ValNum is written as soon as the
    ''' text is numeric, before the range checks, so on -3, -4 or -5 it already holds the rejected
    ''' value; Read_INIFile relies on this and then overwrites the field with a default.
    ''' </summary>
    Public Function ValideSaisieTextBox(ByRef txtSaisie As String, ByVal lMin As Boolean, ByVal lEqualMin As Boolean, ByVal ValMin As Double, ByVal lMax As Boolean, ByVal lEqualMax As Boolean, ByVal ValMax As Double, ByVal lInteger As Boolean, ByRef ValNum As Double) As Integer
        Dim txtSaisieAux As String
        ' The other decimal separator is swapped for MyConst.SEPARATEURDECIMAL first, so "1.5" and
        ' "1,5" are both accepted whichever separator is configured; only the first such character
        ' is swapped.
        txtSaisieAux = RealNumberFormat(txtSaisie)
        If txtSaisieAux = String.Empty Then
            Return -1
        ElseIf Not IsNumeric(txtSaisieAux) Then
            Return -2
        End If
        ' Implicit String to Double conversion allowed by Option Strict Off; it follows the
        ' current culture, which is why the separator is normalised above.
        ValNum = txtSaisieAux
        If lMin Then
            ' lEqualMin True lets the minimum itself pass, so only values below it fail; False
            ' makes the bound strict, so a value equal to it fails too. The 0.00001 tolerance
            ' applies: with ValMin 1, 0.999995 passes when lEqualMin is True and 1.000005 fails
            ' when it is False.
            If lEqualMin AndAlso IsSmaller(ValNum, ValMin) _
                OrElse Not lEqualMin AndAlso IsSmallerOrEqual(ValNum, ValMin) Then
                Return -3
            End If
        End If
        If lMax Then
            ' Mirror of the minimum test: lEqualMax True allows the maximum, False makes it
            ' strict, with the same tolerance; with ValMax 100 and a strict bound, 99.999995 is
            ' already treated as equal and returns -4.
            If lEqualMax AndAlso IsGreater(ValNum, ValMax) _
                OrElse Not lEqualMax AndAlso IsGreaterOrEqual(ValNum, ValMax) Then
                Return -4
            End If
        End If
        ' CInt rounds to a whole number, so any fraction makes the two sides differ: "2.5" gives 2
        ' against 2.5 and returns -5, while "3" or "3.0" pass.
        If lInteger AndAlso CDbl(txtSaisieAux) <> CInt(txtSaisieAux) Then
            Return -5
        End If
        Return 0
    End Function

    ''' <summary>
    ''' Validates a text box's text and, on failure, puts the matching message on the ErrorProvider;
    ''' lOk receives True only for result 0. VMin and VMax are multiplied by kUnit before the check,
    ''' so the limits are compared, and printed, in the same unit as the typed text. No whole-number
    ''' check is requested, so -5 never occurs here, and a result of 0 writes nothing to the
    ''' provider.
    ''' </summary>
    Public Sub GestionErreurTextBox(ByRef MyTextBox As TextBox, _
                                    ByRef MyErrorProv As ErrorProvider, _
                                    ByVal VMin As Single, ByVal lMin As Boolean, ByVal lEqualMin As Boolean, _
                                    ByVal VMax As Single, ByVal lMax As Boolean, ByVal lEqualMax As Boolean, _
                                    ByVal kUnit As Double, _
                                    ByRef lOk As Boolean, _
                                    ByVal Symbole As String, ByVal strErrValeur As String, ByVal strErrValNum As String, ByVal strErrValHLim As String, ByVal Unite As String)
        'Vérification de la validité de la valeur saisie
        Dim ValNum, Valmin2, ValMax2 As Double
        Dim iValid As Integer
        ' Example: VMin 0.5 with kUnit 1000 gives a limit of 500 in the text box's unit.
        Valmin2 = VMin * kUnit
        ValMax2 = VMax * kUnit

        iValid = ValideSaisieTextBox _
            (MyTextBox.Text, lMin, lEqualMin, Valmin2, lMax, lEqualMax, ValMax2, False, ValNum)
        Select Case iValid
            Case -1 : MyErrorProv.SetError(MyTextBox, strErrValeur)
            Case -2 : MyErrorProv.SetError(MyTextBox, strErrValNum)
            Case -3, -4
                ' The limit message reads "strErrValHLim : min Unite <= Symbole < max Unite", each
                ' side present only when its limit is active: a non-strict minimum of 0 and a
                ' strict maximum of 10 with Symbole "L" and Unite "m" give "... : 0 m <= L < 10
                ' m".
                Dim ErrorText As String = strErrValHLim & " : "
                If lMin Then
                    ' GetStringInUnit with Enum_TypeOfVariable.None applies no factor and no unit
                    ' and keeps at most three decimals with trailing zeros removed, so 0 prints as
                    ' "0"; the unit text is appended from Unite instead.
                    ErrorText = ErrorText & GetStringInUnit(Valmin2, Enum_TypeOfVariable.None, False) & " " & Unite
                    If lEqualMin Then
                        ErrorText = ErrorText & " <= "
                    Else
                        ErrorText = ErrorText & " < "
                    End If
                End If
                ErrorText = ErrorText & Symbole
                If lMax Then
                    If lEqualMax Then
                        ErrorText = ErrorText & " <= "
                    Else
                        ErrorText = ErrorText & " < "
                    End If
                    ErrorText = ErrorText & GetStringInUnit(ValMax2, Enum_TypeOfVariable.None, False) & " " & Unite
                End If
                MyErrorProv.SetError(MyTextBox, ErrorText)
        End Select
        lOk = (iValid = 0)
    End Sub

    ''' <summary>
    ''' Shows on any control the message for a code already returned by ValideSaisieTextBox,
    ''' including -5 for a fraction where a whole number is needed. VMin and VMax go through
    ''' GetStringInUnit with UnitType and the unit shown, which multiplies them by the display
    ''' factor of that kind and appends its symbol, so the caller passes them without conversion. A
    ''' code of 0 writes nothing.
    ''' </summary>
    Public Sub ErrorTextBox(ByRef MyControl As Control, ByVal iValid As Integer, ByRef MyErrorProv As ErrorProvider, _
                               ByVal lMin As Boolean, ByVal lEgalMin As Boolean, ByVal VMin As Double, _
                               ByVal lMax As Boolean, ByVal lEgalMax As Boolean, ByVal VMax As Double, _
                               ByVal UnitType As Enum_TypeOfVariable, _
                               ByVal Symbole As String, _
                               ByVal strErrValeur As String, ByVal strErrValNum As String, ByVal strErrValLim As String, ByVal strErrValInt As String)
        Select Case iValid
            Case -1 : MyErrorProv.SetError(MyControl, strErrValeur)
            Case -2 : MyErrorProv.SetError(MyControl, strErrValNum)
            Case -3, -4
                Dim ErrorText As String = strErrValLim & " : "
                If lMin Then
                    ErrorText = ErrorText & GetStringInUnit(VMin, UnitType, True)
                    If lEgalMin Then
                        ErrorText = ErrorText & " <= "
                    Else
                        ErrorText = ErrorText & " < "
                    End If
                End If
                ErrorText = ErrorText & Symbole
                If lMax Then
                    If lEgalMax Then
                        ErrorText = ErrorText & " <= "
                    Else
                        ErrorText = ErrorText & " < "
                    End If
                    ErrorText = ErrorText & GetStringInUnit(VMax, UnitType, True)
                End If
                MyErrorProv.SetError(MyControl, ErrorText)
            ' Reached only when the caller asked ValideSaisieTextBox for a whole number.
            Case -5 : MyErrorProv.SetError(MyControl, strErrValInt)
        End Select
    End Sub

    ''' <summary>
    ''' Same message building as ErrorTextBox, but the text goes into the cell's ErrorText, which
    ''' the grid shows as the cell's error icon and tooltip. The fore colour is set to ColorError
    ''' after the Select for every iValid, 0 included.
    ''' </summary>
    Public Sub ErrorDataGridView(ByVal MyCell As DataGridViewCell, ByVal iValid As Integer, _
                               ByVal lMin As Boolean, ByVal lEgalMin As Boolean, ByVal VMin As Double, _
                               ByVal lMax As Boolean, ByVal lEgalMax As Boolean, ByVal VMax As Double, _
                               ByVal UnitType As Enum_TypeOfVariable, _
                               ByVal Symbole As String, _
                               ByVal strErrValeur As String, ByVal strErrValNum As String, ByVal strErrValLim As String, ByVal strErrValInt As String)
        Select Case iValid
            Case -1 : MyCell.ErrorText = strErrValeur
            Case -2 : MyCell.ErrorText = strErrValNum
            Case -3, -4
                Dim ErrorText As String = strErrValLim & " : "
                If lMin Then
                    ErrorText = ErrorText & GetStringInUnit(VMin, UnitType, True)
                    If lEgalMin Then
                        ErrorText = ErrorText & " <= "
                    Else
                        ErrorText = ErrorText & " < "
                    End If
                End If
                ErrorText = ErrorText & Symbole
                If lMax Then
                    If lEgalMax Then
                        ErrorText = ErrorText & " <= "
                    Else
                        ErrorText = ErrorText & " < "
                    End If
                    ErrorText = ErrorText & GetStringInUnit(VMax, UnitType, True)
                End If
                MyCell.ErrorText = ErrorText
            Case -5 : MyCell.ErrorText = strErrValInt
        End Select
        MyCell.Style.ForeColor = ColorError
    End Sub

    ''' <summary>
    ''' Places the error icon left or right of the text box with 2 pixels of padding. BlinkStyle
    ''' belongs to the whole ErrorProvider, so NeverBlink applies to every control that provider
    ''' serves, not only MyTxtBox.
    ''' </summary>
    Public Sub PrepareErreurTextBox(ByVal MyErrPo As ErrorProvider, ByVal MyTxtBox As TextBox, ByVal booGauche As Boolean)
        If booGauche Then
            MyErrPo.SetIconAlignment(MyTxtBox, ErrorIconAlignment.MiddleLeft)
        Else
            MyErrPo.SetIconAlignment(MyTxtBox, ErrorIconAlignment.MiddleRight)
        End If
        MyErrPo.SetIconPadding(MyTxtBox, 2)
        MyErrPo.BlinkStyle = ErrorBlinkStyle.NeverBlink
    End Sub

    ''' <summary>
    ''' Replaces the first occurrence of the separator that is not configured with
    ''' MyConst.SEPARATEURDECIMAL; later occurrences stay as they are. With "," configured, "1.5"
    ''' becomes "1,5" and "1.000.5" becomes "1,000.5". A configured value other than "," or "."
    ''' returns the text unchanged. Callers may pass a Double, which Option Strict Off turns into
    ''' text first.
    ''' </summary>
    Public Function RealNumberFormat(ByVal Chaine As String) As String
        Dim BasculeDouble As Integer
        If MyConst.SEPARATEURDECIMAL = "," Then
            BasculeDouble = InStr(Chaine, ".")
            If BasculeDouble > 0 Then
                ' The Mid statement overwrites one character of the local copy; Chaine is ByVal,
                ' so the caller's variable keeps its text.
                Mid(Chaine, BasculeDouble, 1) = ","
            End If
        ElseIf MyConst.SEPARATEURDECIMAL = "." Then
            BasculeDouble = InStr(Chaine, ",")
            If BasculeDouble > 0 Then
                Mid(Chaine, BasculeDouble, 1) = "."
            End If
        End If
        RealNumberFormat = Chaine
    End Function
#End Region

#Region "Remove letter in string"
    ''' <summary>
    ''' Removes only the first "&amp;", so "Save &amp;&amp; exit" becomes "Save &amp; exit"; text
    ''' without "&amp;" is returned as it is.
    ''' </summary>
    Public Function TrimAnd(ByVal s As String) As String
        Dim pos As Integer
        pos = s.IndexOf("&")
        If pos >= 0 Then
            TrimAnd = s.Remove(pos, 1)
        Else
            TrimAnd = s
        End If
    End Function

    ''' <summary>
    ''' Drops one trailing "*", so "Project*" gives "Project" and "Project**" gives "Project*". The
    ''' title must not be empty, because its last character is indexed without a length check.
    ''' </summary>
    Public Function TitleWithoutStar(ByVal OldTitle As String) As String
        TitleWithoutStar = OldTitle
        If OldTitle(OldTitle.Length - 1) = "*" Then
            TitleWithoutStar = OldTitle.Substring(0, OldTitle.Length - 1)
        End If
    End Function
#End Region

#Region "Miscellaneous functions"

    ''' <summary>
    ''' Format text to obtain to have ten characters minumun and one space afterword
    ''' </summary>
    ''' <param name="txt">string to format</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function FormatASCII(ByVal txt As String) As String
        ' Short text is padded to eleven characters, since the loop runs from the current length
        ' to 10 inclusive: "1,5" (3 characters) gains 8 spaces. Numeric short text first has every
        ' comma turned into a point, while text of ten characters or more only gains one space and
        ' keeps its commas.
        If txt.Length < 10 Then
            If IsNumeric(txt) Then
                txt = txt.Replace(",", ".")
            End If
            For i As Integer = txt.Length To 10
                txt = txt + " "
            Next i
            Return txt
        Else
            Return txt & " "
        End If
    End Function

#End Region

#Region "Transform number format MAX 10 character / value"

    ''' <summary>
    ''' Converts a value into the display unit chosen for its kind, formats it with at most ten
    ''' significant digits and at most digitMax decimals, then strips trailing zeros. The factor
    ''' comes from kLengthUnits or kForceUnits, raised to a power for surfaces, moduli and inertias,
    ''' or combined by division or product for line loads, surface loads and moments. The unit text
    ''' starts with a space and is appended only when booShowUnit is True.
    ''' </summary>
    Public Function GetStringInUnit(ByVal Valeur As Double, Optional ByVal Type As Enum_TypeOfVariable = Enum_TypeOfVariable.None, Optional ByVal booShowUnit As Boolean = True) As String
        Dim lOk As Boolean = True
        Dim kUnit As Double
        Dim Unite As String
        Dim digitMax As Integer
        Dim Format As String
        Dim Value As Double
        Dim txt As String
        Dim lastNonZeroPos As Integer


        digitMax = 3
        Select Case Type
            Case Enum_TypeOfVariable.Length
                kUnit = kLengthUnits(indLengthUnit)
                Unite = " " & tabLengthUnits(indLengthUnit)
                ' Under Option Strict Off a True comparison counts as -1, so the decimals depend
                ' on the index: index 0 gives 4, index 1 gives 3 - 1 = 2, index 2 gives 3 - 2 = 1.
                ' Read_INIFile maps the settings symbols "M", "CM" and "MM" to indexes 0, 1 and 2.
                digitMax = -4 * (indLengthUnit = 0) - 3 * (indLengthUnit > 0) - indLengthUnit
            Case Enum_TypeOfVariable.Dimension
                kUnit = kLengthUnits(indDimensionUnit)
                Unite = " " & tabLengthUnits(indDimensionUnit)
                digitMax = -4 * (indDimensionUnit = 0) - 3 * (indDimensionUnit > 0) - indDimensionUnit
            Case Enum_TypeOfVariable.Surface
                ' The factor is the length factor raised to the same power as the exponent
                ' appended to the unit symbol: 2 here, then 3, 4 and 6 below.
                kUnit = kLengthUnits(indDimensionUnit) ^ 2
                Unite = " " & tabLengthUnits(indDimensionUnit) & "2"
                ' Surfaces, moduli and inertias use 3 - index decimals: 3, 2 or 1 for dimension
                ' indexes 0, 1 and 2.
                digitMax = 3 - indDimensionUnit
            Case Enum_TypeOfVariable.InertiaModulusCM3
                kUnit = kLengthUnits(indDimensionUnit) ^ 3
                Unite = " " & tabLengthUnits(indDimensionUnit) & "3"
                digitMax = 3 - indDimensionUnit
            Case Enum_TypeOfVariable.InertiaCM4
                kUnit = kLengthUnits(indDimensionUnit) ^ 4
                Unite = " " & tabLengthUnits(indDimensionUnit) & "4"
                digitMax = 3 - indDimensionUnit
            Case Enum_TypeOfVariable.InertiaCM6
                kUnit = kLengthUnits(indDimensionUnit) ^ 6
                Unite = " " & tabLengthUnits(indDimensionUnit) & "6"
                digitMax = 3 - indDimensionUnit
            Case Enum_TypeOfVariable.Force
                kUnit = kForceUnits(indForceUnit)
                Unite = " " & tabForceUnits(indForceUnit)
                ' Same True = -1 rule for forces: index 0 ("KN" in the settings file) gives 3
                ' decimals, index 1 ("DAN") gives 2 - 1 = 1, index 2 ("N") gives 2 - 2 = 0.
                digitMax = -3 * (indForceUnit = 0) - 2 * (indForceUnit > 0) - indForceUnit
            Case Enum_TypeOfVariable.LineForce
                kUnit = kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit)
                Unite = " " & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit)
                ' Combined units keep the larger of the force-based and the length-based decimal
                ' counts, both with the 3/2 rule; force index 2 (0 decimals) with length index 0
                ' (3 decimals) gives 3.
                digitMax = Math.Max(-3 * (indForceUnit = 0) - 2 * (indForceUnit > 0) - indForceUnit, _
                                    -3 * (indLengthUnit = 0) - 2 * (indLengthUnit > 0) - indLengthUnit)
            Case Enum_TypeOfVariable.SurfaceForce
                kUnit = kForceUnits(indForceUnit) / kLengthUnits(indLengthUnit) / kLengthUnits(indLengthUnit)
                Unite = " " & tabForceUnits(indForceUnit) & "/" & tabLengthUnits(indLengthUnit) & "2"
                ' Surface loads use 3 - index on both sides and keep the larger.
                digitMax = Math.Max(3 - indForceUnit, 3 - indLengthUnit)
            Case Enum_TypeOfVariable.Moment
                kUnit = kForceUnits(indForceUnit) * kLengthUnits(indLengthUnit)
                Unite = " " & tabForceUnits(indForceUnit) & tabLengthUnits(indLengthUnit)
                digitMax = Math.Max(-3 * (indForceUnit = 0) - 2 * (indForceUnit > 0) - indForceUnit, _
                                 -3 * (indLengthUnit = 0) - 2 * (indLengthUnit > 0) - indLengthUnit)
            Case Enum_TypeOfVariable.None
                kUnit = 1
                Unite = ""
                digitMax = 3
            ' Kinds not handled above are formatted without conversion, with "??" as the unit
            ' text.
            Case Else
                kUnit = 1
                Unite = "??"
                lOk = False
                digitMax = 3
        End Select

        Value = Valeur * kUnit
        ' GetFormatSignificatif returns a pattern such as "0.000", and Strings.Format rounds Value
        ' to that many decimals.
        Format = GetFormatSignificatif(Value, 10, digitMax)
        txt = Strings.Format(Value, Format)

        ' This is the position of the decimal separator, the leftmost character the trimming loop
        ' may remove; -1 means there is no separator and nothing is trimmed.
        lastNonZeroPos = txt.LastIndexOf(MyConst.SEPARATEURDECIMAL)

        If lastNonZeroPos > -1 Then

            ' When an exponent marker is present, trimming starts just before it so the exponent
            ' digits are kept.
            Dim endPos As Integer = txt.ToUpper.LastIndexOf("E")
            If endPos = -1 Then
                endPos = txt.Length
            End If

            ' Walks back from the end, removing zeros and finally the separator itself, and stops
            ' at the first other character: with "," as separator, "12,500" becomes "12,5",
            ' "3,000" becomes "3" and "0,0" becomes "0".
            For i As Integer = endPos - 1 To lastNonZeroPos Step -1
                If txt(i) <> "0" AndAlso txt(i) <> MyConst.SEPARATEURDECIMAL Then
                    Exit For
                Else
                    txt = txt.Remove(i, 1)
                End If
            Next

        End If

        If booShowUnit Then
            GetStringInUnit = txt & Unite
        Else
            GetStringInUnit = txt
        End If


    End Function

    ''' <summary>
    ''' Returns "0." followed by as many zeros as needed to show nbSignificatif significant digits,
    ''' capped at nbDigitMax when that is not negative. exposant counts the digits before the point:
    ''' 12.345 gives Floor(1.09) + 1 = 2, so 10 significant digits need 8 decimals, capped at 3 to
    ''' give "0.000". Zero returns "0.0" at once, because Log10(0) is negative infinity.
    ''' </summary>
    Public Function GetFormatSignificatif(ByVal Valeur As Double, ByVal nbSignificatif As Integer, ByVal nbDigitMax As Integer) As String
        Dim exposant As Integer
        Dim nbDecimal As Integer
        Dim i As Integer
        If Valeur = 0 Then
            GetFormatSignificatif = "0.0"
        Else
            exposant = CInt(Floor(Log10(Math.Abs(Valeur)))) + 1
            ' Max keeps the count from going negative, so values of 10^10 and above get no
            ' decimals.
            nbDecimal = Math.Max(0, nbSignificatif - exposant)
            If nbDigitMax >= 0 Then
                nbDecimal = Math.Min(nbDigitMax, nbDecimal)
                ' A non-zero value too small to show within the cap gets one decimal instead:
                ' 0.0004 with nbDigitMax 3 is below 0.001, gets "0.0" and GetStringInUnit then
                ' shows it as "0".
                If Math.Abs(Valeur) < 1 / Math.Pow(10, nbDigitMax) Then
                    nbDecimal = 1
                End If
            End If
            GetFormatSignificatif = "0."
            For i = 1 To nbDecimal
                GetFormatSignificatif = GetFormatSignificatif & "0"
            Next
        End If
    End Function

#End Region

    ''' <summary>
    ''' Reads Longueur characters from the file open under number FileAccess, one FileGet call per
    ''' character at position Address + i, and concatenates them; a length of 0 or less gives an
    ''' empty string. The positions follow the numbering of the mode in which that file number was
    ''' opened.
    ''' </summary>
    Public Function FileGetString(ByVal FileAccess As Integer, ByVal Address As Long, ByVal Longueur As Short) As String
        Dim txt As String = String.Empty
        Dim tmp As Char
        For i As Long = 0 To Longueur - 1
            FileGet(FileAccess, tmp, Address + i)
            txt = txt & tmp
        Next
        Return txt
    End Function

    ''' <summary>
    ''' Normalises the separator and reports whether the trimmed text is numeric. All points are
    ''' replaced when one appears after the first character, otherwise all commas; a separator at
    ''' index 0, as in ".5", is left alone, and text holding both kinds only has its points
    ''' replaced. Value receives the trimmed text by implicit conversion.
    ''' </summary>
    Private Sub IsANumericValue(ByVal txt As String, ByRef Value As Double, ByRef lDataValid As Boolean)
        'Permet de sécuriser la conversion avec le bon séparateur décimal
        If txt.IndexOf(".") > 0 Then
            txt = txt.Replace(".", MyConst.SEPARATEURDECIMAL)
        ElseIf txt.IndexOf(",") > 0 Then
            txt = txt.Replace(",", MyConst.SEPARATEURDECIMAL)
        End If
        lDataValid = IsNumeric(txt.Trim)
        Value = txt.Trim
    End Sub

    ''' <summary>
    ''' Rebuilds CataloguePRS from a text file. Lines are skipped up to one starting with "NBSERIES"
    ''' and holding "=", whose value is the number of series; each series then has a header line
    ''' "Gamme,count,description" followed directly by count profile lines. A parse error, failed
    ''' check, duplicate key or exception stops reading and shows one error message, and what was
    ''' read before stays in the catalogue. A series count of zero or below loads nothing and
    ''' reports no error.
    ''' </summary>
    Public Sub InitialiseCataloguePRS(ByVal NomFichier As String)
        CataloguePRS.Clear()
        Dim lDataValid As Boolean
        Dim txt As String
        Dim Value As Double
        Dim nbSerie, nbProfil As Integer
        ' One scratch section is reused for every line; each profile is stored as a new
        ' cls_Section built from it, and its Gamme and Etiquette serve as the dictionary keys.
        Dim MySection As New cls_Section(enu_TypeOfProfile.Welded_Catalogue)

        lDataValid = True

        Try
            Using MyStreamReader As New StreamReader(NomFichier)
                Dim tmp As String
                'Recherche le premier mot clé
                Do
                    ' The matching line must be longer than 8 characters, so "NBSERIES" on its own
                    ' is passed over; reaching the end of the file leaves tmp as Nothing and leads
                    ' to the error message.
                    tmp = MyStreamReader.ReadLine
                Loop While Not ((tmp Is Nothing) OrElse (tmp.Length > 8 AndAlso tmp.Substring(0, 8) = "NBSERIES" AndAlso tmp.IndexOf("=") > -1))
                '
                If tmp IsNot Nothing Then
                    '
                    ' Lecture du Nombre de profils
                    '
                    txt = tmp.Remove(0, tmp.IndexOf("=") + 1)
                    lDataValid = False
                    If IsNumeric(txt) Then
                        Value = txt
                        nbSerie = txt
                        ' A count is accepted only when its whole-number form equals its Double
                        ' form: "3" passes, while "2.5" gives 2 against 2.5 and fails.
                        lDataValid = (nbSerie = Value)
                    End If
                    If lDataValid AndAlso nbSerie > 0 Then
                        For SerieProfil As Integer = 0 To nbSerie - 1
                            Do
                                ' Blank lines and lines starting with a space or "#" are skipped
                                ' before a series header, which is how the "#SERIE n" and empty
                                ' lines written by Write_PRSCatalogue are passed over; profile
                                ' lines get no such skipping. At the end of the file tmp is
                                ' Nothing, tmp.Length throws and the Catch ends the reading.
                                tmp = MyStreamReader.ReadLine
                            Loop While tmp.Length <= 0 OrElse tmp.Substring(0, 1) = " " OrElse tmp.Substring(0, 1) = "#"
                            '
                            If tmp.IndexOf(",") > 0 Then
                                ' Gamme is the text before the first comma; a comma at position 0,
                                ' or none at all, marks the header invalid.
                                MySection.Gamme = tmp.Substring(0, tmp.IndexOf(","))
                            Else
                                lDataValid = False
                            End If
                            If lDataValid Then
                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                                txt = tmp.Substring(0, tmp.IndexOf(",")).Trim
                            End If
                            ' The profile count must be a positive whole number. The description
                            ' is everything after the second comma, further commas included.
                            If lDataValid AndAlso IsNumeric(txt) AndAlso CInt(txt) > 0 Then
                                Value = txt
                                nbProfil = txt
                                lDataValid = (nbProfil = Value)
                            Else
                                lDataValid = False
                            End If

                            If lDataValid Then
                                tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                            End If
                            '
                            If Not lDataValid Then Exit For
                            '
                            Dim MySerie As SeriePRS
                            MySerie.Description = tmp
                            MySerie.PRS = New Dictionary(Of String, cls_Section)
                            ' The series is registered before its profiles are read, so a failing
                            ' profile leaves it in CataloguePRS with only the profiles read so
                            ' far; a repeated Gamme makes Add throw and the Catch ends the
                            ' reading.
                            CataloguePRS.Add(MySection.Gamme, MySerie)

                            ' Each profile line holds eight comma-separated fields in this order:
                            ' Etiquette, Bf, Tf, the value stored as Ht minus twice Tf, Tw, Bf
                            ' again, Tf again and Rc. Every number has its points turned into the
                            ' configured separator before IsNumeric and CDbl, and is divided by
                            ' 1000.
                            For Profil As Integer = 0 To nbProfil - 1
                                '

                                tmp = MyStreamReader.ReadLine
                                ' Etiquette is the text before the first comma; a line without
                                ' one, or starting with one, is invalid.
                                If tmp.IndexOf(",") > 0 Then
                                    MySection.Etiquette = tmp.Substring(0, tmp.IndexOf(","))
                                    tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                                    txt = tmp.Substring(0, tmp.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                Else
                                    lDataValid = False
                                End If
                                If lDataValid AndAlso tmp.IndexOf(",") > 0 AndAlso IsNumeric(txt) Then
                                    MySection.Bf = CDbl(txt) / 1000
                                    lDataValid = IsGreater(MySection.Bf, 0)
                                Else
                                    lDataValid = False
                                End If
                                '
                                If lDataValid Then
                                    tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                                    txt = tmp.Substring(0, tmp.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso tmp.IndexOf(",") > 0 AndAlso IsNumeric(txt) Then
                                    ' Tf is parsed from the same text just checked as txt.
                                    MySection.Tf = CDbl(tmp.Substring(0, tmp.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)) / 1000
                                    lDataValid = IsGreater(MySection.Tf, 0)
                                Else
                                    lDataValid = False
                                End If
                                '
                                If lDataValid Then
                                    tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                                    txt = tmp.Substring(0, tmp.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso tmp.IndexOf(",") > 0 AndAlso IsNumeric(txt) Then
                                    Value = CDbl(txt) / 1000
                                    ' The third field is stored as Ht = field + 2 × Tf: with Tf
                                    ' 0.02, a field of 400 gives Ht 0.4 + 0.04 = 0.44. Only the
                                    ' field itself must be positive.
                                    MySection.Ht = Value + 2 * MySection.Tf
                                    lDataValid = IsGreater(Value, 0)
                                Else
                                    lDataValid = False
                                End If
                                '
                                If lDataValid Then
                                    tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                                    txt = tmp.Substring(0, tmp.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso tmp.IndexOf(",") > 0 AndAlso IsNumeric(txt) Then
                                    MySection.Tw = CDbl(txt) / 1000
                                    lDataValid = IsGreater(MySection.Tw, 0)
                                Else
                                    lDataValid = False
                                End If
                                '
                                If lDataValid Then
                                    tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                                    txt = tmp.Substring(0, tmp.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso tmp.IndexOf(",") > 0 AndAlso IsNumeric(txt) Then
                                    Value = CDbl(txt) / 1000
                                    ' The sixth and seventh fields must repeat Bf and Tf within
                                    ' the 0.00001 tolerance; Write_PRSCatalogue writes both twice
                                    ' to meet this.
                                    lDataValid = IsEqual(MySection.Bf, Value)
                                Else
                                    lDataValid = False
                                End If
                                '
                                If lDataValid Then
                                    tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                                    txt = tmp.Substring(0, tmp.IndexOf(",")).Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso tmp.IndexOf(",") > 0 AndAlso IsNumeric(txt) Then
                                    Value = CDbl(txt) / 1000
                                    lDataValid = IsEqual(MySection.Tf, Value)
                                Else
                                    lDataValid = False
                                End If
                                '
                                If lDataValid Then
                                    tmp = tmp.Remove(0, tmp.IndexOf(",") + 1)
                                    ' Rc is the rest of the line, so it must be the last field.
                                    txt = tmp.Trim.Replace(".", MyConst.SEPARATEURDECIMAL)
                                End If
                                If lDataValid AndAlso IsNumeric(txt) Then
                                    MySection.Rc = CDbl(txt) / 1000
                                    ' Rc may be zero but must leave room: 2 × Rc + Tw must be
                                    ' below Bf, and 2 × Rc + 2 × Tf below Ht. With Bf 0.2, Tw 0.01
                                    ' and Rc 0.095 the first sum is 0.2, not smaller than 0.2, so
                                    ' the line is rejected.
                                    lDataValid = IsGreaterOrEqual(MySection.Rc, 0) AndAlso IsSmaller(2 * MySection.Rc + MySection.Tw, MySection.Bf) AndAlso IsSmaller(2 * MySection.Rc + 2 * MySection.Tf, MySection.Ht)
                                Else
                                    lDataValid = False
                                End If

                                If Not lDataValid Then Exit For
                                ' A repeated Etiquette within one Gamme makes Add throw, and the
                                ' Catch ends the reading.
                                CataloguePRS(MySection.Gamme).PRS.Add(MySection.Etiquette, New cls_Section(MySection))
                            Next
                            If Not lDataValid Then Exit For
                        Next
                    End If
                Else
                    lDataValid = False
                End If
                MyStreamReader.Close()
            End Using
        Catch ex As Exception
            lDataValid = False
        End Try

        If Not lDataValid Then
            ' The message text comes from key ERRCATALOGUEPRS in the #MESSAGEERREURS block of
            ' FileMEMBER.Langue; when the key is missing, Item throws, the empty Catch swallows it
            ' and the English default is shown.
            Dim MyLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            Dim MyLangueMsgDyn As New Dictionary(Of String, String)
            MyLangue.CreationBloc(MyLangueMsgDyn)
            Dim tmp As String = "Error in reading the PRS catalogue file"
            Try
                tmp = MyLangueMsgDyn.Item("ERRCATALOGUEPRS")
            Catch ex As Exception
            Finally
                MyLangueMsgDyn.Clear()
            End Try
            MsgBox(tmp & " " & FileMEMBER.PRS, MsgBoxStyle.Critical)
        End If
    End Sub

    ''' <summary>
    ''' Writes the binary expert-mode file in the order OpenExpertParameters reads it: lExpertMode
    ''' as Boolean, FiltreSoft as a length-prefixed string, lSoftLimited and lNoSteelLowThick as
    ''' Booleans, then ChoiceSteel as Int32. The option values come from OptionsDataBase when its
    ''' lSaveConfig flag is set, otherwise from OptionsDataBaseExpert, and the flag of the set
    ''' written is cleared. FileMode.Create truncates an existing file; a write error shows a
    ''' message from key WRITE, with an English fallback when the language file or key is missing.
    ''' </summary>
    Public Sub SaveExpertParameters()
        Dim lDataValid As Boolean = True
        ' The stream is created outside the Try, so an error while opening the file reaches the
        ' caller instead of the message below.
        Dim MonFichier As New FileStream(FileMEMBER.ExpertMode, FileMode.Create)
        Dim MonEcriture As New BinaryWriter(MonFichier)
        Try
            MonEcriture.Write(InformationMEMBER.lExpertMode)
            If OptionsDataBase.lSaveConfig Then
                MonEcriture.Write(OptionsDataBase.FiltreSoft)
                MonEcriture.Write(OptionsDataBase.lSoftLimited)
                MonEcriture.Write(OptionsDataBase.lNoSteelLowThick)
                ' CInt makes exactly four bytes go out, matching ReadInt32 in
                ' OpenExpertParameters; the two sides must change together.
                MonEcriture.Write(CInt(OptionsDataBase.ChoiceSteel))
                OptionsDataBase.lSaveConfig = False
            Else
                MonEcriture.Write(OptionsDataBaseExpert.FiltreSoft)
                MonEcriture.Write(OptionsDataBaseExpert.lSoftLimited)
                MonEcriture.Write(OptionsDataBaseExpert.lNoSteelLowThick)
                MonEcriture.Write(CInt(OptionsDataBaseExpert.ChoiceSteel))
                OptionsDataBaseExpert.lSaveConfig = False
            End If
        Catch ex As Exception
            lDataValid = False
        End Try
        If Not lDataValid Then
            Dim tmp As String = "Error in writting file"
            If File.Exists(FileMEMBER.Langue) Then
                Dim MyLangueMsgDyn As New Dictionary(Of String, String)
                Dim MyLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
                MyLangue.CreationBloc(MyLangueMsgDyn)
                Try
                    tmp = MyLangueMsgDyn.Item("WRITE")
                Catch ex As Exception
                Finally
                    MyLangueMsgDyn.Clear()
                End Try
            End If
            MsgBox(tmp & " " & FileMEMBER.ExpertMode, MsgBoxStyle.Critical, InformationMEMBER.SoftwareName)
        End If
        MonEcriture.Close()
        MonFichier.Close()
    End Sub

    ''' <summary>
    ''' Reads the file written by SaveExpertParameters, field by field in the same order, always
    ''' into OptionsDataBaseExpert. A short or unreadable file ends in InitialiseExpertParameters
    ''' followed by a fresh save, so the next start finds a complete file. The stream is opened
    ''' outside the Try, so a missing file raises FileNotFoundException to the caller instead of
    ''' taking the reset path.
    ''' </summary>
    Public Sub OpenExpertParameters()
        Dim lDataValid As Boolean = True
        Dim MonFichier As New FileStream(FileMEMBER.ExpertMode, FileMode.Open)
        Dim MyLecture As New BinaryReader(MonFichier)
        Try
            ' Fields read before a failure keep their new values until InitialiseExpertParameters
            ' runs below.
            InformationMEMBER.lExpertMode = MyLecture.ReadBoolean
            ' ReadString expects the length-prefixed form that BinaryWriter.Write(String)
            ' produces.
            OptionsDataBaseExpert.FiltreSoft = MyLecture.ReadString
            OptionsDataBaseExpert.lSoftLimited = MyLecture.ReadBoolean
            OptionsDataBaseExpert.lNoSteelLowThick = MyLecture.ReadBoolean
            OptionsDataBaseExpert.ChoiceSteel = MyLecture.ReadInt32
        Catch ex As Exception
            lDataValid = False
        End Try
        MonFichier.Close()
        MyLecture.Close()

        If Not lDataValid Then
            InitialiseExpertParameters()
            SaveExpertParameters()
        End If

    End Sub
    ''' <summary>
    ''' Gives a number's text a "." decimal mark for the catalogue file: the configured separator is
    ''' replaced, or "." is appended when there is none, so with "," configured 12,5 becomes "12.5"
    ''' and 300 becomes "300.". Callers pass Doubles, which Option Strict Off turns into text first.
    ''' </summary>
    Private Function ModifyDemicalPoint(ByVal str As String) As String
        If str.IndexOf(MyConst.SEPARATEURDECIMAL) > -1 Then
            str = str.Replace(MyConst.SEPARATEURDECIMAL, ".")
        Else
            str = str + "."
        End If
        Return str
    End Function
    ''' <summary>
    ''' Writes the settings file read back by Read_INIFile as "KEY = value" lines. Read_INIFile
    ''' recognises a key by its first four letters only, so a new key must differ from all others in
    ''' those letters, as GAGINF and GAGSUP do with GAGI and GAGS. Numbers are written by CStr in
    ''' the current culture and read back through ValideSaisieTextBox, which accepts either
    ''' separator.
    ''' </summary>
    Public Sub Write_INIFile()
        Dim tmp As String
        Dim lstLine As New List(Of String)
        lstLine.Add("WORKING_DIR   = " & DirectoryMEMBER.Working)
        If DirectoryMEMBER.lWorkDefault Then
            lstLine.Add("INITIALWDIR = DEFAULT")
        Else
            lstLine.Add("INITIALWDIR = LAST")
        End If
        ' Only the first two letters of each language entry are stored; Read_INIFile matches them
        ' against the first two letters of the table entries.
        lstLine.Add("LANGUE        = " & InformationMEMBER.Langue.Substring(0, 2).ToUpper)
        lstLine.Add("NDCLANGUE     = " & InformationMEMBER.LangueNDC.Substring(0, 2).ToUpper)
        lstLine.Add("HELPLANGUE    = " & InformationMEMBER.LangueHelp.Substring(0, 2).ToUpper)
        ' NiveauNDC is stored as its number; Read_INIFile accepts whole numbers from 0 to 3.
        lstLine.Add("SHEET         = " & CStr(InformationMEMBER.NiveauNDC))
        ' Empty user and company names are left out, so on the next read those fields keep
        ' whatever value they already had.
        If InformationMEMBER.UserName <> String.Empty Then
            lstLine.Add("USERNAME      = " & InformationMEMBER.UserName)
        End If
        If InformationMEMBER.Company <> String.Empty Then
            lstLine.Add("COMPANY       = " & InformationMEMBER.Company)
        End If
        ' Units are stored by symbol from the unit tables and mapped back to indexes by
        ' Read_INIFile.
        lstLine.Add("U_LENGTHS     = " & tabLengthUnits(indLengthUnit))
        lstLine.Add("U_DIMENSIONS  = " & tabLengthUnits(indDimensionUnit))
        lstLine.Add("U_FORCES      = " & tabForceUnits(indForceUnit))
        If lWebVersionControl Then
            lstLine.Add("WEBVERSION    = YES")
        Else
            lstLine.Add("WEBVERSION    = NO")
        End If
        If lWebSectionsControl Then
            lstLine.Add("WEBSECTION    = YES")
        Else
            lstLine.Add("WEBSECTION    = NO")
        End If
        lstLine.Add("DATASECTION   = " & CStr(VersionMEMBER.DataSection))
        lstLine.Add("GAGINF        = " & CStr(GammaFactorsDefaut.GammaGInf))
        lstLine.Add("GAGSUP        = " & CStr(GammaFactorsDefaut.GammaGSup))
        lstLine.Add("GAMQ          = " & CStr(GammaFactorsDefaut.GammaQ))
        lstLine.Add("GAM0          = " & CStr(GammaFactorsDefaut.GammaM0))
        lstLine.Add("GAM1          = " & CStr(GammaFactorsDefaut.GammaM1))
        lstLine.Add("GMFC          = " & CStr(GammaFactorsDefaut.GammaMfi_concrete))
        lstLine.Add("GMFS          = " & CStr(GammaFactorsDefaut.GammaMfi_steel))
        lstLine.Add("GMFR          = " & CStr(GammaFactorsDefaut.GammaMfi_reinforcingbars))
        lstLine.Add("GAMC          = " & CStr(GammaFactorsDefaut.Gammac))
        lstLine.Add("GAMS          = " & CStr(GammaFactorsDefaut.Gammas))
        lstLine.Add("ETABUCKLING   = " & CStr(EurocodesFactorsDefaut.Eta))
        lstLine.Add("ANMOMENT      = " & CStr(EurocodesFactorsDefaut.BucklingM))
        lstLine.Add("ANMN          = " & CStr(EurocodesFactorsDefaut.BucklingMN))
        lstLine.Add("RECOMMENDED   = " & CStr(EurocodesFactorsDefaut.RecommendedValues))
        ' -CInt turns True into 1 and False into 0, the values Read_INIFile compares with 1.
        lstLine.Add("DEFCHECK      = " & CStr(-CInt(EurocodesFactorsDefaut.DeflectionsCheck)))
        lstLine.Add("VIBCHECK      = " & CStr(-CInt(EurocodesFactorsDefaut.VibrationsCheck)))
        lstLine.Add("WMAX          = " & CStr(EurocodesFactorsDefaut.WmaxLim))
        lstLine.Add("W3MAX         = " & CStr(EurocodesFactorsDefaut.W3Lim))
        lstLine.Add("FMAX          = " & CStr(EurocodesFactorsDefaut.FLim))
        lstLine.Add("LIVELOADS     = " & CStr(EurocodesFactorsDefaut.LiveLoadsPercent))
        lstLine.Add("CORRFACTOR    = " & CStr(-CInt(EurocodesFactorsDefaut.CorrectionFactor)))
        lstLine.Add("PLASTICMOMENT = " & CStr(EurocodesFactorsDefaut.PlasticMoment))
        lstLine.Add("SECONDORDER   = " & CStr(EurocodesFactorsDefaut.SecondOrder))
        lstLine.Add("LTBANALYSIS   = " & CStr(EurocodesFactorsDefaut.LTBAnslysis))
        lstLine.Add("ULSGERERATION = " & CStr(-CInt(EurocodesFactorsDefaut.lMax2Variables)))

        tmp = String.Empty
        ' Every recent file is followed by ";", the last one included; Read_INIFile drops the
        ' empty piece after the final separator.
        For i As Integer = 0 To lstRecentFiles.Count - 1
            tmp = tmp & lstRecentFiles(i) & ";"
        Next
        lstLine.Add("RECENTFILES   = " & tmp)
        '
        WriteToTextFile(FileMEMBER.INI, lstLine)

    End Sub

    ''' <summary>
    ''' Writes CataloguePRS in the layout InitialiseCataloguePRS reads: a boxed title that the
    ''' reader skips while searching for NBSERIES, the series count, then for each series a blank
    ''' line, a "#SERIE n" line the reader ignores, the header "Gamme,count,Description" and one
    ''' line per profile. The file is overwritten; an exception while writing is reported from key
    ''' WRITE with an English fallback, and the writer is closed in Finally.
    ''' </summary>
    Public Sub Write_PRSCatalogue()
        Dim tmp As String = "Error in writting file"
        Dim MyLangueMsgDyn As New Dictionary(Of String, String)
        Dim MyLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
        MyLangue.CreationBloc(MyLangueMsgDyn)
        Try
            tmp = MyLangueMsgDyn.Item("WRITE")
        Catch ex As Exception
        Finally
            MyLangueMsgDyn.Clear()
        End Try

        ' StreamWriter replaces any existing file; it is created outside the Try, so a failure to
        ' open it is not reported by the message below.
        Dim MyStreamWriter As New StreamWriter(FileMEMBER.PRS)
        Try
            MyStreamWriter.WriteLine("+-----------------------+")
            MyStreamWriter.WriteLine("| PRS profiles database |")
            MyStreamWriter.WriteLine("+-----------------------+")
            MyStreamWriter.WriteLine("")
            MyStreamWriter.WriteLine("NBSERIES = " & CStr(CataloguePRS.Count))
            Dim nbSerie As Integer = 0
            For Each MySerie As KeyValuePair(Of String, SeriePRS) In CataloguePRS
                nbSerie = nbSerie + 1
                MyStreamWriter.WriteLine("")
                MyStreamWriter.WriteLine("#SERIE " & CStr(nbSerie))
                MyStreamWriter.WriteLine(MySerie.Key & "," & CStr(CataloguePRS.Item(MySerie.Key).PRS.Count) & "," & CataloguePRS.Item(MySerie.Key).Description)
                For Each Profil As KeyValuePair(Of String, cls_Section) In CataloguePRS(MySerie.Key).PRS
                    ' Fields follow the reading order, multiplied by 1000 to undo the division on
                    ' load and given a "." separator by ModifyDemicalPoint; Bf and Tf appear twice
                    ' because the reader requires the sixth and seventh fields to repeat them.
                    MyStreamWriter.Write(Profil.Key & ", ")
                    MyStreamWriter.Write(ModifyDemicalPoint(Profil.Value.Bf * 1000) & ", ")
                    MyStreamWriter.Write(ModifyDemicalPoint(Profil.Value.Tf * 1000) & ", ")
                    ' The third field is Ht - 2 × Tf, the inverse of Ht = field + 2 × Tf on
                    ' reading: Ht 0.44 with Tf 0.02 writes 400.
                    MyStreamWriter.Write(ModifyDemicalPoint((Profil.Value.Ht - 2 * Profil.Value.Tf) * 1000) & ", ")
                    MyStreamWriter.Write(ModifyDemicalPoint(Profil.Value.Tw * 1000) & ", ")
                    MyStreamWriter.Write(ModifyDemicalPoint(Profil.Value.Bf * 1000) & ", ")
                    MyStreamWriter.Write(ModifyDemicalPoint(Profil.Value.Tf * 1000) & ", ")
                    MyStreamWriter.WriteLine(ModifyDemicalPoint(Profil.Value.Rc * 1000))
                Next
            Next
        Catch ex As Exception
            MsgBox(tmp & " " & FileMEMBER.PRS, MsgBoxStyle.Critical)
        Finally
            MyStreamWriter.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Parses the settings file line by line. A line counts only when its "=" comes after the first
    ''' character; the key is the text before it, identified by its first four letters upper-cased,
    ''' and the value is the trimmed text after it. Unknown keys are ignored, and keys absent from
    ''' the file leave their fields as they are. Numeric values are checked with ValideSaisieTextBox
    ''' and replaced by a fixed default when the code is not zero.
    ''' </summary>
    Public Sub Read_INIFile()
        Dim MyFile As New cls_LinesOfFile(FileMEMBER.INI)
        Dim txtSep As String = String.Empty
        Dim txt As String
        Dim TypeValue As String
        Dim tmp() As String
        ' Flags stored as 0 or 1 are read into these Shorts first and then turned into Booleans by
        ' comparing with 1; ByRef passing under Option Strict Off converts the Double result back
        ' into the Short.
        Dim iDeflectionsCheck, iVibrationsCheck, iCorrectionFactor, iMax2Variables As Short

        For i As Integer = 0 To MyFile.Lines.Count - 1
            txt = MyFile.Lines(i)
            If txt.IndexOf("=") > 0 Then
                ReDim tmp(1)
                tmp(0) = txt.Substring(0, txt.IndexOf("="))
                tmp(1) = txt.Substring(txt.IndexOf("=") + 1)
                txtSep = tmp(1).Trim

                ' Every key needs at least four characters, since the first four are taken without
                ' a length check.
                Select Case tmp(0).Substring(0, 4).ToUpper

                    Case "WORK"
                        If Not Directory.Exists(txtSep) Then
                            ' A working directory that does not exist is replaced by the
                            ' CommonName\Work folder under the user's application data; tmp is
                            ' only reused as scratch here.
                            tmp(1) = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
                            tmp(0) = tmp(1) & "\" & FileMEMBER.CommonName
                            DirectoryMEMBER.Working = tmp(0) & "\Work"
                        Else
                            DirectoryMEMBER.Working = txtSep
                        End If

                    Case "INIT"
                        If txtSep = "DEFAULT" Then
                            DirectoryMEMBER.lWorkDefault = True
                        Else
                            DirectoryMEMBER.lWorkDefault = False
                        End If

                    Case "LANG"
                        InformationMEMBER.Langue = txtSep
                        indLangue = tabLangue.Count
                        For j As Integer = 0 To tabLangue.Count - 1
                            If tabLangue(j).Substring(0, 2).ToUpper = InformationMEMBER.Langue.Trim.ToUpper Then
                                indLangue = j
                                Exit For
                            End If
                        Next
                        If indLangue = tabLangue.Count Then
                            MsgBox("Language files " & FileMEMBER.CommonName & "_" & InformationMEMBER.Langue.Substring(InformationMEMBER.Langue.LastIndexOf("_") + 1, 2).ToUpper & ".LNG for interface cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, frm_MAIN.Text)
                            If tabLangue.Count > 0 Then
                                indLangue = 0
                            End If
                        Else
                            ' With a non-empty table, indLangueWarning becomes the chosen index
                            ' when it lies within the table; otherwise the first entry is used.
                            If indLangueWarning > tabLangue.Count - 1 Then
                                indLangue = 0
                            Else
                                indLangue = indLangueWarning
                            End If
                        End If
                        ' Langue is replaced by the full table entry and FileMEMBER.Langue rebuilt
                        ' through GetLanguageFileName, which reads both indLangue and Langue.
                        If tabLangue.Count > 0 Then
                            InformationMEMBER.Langue = tabLangue(indLangue)
                            FileMEMBER.Langue = GetLanguageFileName()
                        End If

                    Case "HELP"
                        InformationMEMBER.LangueHelp = txtSep
                        indLangueHelp = tabLangueHelp.Count
                        For j As Integer = 0 To tabLangueHelp.Count - 1
                            If tabLangueHelp(j).Substring(0, 2).ToUpper = InformationMEMBER.LangueHelp.Trim.ToUpper Then
                                indLangueHelp = j
                                Exit For
                            End If
                        Next
                        If indLangueHelp = tabLangueHelp.Count Then
                            MsgBox("Help language files " & FileMEMBER.CommonName & "_" & InformationMEMBER.LangueHelp.Substring(InformationMEMBER.LangueHelp.LastIndexOf("_") + 1, 2).ToUpper & ".LNG for help cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, "Help language")
                            If tabLangueHelp.Count > 0 Then
                                indLangueHelp = 0
                            End If
                        End If
                        ' As for the interface language, LangueHelp becomes the full table entry
                        ' before GetHelpFileName builds FileMEMBER.Help from it.
                        If tabLangueHelp.Count > 0 Then
                            InformationMEMBER.LangueHelp = tabLangueHelp(indLangueHelp)
                            FileMEMBER.Help = GetHelpFileName()
                        End If

                    Case "NDCL"
                        InformationMEMBER.LangueNDC = txtSep
                        ' Count marks "not found": it stays only when no entry's first two letters
                        ' match, and then the message is shown and the first entry is used if
                        ' there is one.
                        indLangueNDC = tabLangueNDC.Count
                        For j As Integer = 0 To tabLangueNDC.Count - 1
                            If tabLangueNDC(j).Substring(0, 2).ToUpper = InformationMEMBER.LangueNDC.Trim.ToUpper Then
                                indLangueNDC = j
                                Exit For
                            End If
                        Next
                        If indLangueNDC = tabLangueNDC.Count Then
                            MsgBox("Language files " & FileMEMBER.CommonName & "_" & InformationMEMBER.LangueNDC.Substring(InformationMEMBER.LangueNDC.LastIndexOf("_") + 1, 2).ToUpper & ".LNG for calculation sheets cannot be found in " & DirectoryMEMBER.Installation, MsgBoxStyle.Critical, frm_MAIN.Text)
                            If tabLangueNDC.Count > 0 Then
                                indLangueNDC = 0
                            End If
                        End If
                        If tabLangueNDC.Count > 0 Then
                            InformationMEMBER.LangueNDC = tabLangueNDC(indLangueNDC)
                            FileMEMBER.LangueNDC = GetLanguageNDCFileName()
                        End If

                    Case "SHEE"
                        ' A whole number from 0 to 3 inclusive; anything else resets NiveauNDC to
                        ' Synthese.
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 3, True, InformationMEMBER.NiveauNDC) <> 0 Then
                            InformationMEMBER.NiveauNDC = Enum_NiveauDetailNDC.Synthese
                        End If

                    Case "USER"
                        InformationMEMBER.UserName = txtSep

                    Case "COMP"
                        InformationMEMBER.Company = txtSep

                    Case "U_LE"
                        TypeValue = txtSep.ToUpper
                        Select Case TypeValue
                            Case "M" : indLengthUnit = 0
                            Case "CM" : indLengthUnit = 1
                            Case "MM" : indLengthUnit = 2
                            ' Unknown length symbols fall back to index 0, "M".
                            Case Else : indLengthUnit = 0
                        End Select

                    Case "U_DI"
                        TypeValue = txtSep.ToUpper
                        Select Case TypeValue
                            Case "M" : indDimensionUnit = 0
                            Case "CM" : indDimensionUnit = 1
                            Case "MM" : indDimensionUnit = 2
                            ' Dimensions fall back to index 1, "CM", unlike lengths.
                            Case Else : indDimensionUnit = 1
                        End Select

                    Case "U_FO"
                        TypeValue = txtSep.ToUpper
                        Select Case TypeValue
                            Case "KN" : indForceUnit = 0
                            Case "DAN" : indForceUnit = 1
                            Case "N" : indForceUnit = 2
                            ' Unknown force symbols fall back to index 0, "KN".
                            Case Else : indForceUnit = 0
                        End Select

                    Case "WEBV"
                        ' Any value other than "NO", in any letter case, turns the check on.
                        If txtSep.ToUpper = "NO" Then
                            lWebVersionControl = False
                        Else
                            lWebVersionControl = True
                        End If

                    Case "WEBS"
                        If txtSep.ToUpper = "NO" Then
                            lWebSectionsControl = False
                        Else
                            lWebSectionsControl = True
                        End If

                    Case "DATA"
                        ' A whole number of at least 1, else 1.
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, True, VersionMEMBER.DataSection) <> 0 Then VersionMEMBER.DataSection = 1

                    Case "GAGI"
                        ' The factors below must be at least 1 and have no upper bound; an invalid
                        ' entry takes the default written on its own line, 1 here and 1.35 for
                        ' GAGSUP.
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaGInf) <> 0 Then GammaFactorsDefaut.GammaGInf = 1

                    Case "GAGS"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaGSup) <> 0 Then GammaFactorsDefaut.GammaGSup = 1.35

                    Case "GAMQ"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaQ) <> 0 Then GammaFactorsDefaut.GammaQ = 1.5

                    Case "GAM0"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaM0) <> 0 Then GammaFactorsDefaut.GammaM0 = 1

                    Case "GAM1"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaM1) <> 0 Then GammaFactorsDefaut.GammaM1 = 1

                    Case "GMFC"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaMfi_concrete) <> 0 Then GammaFactorsDefaut.GammaMfi_concrete = 1

                    Case "GMFS"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaMfi_steel) <> 0 Then GammaFactorsDefaut.GammaMfi_steel = 1

                    Case "GMFR"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, GammaFactorsDefaut.GammaMfi_reinforcingbars) <> 0 Then GammaFactorsDefaut.GammaMfi_reinforcingbars = 1

                    Case "GAMC"
                        ' These two are also capped at 2 inclusive: "2.5" fails with -4 and Gammac
                        ' becomes 1.5.
                        If ValideSaisieTextBox(txtSep, True, True, 1, True, True, 2, False, GammaFactorsDefaut.Gammac) <> 0 Then GammaFactorsDefaut.Gammac = 1.5

                    Case "GAMS"
                        If ValideSaisieTextBox(txtSep, True, True, 1, True, True, 2, False, GammaFactorsDefaut.Gammas) <> 0 Then GammaFactorsDefaut.Gammas = 1.15

                    Case "ETAB"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, EurocodesFactorsDefaut.Eta) <> 0 Then EurocodesFactorsDefaut.Eta = 1.2

                    Case "ANMO"
                        ' Choices stored as 0 or 1 must be whole numbers in that range; any other
                        ' value restores the default member named on the line.
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.BucklingM) <> 0 Then EurocodesFactorsDefaut.BucklingM = Enum_BucklingM.Clause6322

                    Case "ANMN"
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.BucklingMN) <> 0 Then EurocodesFactorsDefaut.BucklingMN = Enum_BucklingMN.AnnexeA


                    Case "RECO"
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.RecommendedValues) <> 0 Then EurocodesFactorsDefaut.RecommendedValues = Enum_RecommendesValues.Eurocodes

                    Case "DEFC"
                        ' A bad value becomes 1 and turns the check on; 0 turns it off.
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, iDeflectionsCheck) <> 0 Then iDeflectionsCheck = 1
                        EurocodesFactorsDefaut.DeflectionsCheck = (iDeflectionsCheck = 1)

                    Case "VIBC"
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, iVibrationsCheck) <> 0 Then iVibrationsCheck = 1
                        EurocodesFactorsDefaut.VibrationsCheck = (iVibrationsCheck = 1)

                    Case "WMAX"
                        ' WMAX and W3MAX must be at least 1; invalid entries default to 200 and
                        ' 250.
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, EurocodesFactorsDefaut.WmaxLim) <> 0 Then EurocodesFactorsDefaut.WmaxLim = 200

                    Case "W3MA"
                        If ValideSaisieTextBox(txtSep, True, True, 1, False, False, 0, False, EurocodesFactorsDefaut.W3Lim) <> 0 Then EurocodesFactorsDefaut.W3Lim = 250

                    Case "FMAX"
                        ' FMAX only has to be strictly positive: 0 fails with -3 and becomes 2.6.
                        If ValideSaisieTextBox(txtSep, True, False, 0, False, False, 0, False, EurocodesFactorsDefaut.FLim) <> 0 Then EurocodesFactorsDefaut.FLim = 2.6

                    Case "LIVE"
                        ' A whole number strictly between 0 and 100, so 1 to 99; 0, 100 or a
                        ' fraction gives the default 20.
                        If ValideSaisieTextBox(txtSep, True, False, 0, True, False, 100, True, EurocodesFactorsDefaut.LiveLoadsPercent) <> 0 Then EurocodesFactorsDefaut.LiveLoadsPercent = 20

                    Case "CORR"
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, iCorrectionFactor) <> 0 Then iCorrectionFactor = 1
                        EurocodesFactorsDefaut.CorrectionFactor = (iCorrectionFactor = 1)

                    Case "PLAS"
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.PlasticMoment) <> 0 Then EurocodesFactorsDefaut.PlasticMoment = Enum_PlasticMoment.Exact

                    Case "SECO"
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.SecondOrder) <> 0 Then EurocodesFactorsDefaut.SecondOrder = Enum_SecondOrder.Exact

                    Case "LTBA"
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, EurocodesFactorsDefaut.LTBAnslysis) <> 0 Then EurocodesFactorsDefaut.LTBAnslysis = Enum_LTBAnalysis.EN1993

                    Case "ULSG"
                        If ValideSaisieTextBox(txtSep, True, True, 0, True, True, 1, True, iMax2Variables) <> 0 Then iMax2Variables = 1
                        EurocodesFactorsDefaut.lMax2Variables = (iMax2Variables = 1)

                    Case "RECE"
                        lstRecentFiles.Clear()
                        ' Write_INIFile ends every entry with ";", so the last piece after Split
                        ' is empty and the loop stops one short of the upper bound to skip it:
                        ' "a;b;" gives "a" and "b".
                        Dim txtTableau As String() = txtSep.Split(";"c)
                        For j As Integer = 0 To txtTableau.GetUpperBound(0) - 1
                            lstRecentFiles.Add(txtTableau(j))
                        Next

                    Case Else
                        'Ignore la ligne

                End Select
            End If
        Next

    End Sub

    ''' <summary>
    ''' Counts the strictly positive entries, index 0 included, so {1, 1, 0, 1} gives 3;
    ''' AutoGenerateEL compares this with 3 to allow at most the first load case plus two others.
    ''' </summary>
    Private Function SumCoefficients(ByVal MyCoefficients() As Double) As Integer
        SumCoefficients = 0
        For i As Integer = 0 To MyCoefficients.GetUpperBound(0)
            If MyCoefficients(i) > 0 Then SumCoefficients = SumCoefficients + 1
        Next
    End Function

    ''' <summary>
    ''' Fills each empty combination list of the current member, tabMembers(indMemberEnCours): ULS
    ''' always, SLS only for steel members with a deflection or vibration check, fire only when fire
    ''' calculation is on; lists that already hold entries are kept and unused kinds are cleared.
    ''' Index 0, the first load case, appears in every combination with coefficient 1; for each
    ''' other case taken as LC1 the remaining cases are switched on in binary counting order, giving
    ''' every subset. Each subset yields two ULS entries (GSup and Ginf), one SLS entry (G) or two
    ''' fire entries (Psi11 and Psi21).
    ''' </summary>
    Public Sub AutoGenerateEL(ByRef MyCombinaisonsELU As List(Of cls_Combinaison), ByRef MyCombinaisonsELS As List(Of cls_Combinaison), ByRef MyCombinaisonsELF As List(Of cls_Combinaison))
        ' One coefficient per load case; with no load cases the array is empty, no loop runs and
        ' nothing is generated.
        Dim Coefficients(tabMembers(indMemberEnCours).LoadCases.Count - 1) As Double
        Dim Combi As cls_Combinaison
        Dim lChange As Boolean
        Dim k As Integer
        Dim MyLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#FRMCOMBINAISONS")
        Dim MyLangueMsgDyn As New Dictionary(Of String, String)
        MyLangue.CreationBloc(MyLangueMsgDyn)
        Dim Txt As String() = {"ULS", "SLS", "(Auto)", "FIRE"}
        ' The Try stops at the first missing key, so that label and the ones after it keep their
        ' English defaults.
        Try
            Txt(0) = MyLangueMsgDyn.Item("COMBULS")
            Txt(1) = MyLangueMsgDyn.Item("COMBSLS")
            Txt(2) = MyLangueMsgDyn.Item("AUTO")
            Txt(3) = MyLangueMsgDyn.Item("COMBFLS")
        Catch ex As Exception
        Finally
            MyLangueMsgDyn.Clear()
        End Try

        If MyCombinaisonsELU.Count = 0 Then

            Dim NumComb As Integer = 0

            ' With a single load case there is nothing to combine, so only the GSup and Ginf pair
            ' holding index 0 is made.
            If tabMembers(indMemberEnCours).LoadCases.Count = 1 Then
                'Base cas 1 seul LC
                NumComb = NumComb + 1
                Coefficients(0) = 1
                ' Numbers below 10 get a leading zero, giving "ULS01 (Auto)" to "ULS09 (Auto)" and
                ' then "ULS10 (Auto)", so names sort in order up to 99.
                If NumComb < 10 Then
                    Combi = New cls_Combinaison(Txt(0) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.GSup, 1, Coefficients, True, Enum_FirePsi.None)
                Else
                    Combi = New cls_Combinaison(Txt(0) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.GSup, 1, Coefficients, True, Enum_FirePsi.None)
                End If
                MyCombinaisonsELU.Add(Combi)

                NumComb = NumComb + 1
                Coefficients(0) = 1
                If NumComb < 10 Then
                    Combi = New cls_Combinaison(Txt(0) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.Ginf, 1, Coefficients, True, Enum_FirePsi.None)
                Else
                    Combi = New cls_Combinaison(Txt(0) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.Ginf, 1, Coefficients, True, Enum_FirePsi.None)
                End If
                MyCombinaisonsELU.Add(Combi)

            End If

            lChange = True


            ' Each case from index 1 upward is taken once as LC1; the others are reset to 0 so the
            ' first pair holds only index 0 and LC1.
            For LC1 As Integer = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                'Base dans les autres:
                For i As Integer = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                    Coefficients(i) = 0
                Next
                NumComb = NumComb + 1
                Coefficients(0) = 1
                Coefficients(LC1) = 1
                If NumComb < 10 Then
                    Combi = New cls_Combinaison(Txt(0) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.GSup, LC1, Coefficients, True, Enum_FirePsi.None)
                Else
                    Combi = New cls_Combinaison(Txt(0) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.GSup, LC1, Coefficients, True, Enum_FirePsi.None)
                End If
                MyCombinaisonsELU.Add(Combi)
                NumComb = NumComb + 1
                Coefficients(0) = 1
                Coefficients(LC1) = 1
                If NumComb < 10 Then
                    Combi = New cls_Combinaison(Txt(0) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.Ginf, LC1, Coefficients, True, Enum_FirePsi.None)
                Else
                    Combi = New cls_Combinaison(Txt(0) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.Ginf, LC1, Coefficients, True, Enum_FirePsi.None)
                End If
                MyCombinaisonsELU.Add(Combi)

                lChange = True
                ' Binary counter over indexes 1 and up, skipping LC1: the highest index holding 0
                ' is found, every index above it except LC1 is reset to 0, and that index is set
                ' to 1; when no 0 is left, every subset has been produced. With cases 0 to 3 and
                ' LC1 = 1 the subsets are {0,1}, then {0,1,3}, {0,1,2} and {0,1,2,3}.
                Do While lChange
                    lChange = False
                    k = tabMembers(indMemberEnCours).LoadCases.Count - 1
                    Do While k >= 1
                        If k <> LC1 And Coefficients(k) = 0 Then
                            lChange = True
                            Exit Do
                        End If
                        k = k - 1
                    Loop

                    If lChange Then
                        'Suppression des coefficients aprés le changement du 0 ou 1
                        For i As Integer = k + 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                            If i <> LC1 Then
                                Coefficients(i) = 0
                            End If
                        Next

                        'Change & and save = 1 in table for coefficients
                        Coefficients(0) = 1
                        Coefficients(LC1) = 1
                        Coefficients(k) = 1

                        ' With lMax2Variables, a subset whose positive count exceeds 3, meaning
                        ' index 0 plus more than two other cases, is skipped while counting goes
                        ' on; in the example above {0,1,2,3} is dropped.
                        If tabMembers(indMemberEnCours).ECFactors.lMax2Variables AndAlso SumCoefficients(Coefficients) > 3 Then
                            'Rien à ajouter - On recommence
                        Else
                            NumComb = NumComb + 1
                            If NumComb < 10 Then
                                Combi = New cls_Combinaison(Txt(0) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.GSup, LC1, Coefficients, True, Enum_FirePsi.None)
                            Else
                                Combi = New cls_Combinaison(Txt(0) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.GSup, LC1, Coefficients, True, Enum_FirePsi.None)
                            End If
                            MyCombinaisonsELU.Add(Combi)

                            NumComb = NumComb + 1
                            Coefficients(0) = 1
                            Coefficients(LC1) = 1
                            Coefficients(k) = 1
                            If NumComb < 10 Then
                                Combi = New cls_Combinaison(Txt(0) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.Ginf, LC1, Coefficients, True, Enum_FirePsi.None)
                            Else
                                Combi = New cls_Combinaison(Txt(0) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.Ginf, LC1, Coefficients, True, Enum_FirePsi.None)
                            End If
                            MyCombinaisonsELU.Add(Combi)
                        End If
                    End If
                Loop
            Next

        End If


        ' SLS combinations are built only when one of the two checks is on and the member is
        ' steel; in every other case the list is cleared.
        If tabMembers(indMemberEnCours).ECFactors.VibrationsCheck OrElse tabMembers(indMemberEnCours).ECFactors.DeflectionsCheck Then
            'Check Combination Steel
            If tabMembers(indMemberEnCours).ElementType = Enum_ElementTypes.Steel Then
                'Combinaisons caractéristiques ELS

                If MyCombinaisonsELS.Count = 0 Then
                    Dim NumComb As Integer = 0
                    ' ReDim without Preserve refills the array with zeros, discarding the state
                    ' left by the ULS loop.
                    ReDim Coefficients(tabMembers(indMemberEnCours).LoadCases.Count - 1)

                    If tabMembers(indMemberEnCours).LoadCases.Count = 1 Then
                        'Base cas 1 seul LC
                        NumComb = NumComb + 1
                        Coefficients(0) = 1
                        If NumComb < 10 Then
                            ' SLS entries use Enum_TypeOfG.G once per subset instead of the
                            ' GSup/Ginf pair.
                            Combi = New cls_Combinaison(Txt(1) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, 1, Coefficients, True, Enum_FirePsi.None)
                        Else
                            Combi = New cls_Combinaison(Txt(1) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, 1, Coefficients, True, Enum_FirePsi.None)
                        End If
                        MyCombinaisonsELS.Add(Combi)
                    End If

                    lChange = True

                    For LC1 As Integer = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                        'Base dans les autres:
                        For i As Integer = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                            Coefficients(i) = 0
                        Next
                        NumComb = NumComb + 1
                        Coefficients(0) = 1
                        Coefficients(LC1) = 1
                        If NumComb < 10 Then
                            Combi = New cls_Combinaison(Txt(1) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.None)
                        Else
                            Combi = New cls_Combinaison(Txt(1) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.None)
                        End If
                        MyCombinaisonsELS.Add(Combi)

                        lChange = True
                        Do While lChange
                            lChange = False
                            k = tabMembers(indMemberEnCours).LoadCases.Count - 1
                            Do While k >= 1
                                If k <> LC1 And Coefficients(k) = 0 Then
                                    lChange = True
                                    Exit Do
                                End If
                                k = k - 1
                            Loop

                            If lChange Then
                                'Suppression des coefficients aprés le changement du 0 ou 1
                                For i As Integer = k + 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                                    If i <> LC1 Then
                                        Coefficients(i) = 0
                                    End If
                                Next

                                'Change & and save = 1 in table for coefficients
                                Coefficients(0) = 1
                                Coefficients(LC1) = 1
                                Coefficients(k) = 1

                                If tabMembers(indMemberEnCours).ECFactors.lMax2Variables AndAlso SumCoefficients(Coefficients) > 3 Then
                                    'Rien à ajouter - On recommence
                                Else
                                    NumComb = NumComb + 1
                                    If NumComb < 10 Then
                                        Combi = New cls_Combinaison(Txt(1) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.None)
                                    Else
                                        Combi = New cls_Combinaison(Txt(1) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.None)
                                    End If
                                    MyCombinaisonsELS.Add(Combi)
                                End If
                            End If
                        Loop
                    Next
                End If
            Else    'RC - CW 
                MyCombinaisonsELS.Clear()
            End If
        Else
            MyCombinaisonsELS.Clear()
        End If

        ' Fire combinations follow the same counting, but each subset gives one entry with
        ' Enum_FirePsi.Psi11 and one with Psi21 over the same coefficients; the single-case entry
        ' uses None.
        If tabMembers(indMemberEnCours).Fire.lCalculation Then
            If MyCombinaisonsELF.Count = 0 Then
                Dim NumComb As Integer = 0
                ' Reset to zeros again before counting the fire subsets.
                ReDim Coefficients(tabMembers(indMemberEnCours).LoadCases.Count - 1)

                If tabMembers(indMemberEnCours).LoadCases.Count = 1 Then
                    'Base cas 1 seul LC
                    NumComb = NumComb + 1
                    Coefficients(0) = 1
                    If NumComb < 10 Then
                        Combi = New cls_Combinaison(Txt(3) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, 1, Coefficients, True, Enum_FirePsi.None)
                    Else
                        Combi = New cls_Combinaison(Txt(3) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, 1, Coefficients, True, Enum_FirePsi.None)
                    End If
                    MyCombinaisonsELF.Add(Combi)
                End If

                lChange = True

                For LC1 As Integer = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                    'Base dans les autres:
                    For i As Integer = 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                        Coefficients(i) = 0
                    Next

                    NumComb = NumComb + 1
                    Coefficients(0) = 1
                    Coefficients(LC1) = 1
                    If NumComb < 10 Then
                        Combi = New cls_Combinaison(Txt(3) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.Psi11)
                    Else
                        Combi = New cls_Combinaison(Txt(3) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.Psi11)
                    End If
                    MyCombinaisonsELF.Add(Combi)

                    NumComb = NumComb + 1
                    ' The Psi21 entry reuses the coefficients of the Psi11 entry just added.
                    Coefficients(LC1) = 1
                    If NumComb < 10 Then
                        Combi = New cls_Combinaison(Txt(3) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.Psi21)
                    Else
                        Combi = New cls_Combinaison(Txt(3) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.Psi21)
                    End If
                    MyCombinaisonsELF.Add(Combi)

                    lChange = True
                    Do While lChange
                        lChange = False
                        k = tabMembers(indMemberEnCours).LoadCases.Count - 1
                        Do While k >= 1
                            If k <> LC1 And Coefficients(k) = 0 Then
                                lChange = True
                                Exit Do
                            End If
                            k = k - 1
                        Loop

                        If lChange Then
                            'Suppression des coefficients aprés le changement du 0 ou 1
                            For i As Integer = k + 1 To tabMembers(indMemberEnCours).LoadCases.Count - 1
                                If i <> LC1 Then
                                    Coefficients(i) = 0
                                End If
                            Next
                            'Change & and save = 1 in table for coefficients
                            Coefficients(0) = 1
                            Coefficients(k) = 1
                            Coefficients(LC1) = 1
                            ' Same limit of two other cases as for ULS.
                            If tabMembers(indMemberEnCours).ECFactors.lMax2Variables AndAlso SumCoefficients(Coefficients) > 3 Then
                                'Rien à ajouter - On recommence
                            Else
                                NumComb = NumComb + 1
                                If NumComb < 10 Then
                                    Combi = New cls_Combinaison(Txt(3) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.Psi11)
                                Else
                                    Combi = New cls_Combinaison(Txt(3) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.Psi11)
                                End If
                                MyCombinaisonsELF.Add(Combi)

                                NumComb = NumComb + 1
                                Coefficients(LC1) = 1
                                If NumComb < 10 Then
                                    Combi = New cls_Combinaison(Txt(3) & "0" & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.Psi21)
                                Else
                                    Combi = New cls_Combinaison(Txt(3) & CStr(NumComb) & " " & Txt(2), "", Enum_TypeOfG.G, LC1, Coefficients, True, Enum_FirePsi.Psi21)
                                End If
                                MyCombinaisonsELF.Add(Combi)
                            End If
                        End If
                    Loop
                Next
            End If
        Else
            MyCombinaisonsELF.Clear()
        End If

    End Sub

#Region "Version Methods"
    ''' <summary>
    ''' Secondaire and Revision are joined without a separator: Principal 2, Secondaire 1, Revision
    ''' 3 and Beta 0 give "v 2.13", and Beta 2 gives "v 2.13 Beta 2".
    ''' </summary>
    Public Function GetVersion() As String
        Dim Beta As String = String.Empty
        If VersionMEMBER.Beta > 0 Then Beta = " Beta " & VersionMEMBER.Beta

        Return "v " & VersionMEMBER.Principal & "." & VersionMEMBER.Secondaire & VersionMEMBER.Revision & Beta
    End Function
    ''' <summary>
    ''' Numeric counterpart of GetVersion: 2 + 1/10 + 3/100 = 2.13, matching the text as long as
    ''' Secondaire and Revision are single digits.
    ''' </summary>
    Public Function GetVersionDbl() As Double
        Return VersionMEMBER.Principal + VersionMEMBER.Secondaire / 10 + VersionMEMBER.Revision / 100
    End Function
#End Region


    ''' <summary>
    ''' Looks up a minimum cover for the structural and exposure classes, raises it to the bar
    ''' diameter when that is larger, adds 10 and divides by kLengthUnits(2) to convert back. Table
    ''' and diameter are compared in the unit of index 2, the "MM" entry in the settings file.
    ''' Example: S4 with XC4 gives 30; a diameter of 32 in that unit is larger, so 32 + 10 = 42 is
    ''' converted back. A class pair not listed leaves Min at 0, and the diameter alone decides.
    ''' </summary>
    Public Function Cnom(ByVal MyStructuralClass As Enum_StructuralClass, ByVal MyExposureClass As Enum_ExposureClass, ByVal MyLongDiameter As Enum_LongDiameters) As Double
        Dim Min As Integer
        Select Case MyStructuralClass
            Case Enum_StructuralClass.S1
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        Min = 10
                    Case Enum_ExposureClass.XC1
                        Min = 10
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        Min = 10
                    Case Enum_ExposureClass.XC4
                        Min = 15
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        Min = 20
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        Min = 25
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        Min = 30
                End Select
            Case Enum_StructuralClass.S2
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        Min = 10
                    Case Enum_ExposureClass.XC1
                        Min = 10
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        Min = 15
                    Case Enum_ExposureClass.XC4
                        Min = 20
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        Min = 25
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        Min = 30
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        Min = 35
                End Select
            Case Enum_StructuralClass.S3
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        Min = 10
                    Case Enum_ExposureClass.XC1
                        Min = 10
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        Min = 20
                    Case Enum_ExposureClass.XC4
                        Min = 25
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        Min = 30
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        Min = 35
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        Min = 40
                End Select
            Case Enum_StructuralClass.S4
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        Min = 10
                    Case Enum_ExposureClass.XC1
                        Min = 15
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        Min = 25
                    Case Enum_ExposureClass.XC4
                        Min = 30
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        Min = 35
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        Min = 40
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        Min = 45
                End Select
            Case Enum_StructuralClass.S5
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        Min = 15
                    Case Enum_ExposureClass.XC1
                        Min = 20
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        Min = 30
                    Case Enum_ExposureClass.XC4
                        Min = 35
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        Min = 40
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        Min = 45
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        Min = 50
                End Select
            Case Enum_StructuralClass.S6
                Select Case MyExposureClass
                    Case Enum_ExposureClass.X0
                        Min = 20
                    Case Enum_ExposureClass.XC1
                        Min = 25
                    Case Enum_ExposureClass.XC2, Enum_ExposureClass.XC3
                        Min = 35
                    Case Enum_ExposureClass.XC4
                        Min = 40
                    Case Enum_ExposureClass.XD1, Enum_ExposureClass.XS1
                        Min = 45
                    Case Enum_ExposureClass.XD2, Enum_ExposureClass.XS2
                        Min = 50
                    Case Enum_ExposureClass.XD3, Enum_ExposureClass.XS3
                        Min = 55
                End Select
        End Select
        ' Multiplying by kLengthUnits(2) puts the diameter in the table's unit before Max.
        Return (Math.Max(Min, LongDiameters(MyLongDiameter) * kLengthUnits(2)) + 10) / kLengthUnits(2)
    End Function

#Region "Ajout le 08/07/2009"
    ''' <summary>
    ''' Rebuilds ProtectionMaterials from a text file of blocks. Each block starts with "#name",
    ''' then a type line (FLOCAGE, CAISSON or INTUMESCENTE in any letter case, for Contour, Hollow
    ''' and Paint), the minimum thickness, the counts of CP, Lambda and Rho points, and then that
    ''' many "x, y" lines for each table in that order. Lines outside blocks, such as the title and
    ''' blank lines written by SaveProtectionMaterials, are skipped. Any failure shows one error
    ''' message from key ERRMATERIAL with an English fallback.
    ''' </summary>
    Public Sub InitialiseProtectionMaterial(ByVal NomFichier As String)

        ' All three lists are created first, so ProtectionMaterials(type) finds a list for each of
        ' the three types even after an empty or unreadable file.
        ProtectionMaterials.Clear()
        ProtectionMaterials.Add(Enum_FireProtection.Contour, New List(Of cls_GenericMaterial))
        ProtectionMaterials.Add(Enum_FireProtection.Hollow, New List(Of cls_GenericMaterial))
        ProtectionMaterials.Add(Enum_FireProtection.Paint, New List(Of cls_GenericMaterial))


        Dim TempFireProtection As Enum_FireProtection
        ' One scratch material is reused for every block, and a new cls_GenericMaterial is built
        ' from it when a block is accepted.
        Dim TempGenericMaterial As New cls_GenericMaterial
        Dim lDataValid As Boolean = True
        Dim MyLine As String = String.Empty
        Dim txt As String = String.Empty

        Try
            Using MyStreamReader As New StreamReader(NomFichier)
                Do
                    MyLine = MyStreamReader.ReadLine
                    If MyLine IsNot Nothing AndAlso MyLine.IndexOf("#") = 0 Then
                        'Name of the protection
                        TempGenericMaterial.Name = MyLine.Remove(0, 1)

                        ' lDataValid is never set back to True inside the loop, so after the first
                        ' rejected block every later "#" line only overwrites Name, nothing more
                        ' is read or added, and the error message is shown at the end.
                        If lDataValid Then
                            'type of protection
                            MyLine = MyStreamReader.ReadLine
                            txt = MyLine.ToUpper.Trim
                            Select Case txt
                                Case "FLOCAGE"
                                    TempFireProtection = Enum_FireProtection.Contour
                                Case "CAISSON"
                                    TempFireProtection = Enum_FireProtection.Hollow
                                Case "INTUMESCENTE"
                                    TempFireProtection = Enum_FireProtection.Paint
                                Case Else
                                    lDataValid = False
                            End Select
                        End If


                        If lDataValid Then
                            'Minimal thickness
                            MyLine = MyStreamReader.ReadLine
                            ' Replacing "D" by "E" lets exponents written as 1.5D-3 parse as
                            ' 1.5E-3.
                            MyLine = MyLine.Replace("D", "E")
                            ' The minimum thickness must be strictly positive.
                            lDataValid = (ValideSaisieTextBox(MyLine, True, False, 0, False, False, 0, False, TempGenericMaterial.ThicknessMin) = 0)
                        End If

                        If lDataValid Then
                            'nb Point CP
                            MyLine = MyStreamReader.ReadLine
                            ' Each table needs at least two points, given as a whole number.
                            lDataValid = (ValideSaisieTextBox(MyLine, True, True, 2, False, False, 0, True, TempGenericMaterial.nbPointsCP) = 0)
                        End If


                        If lDataValid Then
                            'nb Point Lambda
                            MyLine = MyStreamReader.ReadLine
                            lDataValid = (ValideSaisieTextBox(MyLine, True, True, 2, False, False, 0, True, TempGenericMaterial.nbPointsLambda) = 0)
                        End If


                        If lDataValid Then
                            'nb Point Rho
                            MyLine = MyStreamReader.ReadLine
                            lDataValid = (ValideSaisieTextBox(MyLine, True, True, 2, False, False, 0, True, TempGenericMaterial.nbPointsRho) = 0)
                        End If


                        If lDataValid Then
                            'CP
                            ReDim TempGenericMaterial.CP(1, TempGenericMaterial.nbPointsCP - 1)
                            For i As Integer = 0 To TempGenericMaterial.nbPointsCP - 1
                                'lcture & replace to use software parameter for digit separator
                                If lDataValid Then
                                    MyLine = MyStreamReader.ReadLine
                                    MyLine = MyLine.Replace("D", "E")
                                End If

                                If lDataValid Then
                                    'CP(0,i)
                                    txt = MyLine.Substring(0, MyLine.IndexOf(",")).Trim
                                    If ValideSaisieTextBox(txt, True, True, 0, False, False, 0, False, TempGenericMaterial.CP(0, i)) = 0 Then
                                        'CP(1,i)
                                        txt = MyLine.Substring(MyLine.IndexOf(",") + 1).Trim
                                        lDataValid = (ValideSaisieTextBox(txt, True, True, 0, False, False, 0, False, TempGenericMaterial.CP(1, i)) = 0)
                                    Else
                                        lDataValid = False
                                    End If
                                End If

                            Next

                            'Lambda
                            ReDim TempGenericMaterial.Lambda(1, TempGenericMaterial.nbPointsLambda - 1)
                            For i As Integer = 0 To TempGenericMaterial.nbPointsLambda - 1
                                ' lecture & replace to use software parameter for digit separator
                                If lDataValid Then
                                    MyLine = MyStreamReader.ReadLine
                                    MyLine = MyLine.Replace("D", "E")
                                End If

                                If lDataValid Then
                                    'Lambda(0,i)
                                    txt = MyLine.Substring(0, MyLine.IndexOf(",")).Trim
                                    If ValideSaisieTextBox(txt, True, True, 0, False, False, 0, False, TempGenericMaterial.Lambda(0, i)) = 0 Then
                                        'Lambda(1,i)
                                        txt = MyLine.Substring(MyLine.IndexOf(",") + 1).Trim
                                        lDataValid = (ValideSaisieTextBox(txt, True, True, 0, False, False, 0, False, TempGenericMaterial.Lambda(1, i)) = 0)
                                    Else
                                        lDataValid = False
                                    End If
                                End If
                            Next

                            'Rho
                            ReDim TempGenericMaterial.Rho(1, TempGenericMaterial.nbPointsRho - 1)
                            For i As Integer = 0 To TempGenericMaterial.nbPointsRho - 1
                                ' lecture & replace to use software parameter for digit separator
                                If lDataValid Then
                                    MyLine = MyStreamReader.ReadLine
                                    MyLine = MyLine.Replace("D", "E")
                                End If

                                If lDataValid Then
                                    'Rho(0,i)
                                    txt = MyLine.Substring(0, MyLine.IndexOf(",")).Trim
                                    If ValideSaisieTextBox(txt, True, True, 0, False, False, 0, False, TempGenericMaterial.Rho(0, i)) = 0 Then
                                        'Rho(1,i)
                                        txt = MyLine.Substring(MyLine.IndexOf(",") + 1).Trim
                                        lDataValid = (ValideSaisieTextBox(txt, True, True, 0, False, False, 0, False, TempGenericMaterial.Rho(1, i)) = 0)
                                    Else
                                        lDataValid = False
                                    End If
                                End If
                            Next
                        End If

                        'Test if we do not have material identic to user already existing
                        If lDataValid Then
                            ' A block equal, by IsTheSame, to a material already in the same list
                            ' is rejected; this sets lDataValid to False, which stops further
                            ' loading as described above and shows the error message.
                            For Each LoopMaterial As cls_GenericMaterial In ProtectionMaterials(TempFireProtection)
                                If LoopMaterial.IsTheSame(TempGenericMaterial) Then
                                    lDataValid = False
                                    Exit For
                                End If
                            Next
                        End If


                        If lDataValid Then
                            'Add to list
                            ProtectionMaterials(TempFireProtection).Add(New cls_GenericMaterial(TempGenericMaterial))
                        End If

                    End If
                Loop While Not (MyLine Is Nothing)
                MyStreamReader.Close()
            End Using
        Catch ex As Exception
            lDataValid = False
        Finally

        End Try
        If Not lDataValid Then
            Dim MyLangue As New cls_LinesOfFile(FileMEMBER.Langue, "#MESSAGEERREURS")
            Dim MyLangueMsgDyn As New Dictionary(Of String, String)
            MyLangue.CreationBloc(MyLangueMsgDyn)
            Dim tmp As String = "Error in reading the database of protection materials"
            Try
                tmp = MyLangueMsgDyn.Item("ERRMATERIAL")
            Catch ex As Exception
            Finally
                MyLangueMsgDyn.Clear()
            End Try
            MsgBox(tmp & " " & FileMEMBER.ProtectionMaterial, MsgBoxStyle.Critical)
        End If

    End Sub
    ''' <summary>
    ''' Writes ProtectionMaterials in the layout InitialiseProtectionMaterial reads: a title line,
    ''' then for each material a blank line, "#name", the type keyword, the minimum thickness, the
    ''' three point counts and the point lines. Types are walked from Contour to Paint, so all
    ''' Contour materials come first; values other than Contour and Hollow are written as
    ''' "Intumescente".
    ''' </summary>
    Public Sub SaveProtectionMaterials()
        Dim MyList As New List(Of String)
        MyList.Add("Database for fire protection material")

        Dim tampon As String

        For TypeOfProtection As Enum_FireProtection = Enum_FireProtection.Contour To Enum_FireProtection.Paint
            For Each Material As cls_GenericMaterial In ProtectionMaterials(TypeOfProtection)
                MyList.Add(String.Empty)
                MyList.Add("#" & Material.Name)

                Select Case TypeOfProtection
                    Case Enum_FireProtection.Contour : MyList.Add("Flocage")
                    Case Enum_FireProtection.Hollow : MyList.Add("Caisson")
                    Case Else : MyList.Add("Intumescente")
                End Select

                With Material
                    'Thickness min
                    MyList.Add(CStr(.ThicknessMin).Replace(",", "."))
                    MyList.Add(CStr(.nbPointsCP))
                    MyList.Add(CStr(.nbPointsLambda))
                    MyList.Add(CStr(.nbPointsRho))

                    For i As Integer = 0 To .nbPointsCP - 1
                        ' The first column is rounded to a whole number by the "0" format and
                        ' right-aligned with spaces to the width of the last point's value: 20,
                        ' 100 and 1200 give "  20", " 100" and "1200". The second column goes
                        ' through RealNumberFormat and then has its commas turned into points.
                        tampon = Format(.CP(0, i), "0")
                        If tampon.Length < Format(.CP(0, .nbPointsCP - 1), "0").Length Then
                            For j As Integer = tampon.Length To Format(.CP(0, .nbPointsCP - 1), "0").Length - 1
                                tampon = " " & tampon
                            Next

                        End If
                        MyList.Add(tampon & ", " & RealNumberFormat(.CP(1, i)).Replace(",", "."))
                    Next

                    For i As Integer = 0 To .nbPointsLambda - 1
                        tampon = Format(.Lambda(0, i), "0")
                        If tampon.Length < Format(.Lambda(0, .nbPointsLambda - 1), "0").Length Then
                            For j As Integer = tampon.Length To Format(.Lambda(0, .nbPointsLambda - 1), "0").Length - 1
                                tampon = " " & tampon
                            Next
                        End If
                        MyList.Add(tampon & ", " & RealNumberFormat(.Lambda(1, i)).Replace(",", "."))
                    Next

                    For i As Integer = 0 To .nbPointsRho - 1
                        tampon = Format(.Rho(0, i), "0")
                        If tampon.Length < Format(.Rho(0, .nbPointsRho - 1), "0").Length Then
                            For j As Integer = tampon.Length To Format(.Rho(0, .nbPointsRho - 1), "0").Length - 1
                                tampon = " " & tampon
                            Next
                        End If
                        MyList.Add(tampon & ", " & RealNumberFormat(.Rho(1, i)).Replace(",", "."))
                    Next
                End With
            Next
        Next

        WriteToTextFile(FileMEMBER.ProtectionMaterial, MyList)
    End Sub
#End Region
#Region "Ajout le 29/06/2009"
    ''' <summary>
    ''' Returns the minutes of a fire resistance class, e.g. R90 gives 90; any value not listed
    ''' returns 0, the default of an Integer function that reaches no Return.
    ''' </summary>
    Public Function Duration(ByVal R As Enum_FireResistance) As Integer
        Select Case R
            Case Enum_FireResistance.R15 : Return 15
            Case Enum_FireResistance.R30 : Return 30
            Case Enum_FireResistance.R60 : Return 60
            Case Enum_FireResistance.R90 : Return 90
            Case Enum_FireResistance.R120 : Return 120
            Case Enum_FireResistance.R180 : Return 180
            Case Enum_FireResistance.R240 : Return 240
        End Select
    End Function
#End Region

#Region "Realease 2.0 : add missing text person from update version"
    ''' <summary>
    ''' Compare source file language with the target file and update the target file
    ''' </summary>
    ''' <param name="SourceFileName">Path of the source file</param>
    ''' <param name="TargetFileName">Path of the target file</param>
    ''' <remarks></remarks>
    Public Sub CompareAndUpdateLNG(ByVal SourceFileName As String, ByVal TargetFileName As String)
        ' Every line starting with "#" is a section header; its messages are read with
        ' cls_LinesOfFile and CreationBloc into one dictionary per section, first for the source,
        ' then for the target. Target messages win: source keys missing from the target, and whole
        ' sections missing from it, are added with the source text. The target is copied to
        ' name_OLD.ext, replacing any older copy, then rewritten in source order; sections and
        ' keys found only in the target are not written back.
        Dim MyFile As cls_LinesOfFile
        Dim MyLangue As Dictionary(Of String, String)
        Dim lDataValid As Boolean
        Dim iMax As Integer = 0


        'Read source in dictionary
        Dim MyLangues As New cls_LinesOfFile(SourceFileName)
        ' Sections are keyed by the untrimmed header line, so a header with different trailing
        ' spaces in the two files counts as missing, and a header repeated within one file makes
        ' Add throw.
        Dim MyTotalLang As New Dictionary(Of String, Dictionary(Of String, String))
        MyLangue = New Dictionary(Of String, String)

        For i As Integer = 0 To MyLangues.Lines.Count - 1
            If MyLangues.Lines.Item(i).Length > 0 AndAlso MyLangues.Lines.Item(i)(0) = "#" Then
                'Section
                MyTotalLang.Add(MyLangues.Lines.Item(i), New Dictionary(Of String, String))
                MyFile = New cls_LinesOfFile(SourceFileName, MyLangues.Lines.Item(i).Trim)
                MyFile.CreationBloc(MyLangue)
                For Each Msg As KeyValuePair(Of String, String) In MyLangue
                    ' iMax records the longest source key and sets the alignment of the rewritten
                    ' file.
                    If Msg.Key.Length > iMax Then iMax = Msg.Key.Length
                    MyTotalLang.Item(MyLangues.Lines.Item(i)).Add(Msg.Key, Msg.Value)
                Next
            End If
        Next


        'Read target in dictionary 
        Dim MyApp As New cls_LinesOfFile(TargetFileName)
        Dim MyTotalApp As New Dictionary(Of String, Dictionary(Of String, String))

        For i As Integer = 0 To MyApp.Lines.Count - 1
            If MyApp.Lines.Item(i).Length > 0 AndAlso MyApp.Lines.Item(i)(0) = "#" Then
                'Section
                MyTotalApp.Add(MyApp.Lines.Item(i), New Dictionary(Of String, String))
                MyFile = New cls_LinesOfFile(TargetFileName, MyApp.Lines.Item(i).Trim)
                MyFile.CreationBloc(MyLangue)
                For Each Msg As KeyValuePair(Of String, String) In MyLangue
                    ' Do not neccesary to take scale for this testing
                    MyTotalApp.Item(MyApp.Lines.Item(i)).Add(Msg.Key, Msg.Value)
                Next
            End If
        Next

        'Compare source with target
        lDataValid = False
        For Each Section As KeyValuePair(Of String, Dictionary(Of String, String)) In MyTotalLang
            If MyTotalApp.ContainsKey(Section.Key) Then
                'Search in the table each message which is n missing
                For Each Msg As KeyValuePair(Of String, String) In Section.Value
                    If Not MyTotalApp.Item(Section.Key).ContainsKey(Msg.Key) Then
                        'Add the message in the target file table
                        lDataValid = True
                        MyTotalApp.Item(Section.Key).Add(Msg.Key, Msg.Value)
                    End If
                Next
            Else
                'Add section and all messages in the target file if the section is missing
                lDataValid = True
                MyTotalApp.Add(Section.Key, New Dictionary(Of String, String))
                For Each Msg As KeyValuePair(Of String, String) In Section.Value
                    MyTotalApp.Item(Section.Key).Add(Msg.Key, Msg.Value)
                Next
            End If
        Next

        '====================
        Dim lstOutputMessage As New List(Of String)
        ' The title box is a "+" followed by Sep.Length + 3 dashes, above and below a "| " line
        ' holding Sep.
        Dim Sep As String = "User language file"
        Dim tmp As String = "+"

        For i As Integer = 0 To Sep.Length + 2
            tmp = tmp & "-"
        Next
        lstOutputMessage.Add(tmp)
        lstOutputMessage.Add("| " & Sep)
        tmp = "+"
        For i As Integer = 0 To Sep.Length + 2
            tmp = tmp & "-"
        Next
        lstOutputMessage.Add(tmp)
        lstOutputMessage.Add(String.Empty)

        'Write in the file: all sections
        For Each Section As KeyValuePair(Of String, Dictionary(Of String, String)) In MyTotalLang
            lstOutputMessage.Add(Section.Key)
            For Each Msg As KeyValuePair(Of String, String) In Section.Value
                tmp = String.Empty
                ' Pads every key to iMax + 1 characters before " = ": with iMax 10, "AUTO" gets 7
                ' spaces.
                For i As Integer = 0 To iMax - Msg.Key.Length
                    tmp = tmp & " "
                Next
                ' The value comes from the merged target table, which by now holds every source
                ' section and key, so the lookup always finds it.
                lstOutputMessage.Add(Msg.Key & tmp & " = " & MyTotalApp.Item(Section.Key).Item(Msg.Key))
            Next
            lstOutputMessage.Add(String.Empty)
            lstOutputMessage.Add(String.Empty)
        Next

        ' TargetFileName must contain a "." to build the backup name: "Lang.LNG" is copied to
        ' "Lang_OLD.LNG".
        System.IO.File.Copy(TargetFileName, TargetFileName.Substring(0, TargetFileName.LastIndexOf(".")) & "_OLD" & TargetFileName.Substring(TargetFileName.LastIndexOf(".")), True)

        WriteToTextFile(TargetFileName, lstOutputMessage)


    End Sub
#End Region

#Region "Compare 2 real"

    ''' <summary>
    ''' Absolute tolerance of 0.00001 whatever the size of the values: IsEqual(0.020004, 0.02) is
    ''' True and IsEqual(1000.1, 1000) is False.
    ''' </summary>
    Public Function IsEqual(ByVal a As Double, ByVal b As Double) As Boolean
        Return Math.Abs(a - b) <= 0.00001
    End Function


    ''' <summary>
    ''' True only when a exceeds b by more than 0.00001, so IsGreater(1.000005, 1) is False.
    ''' </summary>
    Public Function IsGreater(ByVal a As Double, ByVal b As Double) As Boolean
        Dim Temp As Double = Math.Abs(a - b)
        Return (Temp > 0.00001 AndAlso a > (b + 0.00001))
    End Function
    ''' <summary>
    ''' True when a is within 0.00001 of b or above it, so IsGreaterOrEqual(0.999995, 1) is True; it
    ''' is the exact negation of IsSmaller, as IsSmallerOrEqual is of IsGreater.
    ''' </summary>
    Public Function IsGreaterOrEqual(ByVal a As Double, ByVal b As Double) As Boolean
        Dim Temp As Double = Math.Abs(a - b)
        Return (Temp <= 0.00001 OrElse a > (b + 0.00001))
    End Function

    ''' <summary>
    ''' True only when a is below b by more than 0.00001, so IsSmaller(0.999995, 1) is False.
    ''' </summary>
    Public Function IsSmaller(ByVal a As Double, ByVal b As Double) As Boolean
        Dim Temp As Double = Math.Abs(a - b)
        Return (Temp > 0.00001 AndAlso a < (b - 0.00001))
    End Function

    ''' <summary>
    ''' True when a is within 0.00001 of b or below it.
    ''' </summary>
    Public Function IsSmallerOrEqual(ByVal a As Double, ByVal b As Double) As Boolean
        Dim Temp As Double = Math.Abs(a - b)
        Return (Temp <= 0.00001 OrElse a < (b - 0.00001))
    End Function

#End Region

#Region "Function InterpoleLineaire"
    ''' <summary>
    ''' Straight-line value at xX through (X1, F1) and (X2, F2): F1 = 10, F2 = 20, X1 = 0, X2 = 100
    ''' and xX = 25 give 12.5. There is no clamping, so xX outside X1..X2 extrapolates, and X1 = X2
    ''' yields an infinite or NaN Double rather than an exception.
    ''' </summary>
    Public Function InterpoleLineaire(ByVal F1 As Double, ByVal F2 As Double, ByVal X1 As Double, ByVal X2 As Double, ByVal xX As Double) As Double
        '          X2
        ' F1 ------+
        '          |
        '       ---+--- xX
        '          |
        ' F2 ------+
        '          X1
        Return F1 + (F2 - F1) / (X2 - X1) * (xX - X1)
    End Function

    ''' <summary>
    ''' Returns the folder part of a path with its last backslash kept: "C:\Work\beam.dat" gives
    ''' "C:\Work\". A name without a backslash gives an empty string, and "/" is not treated as a
    ''' separator.
    ''' </summary>
    Public Function Repertoire(ByVal NomFile As String) As String

        '
        ' Cette fonction enlève du nom du fichier donné en argument
        ' tous les caractères après le dernier \ (inclus)
        '
        '
        ' Determine le dernier \
        '
        Dim i As Integer
        Dim Trouve As Boolean

        Dim LongNom As Integer = Len(NomFile)
        Trouve = False
        i = LongNom
        ' After the match i is decremented once more, which is why the kept prefix has length i +
        ' 1.
        While Not Trouve And (i > 0)
            If Mid(NomFile, i, 1) = "\" Then
                Trouve = True
            End If
            i = i - 1
        End While

        If Trouve Then
            Repertoire = Mid(NomFile, 1, i + 1)
        Else
            Repertoire = ""
        End If

    End Function
#End Region

#Region "Prepare Email for reporting Bug"
    ''' <summary>
    ''' Opens the program registered for mailto: links with a support message whose subject includes
    ''' GetVersion(). indLangue 3 selects the French text and any other index the English one. Body
    ''' lines are separated by %0A, the URI encoding of a line feed; no other character is encoded.
    ''' If StartWithSystem fails, a message in both languages tells the user the address and subject
    ''' to use by hand.
    ''' </summary>
    Public Sub PrepareMailSupport()
        Dim MailAddress As String = "support@helpdesk.example"
        Dim Object_Renamed As String
        Dim Body As String = ""

        If indLangue = 3 Then
            Object_Renamed = "Bug(s) détecté(s) dans le logiciel A3C - version : " & GetVersion()

            Body = "Bonjour,%0A"
            Body = Body & "%0A"
            Body = Body & "Nous sommes l'entreprise [Insérer le nom de votre entreprise].%0A"
            Body = Body & "Nous avons détecté un ou des bugs dans le logiciel A3C (version : " & GetVersion() & ").%0A"
            Body = Body & "Description du problème :%0A"
            Body = Body & "%0A"
            Body = Body & "[Si c'est possible d'attacher au mail une capture d'écran du problème et le fichier '*.a3c' de votre projet]%0A"
            Body = Body & "%0A"
            Body = Body & "Cordialement,%0A"
            Body = Body & "%0A"
            Body = Body & "[Votre nom]%0A"
        Else
            Object_Renamed = "Bug detected in A3C software - version : " & GetVersion()

            Body = "Hello,%0A"
            Body = Body & "%0A"
            Body = Body & "We are the company [Insert your company name].%0A"
            Body = Body & "We detected a bug in A3C software (version : " & GetVersion() & ").%0A"
            Body = Body & "Description of the problem :%0A"
            Body = Body & "%0A"
            Body = Body & "[If it's possible attach to the email a screenshot of the problem and the file '*.a3c' of your project]%0A"
            Body = Body & "%0A"
            Body = Body & "Regards,%0A"
            Body = Body & "%0A"
            Body = Body & "[Your name]%0A"
        End If


        Try
            StartWithSystem(String.Format("mailto:{0}?subject={1}&body={2}", MailAddress, Object_Renamed, Body))

        Catch ex As Exception

            MsgBox("Error Email Support : " & vbCr & " - Ecrire un mail à " & MailAddress & " avec comme objet 'Support A3C'" & vbCr & " - Write an email at " & MailAddress & " with the subject 'Support A3C'", MsgBoxStyle.Critical, "Mod_Tools/EnvoieMailSupport")
        End Try
    End Sub
#End Region

End Module
