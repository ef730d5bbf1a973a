' Two shared helpers read a rule string from a field object's Source.Value through late binding
' and apply it to a control. ApplyBoolSettings turns a backslash-separated list into items with a
' boolean flag each. ValidateInput checks the field's text against a regular expression, which may
' carry its own error message. Each returns True when it finishes, and False after showing an
' error.
Imports System.Text.RegularExpressions

Partial Public Class xBook

#Region " Funcoes e Rotinas Auxiliares "

    Private Shared Function ApplyBoolSettings(ByVal cmb As Object, ByVal lista As Object) As Boolean
        Try
            If lista IsNot Nothing AndAlso lista.Source IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(CStr(lista.Source.Value)) Then
                ' Empty segments are removed, so "A\\B[HIDE]\" gives "A" and "B[HIDE]".
                Dim Args() As String = CType(lista.Source.Value.Split(New String() {"\"}, StringSplitOptions.RemoveEmptyEntries), String())
                Dim NomeAtributo As String = lista.GetType.Name
                ' Items are added only when the field's runtime type is named CampoTexto and
                ' XtiSource's type is named String(). Otherwise the function still returns True.
                If NomeAtributo = "CampoTexto" Then
                    If lista.XtiSource IsNot Nothing AndAlso lista.XtiSource.GetType().Name = "String()" Then
                        Dim item As String = Nothing
                        Dim i As Integer = Nothing
                        For i = 0 To Args.Length - 1
                            Dim showValue As Boolean = True
                            ' Upper-casing makes the marker case-insensitive: "b[hide]" becomes
                            ' item "B" with showValue False.
                            item = Args(i).Trim.ToUpper
                            If item.Contains("[HIDE]") Then
                                showValue = False
                                item = item.Replace("[HIDE]", String.Empty)
                            End If

                            ' XtiFirstTypeValidation reverses the flag. When it is false, items
                            ' marked [HIDE] are added with True.
                            If CBool(lista.XtiSource.XtiFirstTypeValidation) Then
                                cmb.Items.Add(item, showValue)
                            Else
                                cmb.Items.Add(item, Not showValue)
                            End If
                        Next
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            ' There is no Return after the message, so the function yields its default, False.
            MessageBox.Show(String.Format("Ocorreu um erro ao tentar construir a lista de valores do campo:" + vbLf + vbLf + "{0}", ex.Message), "Erro...", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Function

    Private Shared Function ValidateInput(ByVal Objeto As Object) As Boolean
        Try
            ' A field without a rule string counts as valid.
            If Objeto IsNot Nothing AndAlso Objeto.Source IsNot Nothing AndAlso Not String.IsNullOrWhiteSpace(CStr(Objeto.Source.Value)) Then
                Dim Expressao As String = CStr(Objeto.Source.Value.Trim)
                Dim Valor As String = CStr(Objeto.XtiSource.Text.Trim)
                If Not String.IsNullOrWhiteSpace(Valor) Then
                    Dim Mensagem As String = String.Empty
                    Dim Resultado As Match = Regex.Match(Expressao, "\[MSG:.*?\]", RegexOptions.Singleline)
                    If Resultado IsNot Nothing AndAlso Resultado.Success Then
                        ' Substring(5, Length - 6) drops "[MSG:" and "]". For "^\d+$[MSG:Only
                        ' digits]" the message is "Only digits" and the pattern left is "^\d+$".
                        Mensagem = Resultado.Value.Trim.Substring(5, Resultado.Length - 6)
                        Expressao = Expressao.Replace(Resultado.Value, String.Empty)
                    Else
                        Mensagem = String.Format("O valor informado não corresponde ao formato esperado:" + vbLf + vbLf + "{0}", Expressao)
                    End If

                    Dim Valido As Boolean = True
                    Try
                        ' IsMatch finds a match anywhere in the text, so only anchors in the
                        ' pattern force a whole-value match.
                        Valido = Regex.IsMatch(Valor, Expressao)
                    Catch erro As Exception
                        MsgBox(String.Format("A expressão de validação do campo é inválida:" + vbLf + vbLf + "{0}", erro.Message))
                        Return False
                    End Try

                    If Not Valido Then
                        MsgBox(Mensagem)
                        ' Moves focus back to the field that failed.
                        Objeto.Focar()
                        Return False
                    End If
                End If
            End If
            Return True
        Catch ex As Exception
            MessageBox.Show(String.Format("Ocorreu um erro ao tentar validar as informaçoes contidas nos campos informados na tela aberta." + vbLf + vbLf + "{0}", ex.Message))
        End Try
    End Function

#End Region

End Class
