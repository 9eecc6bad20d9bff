' Static helpers that turn database values into typed values with fallbacks, spell a money amount
' out in Spanish words, and read and write INI-style text files made of "[section]" headers and
' key=value lines. The NN* converters catch every exception: DBNull or a failed conversion gives
' zero, an empty string or a midnight date. LeerSecciones, LeerValor and GrabarValor each open the
' file by path on every call and share no state. LeerSeccionesEnDataTable builds on LeerSecciones,
' and ExtractValor splits delimited text one token per call.
Imports System.Data
Imports System.IO
Imports IBusinessObjects
Namespace Enter.Util.Comunes
    Partial Public Class FuncionesComunes


        ''' <summary>
        ''' Recomputed on each read from the application domain's base directory. When the OS
        ''' version string begins with "Unix", a "/" is appended, so callers can concatenate a file
        ''' name directly on that platform.
        ''' </summary>
        Public Shared ReadOnly Property APP_PATH As String
            Get
                APP_PATH = AppDomain.CurrentDomain.BaseDirectory

                If Environment.OSVersion.VersionString.StartsWith("Unix") = True Then
                    APP_PATH = APP_PATH & "/"
                End If

            End Get
        End Property

        ''' <summary>
        ''' DBNull and any value CDate cannot convert both yield CDate("12:00:00 AM"), a time-only
        ''' value at midnight. Strings are parsed under the current culture.
        ''' </summary>
        Public Shared Function NNDateTime(ByVal obj As Object) As Date
            Try
                If IsDBNull(obj) = True Then obj = CDate("12:00:00 AM")
                NNDateTime = CDate(obj)
            Catch ex As Exception
                NNDateTime = CDate("12:00:00 AM")
            End Try
        End Function
        Public Shared Function NNSingle(ByVal obj As Object) As Single
            Try
                If IsDBNull(obj) = True Then obj = 0
                NNSingle = CSng(obj)
            Catch ex As Exception
                NNSingle = 0
            End Try
        End Function
        Public Shared Function NNDouble(ByVal obj As Object) As Double
            Try
                If IsDBNull(obj) = True Then obj = 0
                NNDouble = CDbl(obj)
            Catch ex As Exception
                NNDouble = 0
            End Try
        End Function
        Public Shared Function NNDecimal(ByVal obj As Object) As Decimal
            Try
                If IsDBNull(obj) = True Then obj = 0
                NNDecimal = CDec(obj)
            Catch ex As Exception
                NNDecimal = 0
            End Try
        End Function
        ''' <summary>
        ''' Values outside 0–255 make CByte overflow, which falls into the Catch, so 300 returns 0.
        ''' </summary>
        Public Shared Function NNByte(ByVal obj As Object) As Byte
            Try
                If IsDBNull(obj) = True Then obj = 0
                NNByte = CByte(obj)
            Catch ex As Exception
                NNByte = 0
            End Try
        End Function
        ''' <summary>
        ''' CInt rounds fractions to the nearest integer, with ties going to even, so 2.5 gives 2
        ''' and 3.5 gives 4. Out-of-range or non-numeric input returns 0.
        ''' </summary>
        Public Shared Function NNInt32(ByVal obj As Object) As Integer
            Try
                If IsDBNull(obj) = True Then obj = 0
                NNInt32 = CInt(obj)
            Catch ex As Exception
                NNInt32 = 0
            End Try
        End Function
        Public Shared Function NNInt16(ByVal obj As Object) As Short
            Try
                If IsDBNull(obj) = True Then obj = 0
                NNInt16 = CShort(obj)
            Catch ex As Exception
                NNInt16 = 0
            End Try
        End Function
        Public Shared Function NNInt64(ByVal obj As Object) As Long
            Try
                If IsDBNull(obj) = True Then obj = 0
                NNInt64 = CLng(obj)
            Catch ex As Exception
                NNInt64 = 0
            End Try
        End Function
        ''' <summary>
        ''' DBNull and any value CStr can't convert both return an empty string.
        ''' </summary>
        Public Shared Function NNString(ByVal obj As Object) As String
            Try
                If IsDBNull(obj) = True Then obj = ""
                NNString = CStr(obj)
            Catch ex As Exception
                NNString = ""
            End Try
        End Function


        ''' <summary>
        ''' Spells the integer part in Spanish words and appends the cents as a fraction. Example:
        ''' 1234.5 gives "un mil doscientos treinta y cuatro con 50/100.-". Any exception returns
        ''' "Error.".
        ''' </summary>
        Public Shared Function ImporteEnLetras(ByVal nImporte As Double) As String
            ' Each array is looked up by digit value, so index 0 stays unused. Decenas holds the
            ' words for 11–15, Decenas2 the tens, and Centenas the hundreds; "cien" later becomes
            ' "ciento" when lower digits follow.
            Dim Unidades(9), Decenas(5), Decenas2(9), Centenas(9) As String
            Dim sImporte As String
            Dim sLetras As String

            Try

                Unidades(1) = "uno"
                Unidades(2) = "dos"
                Unidades(3) = "tres"
                Unidades(4) = "cuatro"
                Unidades(5) = "cinco"
                Unidades(6) = "seis"
                Unidades(7) = "siete"
                Unidades(8) = "ocho"
                Unidades(9) = "nueve"
                Decenas(1) = "once"
                Decenas(2) = "doce"
                Decenas(3) = "trece"
                Decenas(4) = "catorce"
                Decenas(5) = "quince"
                Decenas2(1) = "diez"
                Decenas2(2) = "veinte"
                Decenas2(3) = "treinta"
                Decenas2(4) = "cuarenta"
                Decenas2(5) = "cincuenta"
                Decenas2(6) = "sesenta"
                Decenas2(7) = "setenta"
                Decenas2(8) = "ochenta"
                Decenas2(9) = "noventa"
                Centenas(1) = "cien"
                Centenas(2) = "doscientos"
                Centenas(3) = "trescientos"
                Centenas(4) = "cuatrocientos"
                Centenas(5) = "quinientos"
                Centenas(6) = "seiscientos"
                Centenas(7) = "setecientos"
                Centenas(8) = "ochocientos"
                Centenas(9) = "novecientos"

                ' The sign is dropped, and the amount is padded to nine integer digits plus two
                ' rounded decimals. Characters 1–3 are then millions, 4–6 thousands, 7–9 units,
                ' and the last two are cents; for example 5.678 becomes "000000005.68".
                nImporte = Math.Abs(nImporte)
                sImporte = Format(nImporte, "000000000.00")
                sLetras = ""

                Dim hay_millones, hay_miles As Boolean
                Dim i, x, t As Short
                hay_millones = False

                ' Hundreds digit of a group: "to" is added to "cien" when either lower digit of
                ' the same group is non-zero. So 100 gives "cien", but 101 gives "ciento uno".
                i = Val(Mid(sImporte, 1, 1))
                If i > 0 Then
                    hay_millones = True
                    x = Val(Mid(sImporte, 2, 1))
                    sLetras = sLetras & Centenas(i)
                    If (i = 1) And ((x <> 0) Or (Mid(sImporte, 3, 1) <> "0")) Then sLetras = sLetras & "to"
                    sLetras = sLetras & " "
                End If

                ' Tens digit: 10, 20 and any tens from 30 up take the plain tens word, 11–15 take
                ' irregular words, and 16–19 and 21–29 are fused from "dieci"/"veinti" plus the
                ' unit. From 31 up, a non-zero unit is preceded by " y ". Examples: 17 gives
                ' "diecisiete", 45 gives "cuarenta y cinco".
                i = Val(Mid(sImporte, 2, 1))
                If i > 0 Then
                    hay_millones = True
                    x = Val(Mid(sImporte, 3, 1))
                    If (i >= 3) Or (x = 0) Then
                        sLetras = sLetras & Decenas2(i)
                    ElseIf i = 1 Then
                        If x <= 5 Then
                            sLetras = sLetras & Decenas(x)
                        Else
                            sLetras = sLetras & "dieci" & Unidades(x)
                        End If
                    ElseIf i = 2 Then
                        sLetras = sLetras & "veinti" & Unidades(x)
                    End If
                    If (i >= 3) And (x > 0) Then
                        sLetras = sLetras & " y "
                    Else
                        sLetras = sLetras & " "
                    End If
                End If

                ' The units digit is written only when the tens digit is 0 or at least 3, because
                ' teens and twenties were already fused. A lone 1 has its last letter cut to "un",
                ' so 1,000,000 reads "un millón".
                i = Val(Mid(sImporte, 3, 1))
                If i > 0 Then
                    hay_millones = True
                    t = Val(Mid(sImporte, 2, 1))
                    If (t < 1) Or (t > 2) Then sLetras = sLetras & Unidades(i)
                    If (i = 1) And (t = 0) Then sLetras = Mid(sLetras, 1, Len(sLetras) - 1)
                    If (t < 1) Or (t > 2) Then sLetras = sLetras & " "
                End If

                ' "millón" is used only when the whole millions group equals 1; from 2 up to 999
                ' millions the word is "millones".
                If hay_millones = True Then
                    If Val(Mid(sImporte, 1, 3)) = 1 Then
                        sLetras = sLetras & "millón "
                    Else
                        sLetras = sLetras & "millones "
                    End If
                End If


                ' The thousands group (characters 4–6) repeats the same rules. "mil " follows
                ' whenever any of its digits is non-zero, so 1,000 reads "un mil".
                hay_miles = False
                i = Val(Mid(sImporte, 4, 1))
                If i > 0 Then
                    hay_miles = True
                    x = Val(Mid(sImporte, 5, 1))
                    sLetras = sLetras & Centenas(i)
                    If (i = 1) And ((x <> 0) Or (Mid(sImporte, 6, 1) <> "0")) Then sLetras = sLetras & "to"
                    sLetras = sLetras & " "
                End If

                i = Val(Mid(sImporte, 5, 1))
                If i > 0 Then
                    hay_miles = True
                    x = Val(Mid(sImporte, 6, 1))
                    If (i >= 3) Or (x = 0) Then
                        sLetras = sLetras & Decenas2(i)
                    ElseIf i = 1 Then
                        If x <= 5 Then
                            sLetras = sLetras & Decenas(x)
                        Else
                            sLetras = sLetras & "dieci" & Unidades(x)
                        End If
                    ElseIf i = 2 Then
                        sLetras = sLetras & "veinti" & Unidades(x)
                    End If
                    If (i >= 3) And (x > 0) Then
                        sLetras = sLetras & " y "
                    Else
                        sLetras = sLetras & " "
                    End If
                End If

                i = Val(Mid(sImporte, 6, 1))
                If i > 0 Then
                    hay_miles = True
                    t = Val(Mid(sImporte, 5, 1))
                    If (t < 1) Or (t > 2) Then sLetras = sLetras & Unidades(i)
                    If (i = 1) And (t = 0) Then sLetras = Mid(sLetras, 1, Len(sLetras) - 1)
                    If (t < 1) Or (t > 2) Then sLetras = sLetras & " "
                End If

                If hay_miles = True Then
                    sLetras = sLetras & "mil "
                End If


                ' The units group (characters 7–9) repeats the hundreds and tens rules.
                i = Val(Mid(sImporte, 7, 1))
                If i > 0 Then
                    hay_miles = True
                    x = Val(Mid(sImporte, 8, 1))
                    sLetras = sLetras & Centenas(i)
                    If (i = 1) And ((x <> 0) Or (Mid(sImporte, 9, 1) <> "0")) Then sLetras = sLetras & "to"
                    sLetras = sLetras & " "
                End If

                i = Val(Mid(sImporte, 8, 1))
                If i > 0 Then
                    hay_miles = True
                    x = Val(Mid(sImporte, 9, 1))
                    If (i >= 3) Or (x = 0) Then
                        sLetras = sLetras & Decenas2(i)
                    ElseIf i = 1 Then
                        If x <= 5 Then
                            sLetras = sLetras & Decenas(x)
                        Else
                            sLetras = sLetras & "dieci" & Unidades(x)
                        End If
                    ElseIf i = 2 Then
                        sLetras = sLetras & "veinti" & Unidades(x)
                    End If
                    If (i >= 3) And (x > 0) Then
                        sLetras = sLetras & " y "
                    Else
                        sLetras = sLetras & " "
                    End If

                End If

                ' The last unit digit keeps "uno" unshortened, so 1 gives "uno con 00/100.-" and
                ' 31 gives "treinta y uno".
                i = Val(Mid(sImporte, 9, 1))
                If i > 0 Then
                    hay_miles = True
                    t = Val(Mid(sImporte, 8, 1))
                    If (t < 1) Or (t > 2) Then sLetras = sLetras & Unidades(i) & " "
                End If

                ' An integer part of zero replaces everything built so far, so 0.25 gives "cero
                ' con 25/100.-".
                If Val(Mid(sImporte, 1, 9)) = 0 Then sLetras = "cero "

                ' The last two characters are the cents, re-padded to two digits. A successful
                ' result ends in "/100.-".
                sLetras = sLetras & "con " & Format(Convert.ToInt16(Mid(sImporte, Len(sImporte) - 1)), "00") & "/100.-"

            Catch ex As Exception
                sLetras = "Error."
            End Try
            Return sLetras
        End Function

        ''' <summary>
        ''' Returns the name of every line that starts with "[", in file order, with all square
        ''' brackets removed; for example "[Ventas]" becomes "Ventas". The array has at least one
        ''' element. With no sections, its single element is Nothing. When opening or reading fails,
        ''' its single element is "Error:" plus the path and the exception message.
        ''' </summary>
        Public Shared Function LeerSecciones(ByVal IniPath As String) As String()

            Dim aSecciones As String()
            ReDim Preserve aSecciones(0)

            Dim sArchivo As System.IO.StreamReader
            Dim sect As String
            Dim i As Integer
            Try
                sArchivo = New System.IO.StreamReader(IniPath)
                i = 0
                Do
                    sect = sArchivo.ReadLine
                    If sect Is Nothing = False Then
                        If sect.StartsWith("[") Then
                            sect = sect.Replace("[", "")
                            sect = sect.Replace("]", "")
                            ReDim Preserve aSecciones(i)
                            aSecciones(i) = sect
                            i = i + 1
                        End If
                    End If
                Loop Until sect Is Nothing
                sArchivo.Close()
            Catch ex As Exception
                ReDim aSecciones(0)
                aSecciones(0) = "Error:" & IniPath & " -> " & ex.Message
            Finally
                LeerSecciones = aSecciones
            End Try

        End Function

        ''' <summary>
        ''' Finds the first line starting with "[" followed by sSeccion. This is a prefix match, so
        ''' "Base" also matches "[Base2]" if that comes first. Within that section, up to the next
        ''' "[" line, the first line containing sClave anywhere supplies the value: the text after
        ''' its first "=", trimmed. sDefault is returned when the section or key is absent, and also
        ''' on any exception, because the Finally assignment replaces the Catch's empty string.
        ''' </summary>
        Public Shared Function LeerValor(ByVal IniPath As String, ByVal sSeccion As String, ByVal sClave As String, ByVal sDefault As String) As String

            Dim sValor As String
            Dim sArchivo As System.IO.StreamReader
            Dim sect As String

            sValor = sDefault

            Try
                sArchivo = New System.IO.StreamReader(IniPath)
                Do
                    sect = sArchivo.ReadLine
                    If sect Is Nothing = False Then
                        If sect.StartsWith("[" & sSeccion) Then
                            sect = sect.Replace("[", "")
                            sect = sect.Replace("]", "")
                            sect = sArchivo.ReadLine
                            While sect Is Nothing = False And sect.StartsWith("[") = False
                                If sect.Contains(sClave) = True Then
                                    ' For example, "Servidor = db1" gives "db1". With no "=" on
                                    ' the line, IndexOf returns -1, so the whole trimmed line is
                                    ' returned.
                                    sValor = sect.Substring(sect.IndexOf("=") + 1).Trim
                                    Exit Do
                                Else
                                    sect = sArchivo.ReadLine
                                    If sect Is Nothing Then Exit Do
                                End If
                            End While
                            ' Once a section has matched, the search ends even without the key;
                            ' later sections with the same prefix are not examined.
                            Exit Do
                        End If
                    End If
                Loop Until sect Is Nothing
                sArchivo.Close()

            Catch ex As Exception
                LeerValor = ""
            Finally
                LeerValor = sValor
            End Try

        End Function

        ''' <summary>
        ''' Sets sClave=sValor inside [sSeccion] by loading the whole file into memory, tagged by
        ''' section, then truncating it and writing it back line by line. An existing key line is
        ''' replaced, and a key not yet present goes at the end of its section. When no value has
        ''' been written by the end, the key is appended, preceded by a new header unless the target
        ''' section closes the file. Returns True once the file is closed, False on any exception.
        ''' </summary>
        Public Shared Function GrabarValor(ByVal IniPath As String, ByVal sSeccion As String, ByVal sClave As String, ByVal sValor As String) As Boolean
            Dim sin As StreamReader
            Dim sout As StreamWriter
            Dim ahora As String
            Dim anterior As String
            Dim salida As Boolean
            Dim textotemp As String()
            Dim Indice As Integer
            Dim apoyo As String
            Dim renglon As String
            Dim clave As String
            Dim reg As String

            Try

                sin = New StreamReader(IniPath)
                ReDim Preserve textotemp(0)
                anterior = ""
                Indice = 0
                ' Each line is stored as "<current header>|<line>". A header line is stored as
                ' "<header>|" with an empty right side, which the writing pass uses to recognise
                ' headers. Lines before any header get an empty left side.
                Do
                    ahora = sin.ReadLine
                    If ahora Is Nothing = False Then
                        If ahora.StartsWith("[") Then
                            anterior = ahora
                            ahora = ""
                        End If
                        ReDim Preserve textotemp(Indice)
                        textotemp(Indice) = anterior & "|" & ahora
                        Indice += 1
                    End If
                Loop Until ahora Is Nothing
                sin.Close()

                sout = New StreamWriter(IniPath, False)
                salida = False
                apoyo = ""

                For Each reg In textotemp
                    anterior = reg.Substring(0, reg.IndexOf("|"))
                    ' Entries ending in "|" are written back as their header. If the target
                    ' section was just seen and no value has been written, the key line is emitted
                    ' first, so it becomes the last line of that section.
                    If Right(reg, 1) = "|" Then
                        If salida = False And apoyo = "[" & sSeccion & "]" Then
                            sout.WriteLine(sClave & "=" & sValor)
                            salida = True
                            apoyo = ""
                        End If
                        sout.WriteLine(anterior)
                    Else
                        ' Inside the target section, the text before "=" is compared with sClave
                        ' exactly, with no trimming. So "Clave = x" does not match "Clave". apoyo
                        ' records that the target section was seen.
                        If anterior = "[" & sSeccion & "]" Then
                            apoyo = anterior
                            renglon = reg.Substring(reg.IndexOf("|") + 1)
                            clave = renglon.Substring(0, renglon.IndexOf("="))
                            If sClave = clave Then
                                sout.WriteLine(sClave & "=" & sValor)
                                salida = True
                            Else
                                sout.WriteLine(reg.Substring(reg.IndexOf("|") + 1))
                            End If
                        Else
                            sout.WriteLine(reg.Substring(reg.IndexOf("|") + 1))
                        End If
                    End If
                Next
                ' apoyo holds the target header only once a content line of that section has been
                ' seen. In that case just the key line is appended; otherwise a header line is
                ' written before it.
                If salida = False Then
                    If apoyo = "" Then sout.WriteLine("[" & sSeccion & "]")
                    sout.WriteLine(sClave & "=" & sValor)
                End If
                sout.Close()
                GrabarValor = True

            Catch ex As Exception
                GrabarValor = False
            End Try

        End Function

        ''' <summary>
        ''' Fills a one-column NOMBRE table with one row per element returned by LeerSecciones,
        ''' including the single element it returns when no section is found or reading fails. A
        ''' supplied table is Reset, which drops its columns and rows, before the column is added.
        ''' Because dt is ByRef, the caller's variable also receives a newly created table.
        ''' </summary>
        Public Shared Function LeerSeccionesEnDataTable(ByVal sPath As String, Optional ByRef dt As DataTable = Nothing) As DataTable
            Dim sBases As String()
            Dim sBase As String
            Dim Dr As DataRow

            If dt Is Nothing = True Then
                dt = New DataTable("BASES")
            Else
                dt.Reset()
            End If
            dt.Columns.Add("NOMBRE", Type.GetType("System.String"))

            sBases = LeerSecciones(sPath)
            For Each sBase In sBases
                Dr = dt.NewRow()
                Dr("NOMBRE") = sBase
                dt.Rows.Add(Dr)
            Next

            Return dt

        End Function
        ''' <summary>
        ''' Consumes the first token of sText in place. It returns the text before the first
        ''' sSeparator and keeps in sText what follows one character past the separator's start.
        ''' With no separator, the whole text is returned and sText becomes empty. Example: "a;b"
        ''' gives "a" and leaves "b"; the next call gives "b" and leaves "".
        ''' </summary>
        Public Shared Function ExtractValor(ByRef sText As String, Optional ByRef sSeparator As String = ";") As String

            Dim iI As Integer

            Try
                iI = InStr(1, sText, sSeparator)
                If iI > 0 Then
                    'hay Separador
                    ExtractValor = Mid(sText, 1, iI - 1)
                    sText = Mid(sText, iI + 1)
                Else
                    ExtractValor = Mid(sText, 1)
                    sText = ""
                End If

            Catch ex As Exception

                ExtractValor = ""

            End Try

        End Function

    End Class
End Namespace
