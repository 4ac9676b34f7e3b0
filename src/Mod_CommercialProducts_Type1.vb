' Reads a binary commercial fire-product database on file channel 11 and exposes it as a chain of
' narrowing lookups. The chain runs from product types, to product names with manufacturer and
' website, to durations, to the temperature and parameter axes of one entry, and ends with a value
' interpolated from that entry's table. Each lookup reopens the file and reads the Short entry
' count at byte 5 and the Integer start offsets after it. It then walks each entry whose leading
' Short flag is 0, so callers feed one method's result into the next as the selection. Text fields
' sit in 400-byte slots counted from a fixed base inside an entry, and the numeric tables start
' past as many slots as the entry's subtype value. Every method opens and closes channel 11
' itself, so calls must not overlap, and read errors are swallowed rather than raised.
Imports A3C
Module Mod_CommercialProducts_Type1

    ''' <summary>
    ''' Length of every text field read from the file; field positions step in strides of 2 *
    ''' nbString bytes, so changing this value shifts every slot offset used below.
    ''' </summary>
    Private Const nbString As Integer = 200
    ''' <summary>
    ''' Returned by Load_DefinitionType1_Thickness when no value is found; a table cell must be
    ''' strictly greater than this to be used in interpolation.
    ''' </summary>
    Private Const NOVALUE As Double = -1

#Region "Version of CFPDataBase"
    '########################################################################################################
    Public Sub Load_Version_CommercialProduct(ByVal FireFileName As String, ByRef Version As struc_VersionFireDatabase, ByRef lOK As Boolean)
        '########################################################################################################

        lOK = True
        '---

        If System.IO.File.Exists(FireFileName) Then

            ' lOK ends False when the file is missing or any open or read throws; Version keeps
            ' whatever fields were read before a failure.
            Try
                FileOpen(11, FireFileName, OpenMode.Binary, OpenAccess.Read)
                ' N1 is read from byte 1 and N2 from byte 3, ahead of the entry count that the
                ' loaders below read at byte 5.
                FileGet(11, Version.N1, 1)
                FileGet(11, Version.N2, 3)
            Catch ex As Exception
                lOK = False
            Finally
                ' Closes channel 11 on both paths so the other loaders, which hard-code the same
                ' channel number, can open it next.
                FileClose(11)
            End Try

        Else  ' File exists

            ' A missing file is reported the same way as a failed read.
            lOK = False
        End If  ' File exists
    End Sub
#End Region  ' Version of CFPDataBase

#Region "Definition of the File (Type 1)"
    '########################################################################################################
    Public Sub Load_DefinitionType1_ProductType(ByRef lst_ProductType As enu_ProductType_Type1())
        '########################################################################################################

        Dim i, j As Integer
        ' Fills lst_ProductType with each distinct product type of the valid entries, in
        ' first-seen order; if the file is absent, unreadable or has no valid entry, the array
        ' passed in is left as it was.
        Dim iProductType As Short
        Dim iNumberChoice As Short
        Dim iOK As Short
        Dim indice As Integer = -1
        Dim lst_ProductType_String As Boolean
        Dim ArrayDef() As Integer
        '---
        If System.IO.File.Exists(FileMEMBER.CommercialFireProduct) Then

            ' Any read error jumps to the empty Catch and ends the scan; types gathered before the
            ' error stay in lst_ProductType.
            Try
                'OPEN COMMERCIAL PRODUCT TYPE 1 FILE
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                FileOpen(11, FileMEMBER.CommercialFireProduct, OpenMode.Binary, OpenAccess.Read)

                'READ THE COMMERCIAL PRODUCT TYPE
                '''''''''''''''''''''''''''''''''''''''
                FileGet(11, iOK, 5)  'validation
                ' iOK is the entry count stored at byte 5; ArrayDef gets iOK + 1 slots and is used
                ' from index 1, so slot 0 stays unused.
                ReDim ArrayDef(iOK) ' initialize the dimension of ArrayDef
                For i = 1 To iOK
                    ' With no position given, each read continues after the previous one, so the
                    ' Integer offsets are taken back to back from byte 7; for iOK = 3 they fill
                    ' bytes 7 to 18.
                    FileGet(11, ArrayDef(i))
                Next
                ' Entries are visited in offset-table order, which sets the order of the returned
                ' list.
                For i = 1 To iOK
                    ' Jumps to the entry start; a leading Short of 0 marks an entry to use, and
                    ' any other value skips it.
                    FileGet(11, iNumberChoice, ArrayDef(i))
                    If iNumberChoice = 0 Then
                        ' The product type is the Short right after the flag, at ArrayDef(i) + 2.
                        FileGet(11, iProductType)
                        ' The first type found creates the array; later ones are appended only
                        ' when not already present, so each type appears once.
                        If indice = -1 Then
                            indice = 0
                            ReDim lst_ProductType(indice)
                            lst_ProductType(indice) = iProductType
                        Else
                            lst_ProductType_String = False
                            For j = 0 To indice
                                If UCase(iProductType) = UCase(lst_ProductType(j)) Then
                                    lst_ProductType_String = True
                                    Exit For
                                End If
                            Next
                            If Not lst_ProductType_String Then
                                indice = indice + 1
                                ReDim Preserve lst_ProductType(indice)
                                lst_ProductType(indice) = iProductType
                            End If
                        End If
                    End If
                Next

            Catch ex As Exception

            Finally
                FileClose(11)
            End Try

        End If
    End Sub


    '########################################################################################################
    Public Sub Load_DefinitionType1_ProductName(ByVal MyProductType As enu_ProductType_Type1, _
                                                ByRef lst_ProductName As String(), _
                                                ByRef lst_FabricantName As String(), _
                                                ByRef lst_FabricantWebsite As String())
        '########################################################################################################

        Dim i, init, j As Integer
        ' For every valid entry of MyProductType, reads the product name, manufacturer name and
        ' website slots into three parallel arrays, where index k of each describes the same
        ' entry. An entry whose name equals an earlier one, ignoring case, is skipped, so the
        ' first manufacturer and website for that name are kept.
        Dim iNumberChoice As Short
        Dim iOK As Short
        Dim var_Char As String = String.Empty
        Dim Numcarac As String = String.Empty
        Dim Website As String = String.Empty
        Dim indice As Integer
        Dim iProductType As Short
        Dim lst_ProductSubType As Boolean
        Dim ArrayDef() As Integer
        '---
        For i = 1 To nbString
            ' Builds a string of nbString spaces; the length matters because a binary-mode string
            ' read takes as many characters as the variable currently holds.
            var_Char = var_Char + " "
        Next
        For i = 1 To nbString
            Numcarac = Numcarac + " "
        Next
        For i = 1 To nbString
            Website = Website + " "
        Next
        indice = -1

        If System.IO.File.Exists(FileMEMBER.CommercialFireProduct) Then

            ' Errors are swallowed, leaving the three arrays as far as they were filled; with no
            ' matching entry they are left as passed in.
            Try
                'OPEN COMMERCIAL PRODUCT TYPE 1 FILE
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                FileOpen(11, FileMEMBER.CommercialFireProduct, OpenMode.Binary, OpenAccess.Read)

                'READ THE COMMERCIAL PRODUCT NAME OF A PRODUCT TYPE
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''
                FileGet(11, iOK, 5)  'validation
                ReDim ArrayDef(iOK) ' initialize the dimension of ArrayDef
                For i = 1 To iOK
                    FileGet(11, ArrayDef(i))
                Next
                For i = 1 To iOK
                    FileGet(11, iNumberChoice, ArrayDef(i))
                    If iNumberChoice = 0 Then
                        FileGet(11, iProductType)
                        ' Only entries of the requested type are read further; the enum value is
                        ' compared with the Short code stored in the file.
                        If iProductType = MyProductType Then ' la famille de produit est trouvée
                            ' Loc is the last byte of the type Short, ArrayDef(i) + 3, so init =
                            ' ArrayDef(i) + 5 skips the subtype Short without reading it. Slot n
                            ' then starts at init + (n - 1) * 400 + 1, which puts slot 3 at
                            ' ArrayDef(i) + 806.
                            init = Loc(11) + 2
                            iNumberChoice = 3
                            ' Reset to nbString spaces before each read, because the previous Trim
                            ' shortened the string and the read length follows the variable's
                            ' length.
                            var_Char = Space(nbString)
                            ' Slot 3 holds the product name.
                            FileGet(11, var_Char, init + (iNumberChoice - 1) * 2 * nbString + 1, False)
                            var_Char = var_Char.Trim
                            iNumberChoice = 4
                            Numcarac = Space(nbString)
                            ' Slot 4 holds the manufacturer name that ends up in
                            ' lst_FabricantName.
                            FileGet(11, Numcarac, init + (iNumberChoice - 1) * 2 * nbString + 1, False)
                            Numcarac = Numcarac.Trim
                            iNumberChoice = 5
                            Website = Space(nbString)
                            ' Slot 5 holds the website.
                            FileGet(11, Website, init + (iNumberChoice - 1) * 2 * nbString + 1, False)
                            Website = Website.Trim

                            'update list
                            If indice = -1 Then
                                ' The first match creates all three arrays at size one so their
                                ' indices stay aligned.
                                indice = 0
                                ReDim lst_ProductName(indice)
                                lst_ProductName(indice) = var_Char
                                ReDim lst_FabricantName(indice)
                                lst_FabricantName(indice) = Numcarac
                                ReDim lst_FabricantWebsite(indice)
                                lst_FabricantWebsite(indice) = Website
                            Else
                                lst_ProductSubType = False
                                For j = 0 To indice
                                    ' Duplicates are judged on the product name only, ignoring
                                    ' case.
                                    If UCase(var_Char) = UCase(lst_ProductName(j)) Then
                                        lst_ProductSubType = True
                                        Exit For
                                    End If
                                Next
                                If Not lst_ProductSubType Then
                                    indice = indice + 1
                                    ' All three arrays grow together, so lst_ProductName(k),
                                    ' lst_FabricantName(k) and lst_FabricantWebsite(k) always
                                    ' refer to the same entry.
                                    ReDim Preserve lst_ProductName(indice)
                                    lst_ProductName(indice) = var_Char
                                    ReDim Preserve lst_FabricantName(indice)
                                    lst_FabricantName(indice) = Numcarac
                                    ReDim Preserve lst_FabricantWebsite(indice)
                                    lst_FabricantWebsite(indice) = Website
                                End If
                            End If
                        End If
                    End If
                Next

            Catch ex As Exception

            Finally
                FileClose(11)
            End Try
        End If
    End Sub


    '########################################################################################################
    Public Sub Load_DefinitionType1_Duration(ByVal MyProductType As enu_ProductType_Type1, _
                                             ByVal MyProductName As String, _
                                             ByRef lst_Duration As Integer())
        '########################################################################################################

        Dim i, init, j As Integer
        ' Collects, in first-seen order, the distinct durations of every valid entry whose type is
        ' MyProductType and whose name equals MyProductName, ignoring case; with no match
        ' lst_Duration is left as passed in.
        Dim iNumberChoice As Short
        Dim iOK As Short
        Dim indice As Integer
        Dim iProductType As Short
        Dim var_Char As String = String.Empty
        Dim Numcarac As String = String.Empty
        Dim iValue As Integer
        Dim lst_ProductSubType As Boolean
        Dim ArrayDef() As Integer
        '---
        For i = 1 To nbString
            var_Char = var_Char + " "
        Next
        For i = 1 To nbString
            Numcarac = Numcarac + " "
        Next
        indice = -1

        If System.IO.File.Exists(FileMEMBER.CommercialFireProduct) Then      ' el archivo existe

            Try
                'OPEN COMMERCIAL PRODUCT TYPE 1 FILE
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                FileOpen(11, FileMEMBER.CommercialFireProduct, OpenMode.Binary, OpenAccess.Read) ' se abre el archivo

                'READ THE Duration OF A PRODUCT NAME
                '''''''''''''''''''''''''''''''''''''''''''
                FileGet(11, iOK, 5)  ' se recupera la validacion del archivo
                ReDim ArrayDef(iOK)
                For i = 1 To iOK
                    FileGet(11, ArrayDef(i)) 'se sacan las posiciones de inicio del archivo
                Next
                For i = 1 To iOK 'comienza recorrido de la primera seccion
                    FileGet(11, iNumberChoice, ArrayDef(i))      'se busca en la primera posicion de la seccion el tipo de dato para la eligibilidad
                    If iNumberChoice = 0 Then   'si es un dato valido
                        FileGet(11, iProductType) ' se lee el tipo para saber que estamos buscando
                        If iProductType = MyProductType Then ' se compara el producto con el tipo que buscamos
                            ' Same base as in the name loader: init = ArrayDef(i) + 5, so the name
                            ' slot starts at ArrayDef(i) + 806 and the duration slot at
                            ' ArrayDef(i) + 406.
                            init = Loc(11) + 2 'se pasa al siguiente apartado del archivo, hacer lo mismo mientras se tenga un apartado indeterminado
                            iNumberChoice = 3 'se busca el nombre del producto desde el apartado 3
                            var_Char = Space(nbString)
                            FileGet(11, var_Char, init + (iNumberChoice - 1) * 2 * nbString + 1, False)
                            var_Char = var_Char.Trim
                            If UCase(var_Char) = UCase(MyProductName) Then
                                iNumberChoice = 2 ' se busca la duracion desde el apartado 2
                                ' Numcarac is never trimmed in place, so it keeps the nbString
                                ' length from the padding loop and each read fills all of it.
                                FileGet(11, Numcarac, init + (iNumberChoice - 1) * 2 * nbString + 1, False)  'lectura de la duracion
                                ' The duration is stored as text; text CInt cannot convert throws,
                                ' and the Catch then ends the scan with the durations found so
                                ' far.
                                iValue = CInt(Numcarac.Trim)
                                If indice = -1 Then   'se agrega a la lista de duraciones del producto
                                    indice = 0
                                    ReDim lst_Duration(indice)
                                    lst_Duration(indice) = iValue
                                Else
                                    lst_ProductSubType = False
                                    For j = 0 To indice
                                        ' Durations are deduplicated as integers, keeping one copy
                                        ' of each value.
                                        If iValue = lst_Duration(j) Then
                                            lst_ProductSubType = True
                                            Exit For
                                        End If
                                    Next
                                    If Not lst_ProductSubType Then
                                        indice = indice + 1
                                        ReDim Preserve lst_Duration(indice)
                                        lst_Duration(indice) = iValue
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception

            Finally
                FileClose(11)
            End Try
        End If
    End Sub

    '########################################################################################################
    Public Sub Load_DefinitionType1_TandV(ByVal MyProductType As enu_ProductType_Type1, _
                                 ByVal MyProductName As String, ByVal MyDuration As Integer, _
                                 ByRef MyTemperatures As Short(), ByRef MyValuesParam1 As Double())
        '########################################################################################################

        Dim i, init As Integer
        ' For the entry matching type, name and duration, fills MyTemperatures and MyValuesParam1
        ' with the two table axes, both 1-based with slot 0 unused. If several entries match, the
        ' last one's axes remain; with no match, the arrays passed in are left unchanged.
        Dim iNumberChoice As Short
        Dim iOK As Short
        Dim var_Char As String = String.Empty
        Dim Numcarac As String = String.Empty
        Dim iValue As Integer
        Dim RH_Loc As Short
        Dim NumRH As Integer
        Dim iProductSubType As Short
        Dim iProductType As Short
        Dim ArrayDef() As Integer
        '---
        For i = 1 To nbString
            var_Char = var_Char + " "
        Next
        For i = 1 To nbString
            Numcarac = Numcarac + " "
        Next
        RH_Loc = -1

        If System.IO.File.Exists(FileMEMBER.CommercialFireProduct) Then      ' el archivo existe

            ' A failed read leaves whatever was filled before it, which can be a resized
            ' MyTemperatures with MyValuesParam1 still untouched.
            Try
                'OPEN COMMERCIAL PRODUCT TYPE 1 FILE
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                FileOpen(11, FileMEMBER.CommercialFireProduct, OpenMode.Binary, OpenAccess.Read) ' se abre el archivo

                'READ THE Duration OF A PRODUCT NAME
                '''''''''''''''''''''''''''''''''''''''''''
                FileGet(11, iOK, 5)     '  se recupera la validacion del archivo
                ReDim ArrayDef(iOK)     'create a temporal variable
                For i = 1 To iOK
                    FileGet(11, ArrayDef(i))        ' se sacan las posiciones de inicio del archivo
                Next
                For i = 1 To iOK             ' comienza recorrido de la primera seccion
                    FileGet(11, iNumberChoice, ArrayDef(i))    'se busca en la primera posicion de la seccion el tipo de dato para la eligibilidad
                    If iNumberChoice = 0 Then           ' si es un dato valido
                        FileGet(11, iProductType)       ' se lee el tipo para saber que estamos buscando
                        If iProductType = MyProductType Then          ' se compara el producto con el tipo que buscamos 
                            ' Here the subtype Short is read because it sets where the tables
                            ' start; afterwards Loc equals ArrayDef(i) + 5, the same base the name
                            ' and duration loaders reach by adding 2.
                            FileGet(11, iProductSubType)
                            init = Loc(11)
                            iNumberChoice = 3      ' se busca el nombre del producto desde el apartado 3
                            var_Char = Space(nbString)
                            FileGet(11, var_Char, init + (iNumberChoice - 1) * 2 * nbString + 1, False)
                            var_Char = var_Char.Trim
                            If UCase(var_Char) = UCase(MyProductName) Then
                                iNumberChoice = 2   ' se busca la duracion desde el apartado 2
                                FileGet(11, Numcarac, init + (iNumberChoice - 1) * 2 * nbString + 1, False)  'lectura de la duracion
                                iValue = CInt(Numcarac.Trim)
                                If iValue = MyDuration Then
                                    'READ TEMPERATURE
                                    FileGet(11, RH_Loc, ArrayDef(i) + 6 + iProductSubType * 2 * nbString)
                                    ReDim MyTemperatures(RH_Loc)
                                    For NumRH = 1 To RH_Loc
                                        ' Temperatures are Shorts read back to back after their
                                        ' count.
                                        FileGet(11, MyTemperatures(NumRH))
                                    Next
                                    'READ VALUE
                                    FileGet(11, RH_Loc)
                                    ReDim MyValuesParam1(RH_Loc)
                                    For NumRH = 1 To RH_Loc
                                        FileGet(11, MyValuesParam1(NumRH))
                                    Next
                                End If
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception

            Finally
                FileClose(11)
            End Try
        End If
    End Sub


    '########################################################################################################
    Public Function Load_DefinitionType1_Thickness(ByVal MyProductType As enu_ProductType_Type1, _
                                         ByVal MyProductName As String, ByVal MyDuration As Integer, _
                                         ByVal MyTemperature As Integer, ByVal MyValueParam1 As Double) As Double
        '########################################################################################################

        Dim i, init, j As Integer
        ' Returns the table value for MyTemperature and MyValueParam1 in the entry matching type,
        ' name and duration, interpolating linearly between neighbouring axis points. The result
        ' is NOVALUE when nothing matches, an input lies outside an axis, or an interpolated cell
        ' is not above -1.
        Dim iTemp As Integer
        Dim Temp_inf As Integer
        Dim Temp_sup As Integer
        Dim iParam1 As Integer
        Dim valParam1_inf As Integer
        Dim valParam1_sup As Integer
        Dim iNumberChoice As Short
        Dim iOK As Short
        Dim var_Char As String = String.Empty
        Dim Numcarac As String = String.Empty
        Dim iValue As Integer
        Dim iNumberValues As Short
        Dim Location_Temp As Short
        Dim iProductSubType As Short
        Dim iProductType As Short
        Dim my_Temp As Integer
        Dim ArrayDef() As Integer

        Dim my_Param1 As Double
        '---
        For i = 1 To nbString
            var_Char = var_Char + " "
        Next
        For i = 1 To nbString
            Numcarac = Numcarac + " "
        Next
        iOK = -1
        ' Starting at the sentinel means every path that finds nothing returns -1.
        my_Param1 = NOVALUE


        If System.IO.File.Exists(FileMEMBER.CommercialFireProduct) Then      ' el archivo existe

            ' An exception ends the scan, and the value found so far, or the sentinel, is
            ' returned.
            Try
                'OPEN COMMERCIAL PRODUCT TYPE 1 FILE
                '''''''''''''''''''''''''''''''''''''''''''''''''''''''''
                FileOpen(11, FileMEMBER.CommercialFireProduct, OpenMode.Binary, OpenAccess.Read) ' se abre el archivo

                'READ THE Duration OF A PRODUCT NAME
                '''''''''''''''''''''''''''''''''''''''''''
                FileGet(11, iOK, 5)     '  se recupera la validacion del archivo
                ReDim ArrayDef(iOK)  'create a temporal variable
                For i = 1 To iOK
                    FileGet(11, ArrayDef(i))        ' se sacan las posiciones de inicio del archivo
                Next
                For i = 1 To iOK             ' comienza recorrido de la primera seccion
                    FileGet(11, iNumberChoice, ArrayDef(i))    'se busca en la primera posicion de la seccion el tipo de dato para la eligibilidad
                    If iNumberChoice = 0 Then           ' si es un dato valido
                        FileGet(11, iProductType)       ' se lee el tipo para saber que estamos buscando
                        If iProductType = MyProductType Then          ' se compara el producto con el tipo que buscamos 
                            FileGet(11, iProductSubType)
                            ' After reading the subtype Short, Loc gives the same base ArrayDef(i)
                            ' + 5 used for slot offsets in the other loaders.
                            init = Loc(11)
                            iNumberChoice = 3      ' se busca el nombre del producto desde el apartado 3
                            var_Char = Space(nbString)
                            FileGet(11, var_Char, init + (iNumberChoice - 1) * 2 * nbString + 1, False)
                            var_Char = var_Char.Trim
                            If UCase(var_Char) = UCase(MyProductName) Then
                                iNumberChoice = 2   ' se busca la duracion desde el apartado 2
                                FileGet(11, Numcarac, init + (iNumberChoice - 1) * 2 * nbString + 1, False)  'lectura de la duracion
                                iValue = CInt(Numcarac.Trim)
                                If iValue = MyDuration Then
                                    Dim Temperature() As Short
                                    Dim ValuesParam1() As Double

                                    'READ TEMPERATURE
                                    FileGet(11, Location_Temp, ArrayDef(i) + 6 + iProductSubType * 2 * nbString)
                                    ReDim Temperature(Location_Temp)
                                    For my_Temp = 1 To Location_Temp
                                        FileGet(11, Temperature(my_Temp))
                                    Next
                                    'READ VALUE
                                    FileGet(11, iNumberValues)
                                    ReDim ValuesParam1(iNumberValues)
                                    For my_Temp = 1 To iNumberValues
                                        FileGet(11, ValuesParam1(my_Temp))
                                    Next

                                    ' Loc is now the last byte of the final parameter Double, so
                                    ' the value grid starts at init + 1. The grid has one row per
                                    ' parameter value, and each row holds Location_Temp Doubles,
                                    ' one per temperature.
                                    init = Loc(11)
                                    ' Both inputs must lie between the first and last axis points,
                                    ' which expects each axis stored in ascending order; outside
                                    ' that range no value is computed.
                                    If IsGreaterOrEqual(MyTemperature, Temperature(1)) AndAlso IsSmallerOrEqual(MyTemperature, Temperature(Location_Temp)) AndAlso _
                                        IsGreaterOrEqual(MyValueParam1, ValuesParam1(1)) AndAlso IsSmallerOrEqual(MyValueParam1, ValuesParam1(iNumberValues)) Then

                                        ' The search finds either the exact temperature index
                                        ' iTemp or the bracketing pair with Temperature(j - 1) <
                                        ' MyTemperature < Temperature(j). For example, axis 20,
                                        ' 500, 800 with 260 gives Temp_inf = 1, Temp_sup = 2 and
                                        ' iTemp = 0.
                                        iTemp = 0
                                        For j = 1 To Location_Temp
                                            If IsEqual(Temperature(j), MyTemperature) Then
                                                iTemp = j
                                                Exit For
                                            ElseIf j > 1 Then
                                                If IsSmaller(Temperature(j - 1), MyTemperature) AndAlso IsSmaller(MyTemperature, Temperature(j)) Then
                                                    Temp_inf = j - 1
                                                    Temp_sup = j
                                                    Exit For
                                                End If
                                            End If
                                        Next

                                        ' Same search along the parameter axis, giving iParam1 on
                                        ' an exact hit or the pair valParam1_inf and valParam1_sup
                                        ' otherwise.
                                        iParam1 = 0
                                        For j = 1 To iNumberValues
                                            If IsEqual(ValuesParam1(j), MyValueParam1) Then
                                                iParam1 = j
                                                Exit For
                                            ElseIf j > 1 Then
                                                If IsSmaller(ValuesParam1(j - 1), MyValueParam1) AndAlso IsSmaller(MyValueParam1, ValuesParam1(j)) Then
                                                    valParam1_inf = j - 1
                                                    valParam1_sup = j
                                                    Exit For
                                                End If
                                            End If
                                        Next
                                        ' Neither input hits an axis point, so the four
                                        ' surrounding cells are used: first interpolate along
                                        ' temperature in both bracketing rows, then between those
                                        ' two results along the parameter.
                                        If iTemp = 0 AndAlso iParam1 = 0 Then
                                            Dim val_inf, val_sup, val_inf1, val_sup1 As Double
                                            Dim val_T As Double
                                            ' Cell (p, t) is at init + ((p - 1) * Location_Temp +
                                            ' (t - 1)) * 8 + 1; with Location_Temp = 3, p = 2 and
                                            ' t = 2 that is init + 33.
                                            FileGet(11, val_inf, init + Location_Temp * (valParam1_inf - 1) * 8 + (Temp_inf - 1) * 8 + 1)
                                            FileGet(11, val_sup, init + Location_Temp * (valParam1_inf - 1) * 8 + (Temp_sup - 1) * 8 + 1)
                                            FileGet(11, val_inf1, init + Location_Temp * (valParam1_sup - 1) * 8 + (Temp_inf - 1) * 8 + 1)
                                            FileGet(11, val_sup1, init + Location_Temp * (valParam1_sup - 1) * 8 + (Temp_sup - 1) * 8 + 1)
                                            ' If any of the four cells is at or below -1, the
                                            ' result stays NOVALUE.
                                            If val_inf > NOVALUE AndAlso val_sup > NOVALUE AndAlso val_inf1 > NOVALUE AndAlso val_sup1 > NOVALUE Then
                                                ' With temperatures 20 and 500, parameters 1.0 and
                                                ' 2.0, cells 10 and 30 in row 1 and 20 and 40 in row
                                                ' 2, and inputs 260 and 1.5, val_T = 10 + 240 * 20 /
                                                ' 480 = 20.
                                                val_T = val_inf + (MyTemperature - Temperature(Temp_inf)) * (val_sup - val_inf) / (Temperature(Temp_sup) - Temperature(Temp_inf))
                                                ' val_inf is reused to hold the
                                                ' temperature-interpolated value of the upper
                                                ' parameter row, which is 30 in the example above.
                                                val_inf = val_inf1 + (MyTemperature - Temperature(Temp_inf)) * (val_sup1 - val_inf1) / (Temperature(Temp_sup) - Temperature(Temp_inf))
                                                ' Continuing the example, the result is 20 + (1.5 -
                                                ' 1.0) * (30 - 20) / (2.0 - 1.0) = 25.
                                                my_Param1 = val_T + (MyValueParam1 - ValuesParam1(valParam1_inf)) * (val_inf - val_T) / (ValuesParam1(valParam1_sup) - ValuesParam1(valParam1_inf))
                                            End If
                                        ElseIf iTemp = 0 Then
                                            ' The parameter matches exactly, so only the two cells
                                            ' of row iParam1 on either side of the temperature are
                                            ' interpolated.
                                            Dim val_inf, val_sup As Double
                                            FileGet(11, val_inf, init + Location_Temp * (iParam1 - 1) * 8 + (Temp_inf - 1) * 8 + 1)
                                            FileGet(11, val_sup, init + Location_Temp * (iParam1 - 1) * 8 + (Temp_sup - 1) * 8 + 1)
                                            If val_inf > NOVALUE AndAlso val_sup > NOVALUE Then
                                                my_Param1 = val_inf + (MyTemperature - Temperature(Temp_inf)) * (val_sup - val_inf) / (Temperature(Temp_sup) - Temperature(Temp_inf))
                                            End If
                                        ElseIf iParam1 = 0 Then
                                            ' The temperature matches exactly, so column iTemp is
                                            ' interpolated between the two bracketing parameter
                                            ' rows.
                                            Dim val_inf, val_sup As Double
                                            FileGet(11, val_inf, init + Location_Temp * (valParam1_inf - 1) * 8 + (iTemp - 1) * 8 + 1)
                                            FileGet(11, val_sup, init + Location_Temp * (valParam1_sup - 1) * 8 + (iTemp - 1) * 8 + 1)
                                            If val_inf > NOVALUE AndAlso val_sup > NOVALUE Then
                                                my_Param1 = val_inf + (MyValueParam1 - ValuesParam1(valParam1_inf)) * (val_sup - val_inf) / (ValuesParam1(valParam1_sup) - ValuesParam1(valParam1_inf))
                                            End If
                                        Else
                                            ' Both inputs hit axis points, so the cell is read
                                            ' directly with no sentinel comparison, and whatever
                                            ' is stored there is returned.
                                            FileGet(11, my_Param1, init + Location_Temp * (iParam1 - 1) * 8 + (iTemp - 1) * 8 + 1)
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                Next
            Catch ex As Exception

            Finally
                ' The channel is released before the value is returned, on both the normal and the
                ' error path.
                FileClose(11)
            End Try
        End If
        ' When several entries match, a later one that yields a value overwrites the result from
        ' an earlier one.
        Return my_Param1
    End Function


#End Region  ' Definition of the File (Type 1)

End Module
