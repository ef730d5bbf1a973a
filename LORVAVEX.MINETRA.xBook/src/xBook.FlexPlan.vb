' Three shared handlers keep a grid item's record and a plan record consistent by calling
' HABILITAR, BLOQUEAR and ASIGNAR on their late-bound _oDATOS objects. ApplyCheckState switches
' the porcentaje and valor fields according to the item's tipo. CalculateDiscountAmount derives
' importe on the plan record from cuantia and tiempo, or from the active plan row.
' ReadRecordValues copies the item's porcentaje and monto into the plan record. Every handler
' shows a caught exception in a message box instead of raising it.
Partial Public Class xBook

    Private Shared Function ApplyCheckState(ByVal _oItem As Object, ByVal _oBE As Object) As Boolean
        Dim _sTipo As String
        Try
            If _oItem.oDATO._oDATOS IsNot Nothing Then
                '-------Condiciones de Inicio
                _sTipo = _oItem.oDATO._oDATOS.Item("tipo").ToString.Trim
                ' An empty tipo leaves both fields untouched. "P" passes False to HABILITAR,
                ' passes True to BLOQUEAR and clears both values. Any other tipo reverses both
                ' flags but keeps the current values.
                Select Case _sTipo
                    Case ""
                    Case "P"
                        _oItem.oDATO._oDATOS.HABILITAR("porcentaje", False)
                        _oItem.oDATO._oDATOS.HABILITAR("valor", False)
                        _oItem.oDATO._oDATOS.BLOQUEAR("porcentaje", True)
                        _oItem.oDATO._oDATOS.BLOQUEAR("valor", True)
                        _oItem.oDATO._oDATOS.ASIGNAR("porcentaje", String.Empty)
                        _oItem.oDATO._oDATOS.ASIGNAR("valor", String.Empty)
                    Case Else
                        _oItem.oDATO._oDATOS.HABILITAR("porcentaje", True)
                        _oItem.oDATO._oDATOS.HABILITAR("valor", True)
                        _oItem.oDATO._oDATOS.BLOQUEAR("porcentaje", False)
                        _oItem.oDATO._oDATOS.BLOQUEAR("valor", False)
                End Select
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xBk=>ASVC=>EAPP:500 = {0}", ex.Message))
        End Try
    End Function

    Private Shared Function CalculateDiscountAmount(ByVal _oItem As Object, ByVal _oBE As Object) As Boolean
        Dim _iCuantia As Double
        Dim _oTable As DataTable
        Dim _aSelect() As DataRow
        Dim _iCantidad As Double
        Dim _iMonto As Double
        Dim _iPorcentaje As Double
        Dim _oFlex As Object
        Dim _sTIPO_VALOR, _sCAMPO_IMPORTE, _sCODIGO_CONSTANTE As String
        Try
            _oFlex = _oBE.oFLEX.oFLEX
            If _oFlex IsNot Nothing Then
                '-------Condiciones de Inicio
                _iCuantia = IIf(_oFlex._oDATOS.Item("cuantia").ToString.Trim = String.Empty, 0, _oFlex._oDATOS.Item("cuantia"))
                _iCantidad = IIf(_oFlex._oDATOS.Item("tiempo").ToString.Trim = String.Empty, 0, _oFlex._oDATOS.Item("tiempo"))
                _iMonto = 0
                _sCAMPO_IMPORTE = _oFlex._oDATOS.Item("campo_importe")
                _sCODIGO_CONSTANTE = _oFlex._oDATOS.Item("codigo_constante")
                _sTIPO_VALOR = _oFlex._oDATOS.Item("tipo_valor")
                If _sTIPO_VALOR <> String.Empty Then
                    ' For tipo_valor "1", tiempo is forced to 0. It then holds the plan percentage
                    ' only in the IMPORTE/PLAN case. If that case or the table is missing, importe
                    ' is written as 0.
                    If _sTIPO_VALOR = "1" Then
                        _oFlex._oDATOS.HABILITAR("tiempo", False)
                        _oFlex._oDATOS.BLOQUEAR("tiempo", True)
                        _oFlex._oDATOS.ASIGNAR("tiempo", 0)
                        ' VB's And does not short-circuit, so both comparisons always run.
                        If _sCAMPO_IMPORTE = "IMPORTE" And _sCODIGO_CONSTANTE = "PLAN" Then
                            _iPorcentaje = 0
                            _oTable = CType(_oFlex.oPLAN.TABLA, DataTable)
                            If _oTable IsNot Nothing Then
                                ' DataTable.Select returns an empty array rather than Nothing when
                                ' no row matches. The percentage then stays 0, and tiempo and
                                ' importe both become 0. Only the first matching row is used.
                                _aSelect = _oTable.Select("ESTADO = 1")
                                If _aSelect IsNot Nothing Then
                                    If _aSelect.Length > 0 Then
                                        _iPorcentaje = CDbl(_aSelect(0)("importe"))
                                    End If
                                End If
                                _oFlex._oDATOS.ASIGNAR("tiempo", _iPorcentaje)
                                ' For example, cuantia 2000 with a plan importe of 15 gives 2000 *
                                ' 15 / 100 = 300.
                                _iMonto = _iCuantia * _iPorcentaje / 100
                            End If
                        End If
                    Else
                        _oFlex._oDATOS.HABILITAR("tiempo", True)
                        _oFlex._oDATOS.BLOQUEAR("tiempo", False)
                        ' Any other tipo_valor multiplies directly. For example, cuantia 120 with
                        ' tiempo 3 gives 360.
                        _iMonto = _iCuantia * _iCantidad
                    End If

                    '-------Carga Grilla o Plan
                    _oFlex._oDATOS.ASIGNAR("importe", _iMonto)
                    _oFlex._oDATOS.BLOQUEAR("importe", True)
                End If
            End If
        Catch ex As Exception
            MessageBox.Show(String.Format("xBk=>ASVC=>EAPP:500 = {0}", ex.Message))
        End Try
    End Function

    Private Shared Function ReadRecordValues(ByVal _oItem As Object, ByVal _oBE As Object) As Boolean
        Dim _oFlex As Object
        Dim _sPorcentaje, _sMonto As String
        Try
            If _oItem.oDATO._oDATOS IsNot Nothing Then
                '------Captura Grilla
                _sPorcentaje = _oItem.oDATO._oDATOS.Item("porcentaje").ToString.Trim
                _sMonto = _oItem.oDATO._oDATOS.Item("monto").ToString.Trim
                '------Captura Plan
                _oFlex = _oBE.oFLEX.oFLEX
                If _oFlex IsNot Nothing Then
                    _oFlex._oDATOS.ASIGNAR("adi_porcentaje", _sPorcentaje)
                    _oFlex._oDATOS.ASIGNAR("adi_monto", _sMonto)
                End If
            End If
        Catch ex As Exception
            ' The error is only displayed, so the caller continues as if the copy had finished.
            MessageBox.Show(String.Format("xBk=>ASVC=>EAPP:500 = {0}", ex.Message))
        End Try
    End Function
End Class
