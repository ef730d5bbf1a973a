Namespace BusinessLayer

    ''' <summary>
    ''' Cantidades escritas con letra, en español (1234 -> "mil doscientos treinta y cuatro").
    ''' </summary>
    Public Class CLS_Numeric

        ''' <summary>
        ''' Every value from 0 to 29 has its own word, including the fused veinti- forms, so Cientos
        ''' looks these up directly.
        ''' </summary>
        Private Shared ReadOnly Unidades() As String = {"cero", "uno", "dos", "tres", "cuatro", "cinco", "seis", "siete", "ocho", "nueve",
            "diez", "once", "doce", "trece", "catorce", "quince", "dieciséis", "diecisiete", "dieciocho", "diecinueve",
            "veinte", "veintiuno", "veintidós", "veintitrés", "veinticuatro", "veinticinco", "veintiséis", "veintisiete", "veintiocho", "veintinueve"}
        ''' <summary>
        ''' The table is indexed by the tens digit, and slots 0 to 2 stay empty because Cientos uses
        ''' Unidades for anything under 30.
        ''' </summary>
        Private Shared ReadOnly Decenas() As String = {"", "", "", "treinta", "cuarenta", "cincuenta", "sesenta", "setenta", "ochenta", "noventa"}
        ''' <summary>
        ''' Index 1 is "ciento", used from 101 to 199, and Cientos returns "cien" for exactly 100
        ''' before reaching this table.
        ''' </summary>
        Private Shared ReadOnly Centenas() As String = {"", "ciento", "doscientos", "trescientos", "cuatrocientos", "quinientos", "seiscientos", "setecientos", "ochocientos", "novecientos"}

        ''' <summary>
        ''' El número con letra, en minúsculas (de 0 en adelante).
        ''' </summary>
        Public Shared Function Num2Text(ByVal Numero As Long) As String
            ' Zero is the only input that yields "cero", since the later steps never use
            ' Unidades(0).
            If Numero = 0 Then Return Unidades(0)
            Dim Partes As New List(Of String)
            ' Trillones, billones y millones: cada escala cuenta de 1 a 999 999 de la siguiente.
            For Each Escala In {Tuple.Create(1000000000000000000L, "trillón", "trillones"), Tuple.Create(1000000000000L, "billón", "billones"), Tuple.Create(1000000L, "millón", "millones")}
                ' For 2 000 001 000 the two larger scales give 0, millions give 2000, which
                ' becomes "dos mil millones", and the remainder 1000 adds "mil".
                Dim Cuantos As Long = Numero \ Escala.Item1
                If Cuantos = 1 Then
                    Partes.Add("un " & Escala.Item2)
                ElseIf Cuantos > 1 Then
                    ' Cuantos fits in an Integer, because each scale below trillions leaves at
                    ' most 999 999 of itself and a Long holds at most 9 trillions.
                    Partes.Add(Miles(CInt(Cuantos), True) & " " & Escala.Item3)
                End If
                ' Only the remainder passes on to the next, smaller scale.
                Numero = Numero Mod Escala.Item1
            Next
            ' The part below one million has no noun after it, so it is written without apocope.
            If Numero > 0 Then Partes.Add(Miles(CInt(Numero), False))
            Return String.Join(" ", Partes)
        End Function

        ''' <summary>
        ''' De 1 a 999 999. Apocope: "un" y "veintiún" en lugar de "uno" y "veintiuno" (antes de un sustantivo).
        ''' </summary>
        Private Shared Function Miles(ByVal Numero As Integer, ByVal Apocope As Boolean) As String
            Dim Texto As String = String.Empty
            Dim CuantosMiles As Integer = Numero \ 1000
            ' Exactly one thousand is "mil", not "un mil".
            If CuantosMiles = 1 Then
                Texto = "mil"
            ElseIf CuantosMiles > 1 Then
                ' Thousands always take apocope: 21 000 gives Cientos(21, True) = "veintiún", then
                ' " mil".
                Texto = Cientos(CuantosMiles, True) & " mil"
            End If
            ' Trim removes the leading space when there are no thousands: 1234 gives "mil" plus
            ' "doscientos treinta y cuatro".
            If Numero Mod 1000 > 0 Then Texto = (Texto & " " & Cientos(Numero Mod 1000, Apocope)).Trim()
            Return Texto
        End Function

        Private Shared Function Cientos(ByVal Numero As Integer, ByVal Apocope As Boolean) As String
            If Numero = 100 Then Return "cien"
            Dim Resto As Integer = Numero Mod 100
            Dim Texto As String = Centenas(Numero \ 100)
            If Resto = 0 Then Return Texto
            Dim Decena As String
            ' Below 30 the whole tens-and-units part is one word from Unidades.
            If Resto < 30 Then
                Decena = Unidades(Resto)
            Else
                Decena = Decenas(Resto \ 10)
                ' 31 becomes "treinta y uno".
                If Resto Mod 10 > 0 Then Decena &= " y " & Unidades(Resto Mod 10)
            End If
            ' Apocope drops the final "o", so "treinta y uno" becomes "treinta y un" and "uno"
            ' becomes "un", while "veintiuno" takes the accented "veintiún".
            If Apocope AndAlso Decena.EndsWith("uno") Then Decena = If(Decena = "veintiuno", "veintiún", Decena.Substring(0, Decena.Length - 1))
            ' Trim removes the leading space left by an empty hundreds word when Numero is under
            ' 100.
            Return (Texto & " " & Decena).Trim()
        End Function

    End Class

End Namespace
