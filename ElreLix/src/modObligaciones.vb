' Works out which tax form codes an invoice line affects, and checks whether a posting date falls
' in a quarter whose forms were already filed. modelosAfectados branches on the first digit of the
' counter-account and builds a comma-separated list of codes from the VAT type, withholding type,
' regime and operation type. comprovarFechaImpuestos looks up the modelo130 and modelo303 tables
' for the date's year and quarter. If a filed quarter is found, it lets the user confirm or reject
' the date.
Imports System.Drawing.Printing
Module modObligaciones
  ''' <summary>
  ''' Returns a comma-joined string such as "303,390,111,190". No duplicates are removed, and the
  ''' order follows the order in which the checks append codes.
  ''' </summary>
  Function modelosAfectados(tipoOperacion As String, subCuenta_contrapartida As String, tipoIva As String,
                            tipoRetencion As String, regimen As String) As String
    Dim grupoCuenta As String
    Dim modelos As String

    ' The first character of the counter-account picks the branch. An empty account string makes
    ' Substring throw.
    grupoCuenta = subCuenta_contrapartida.Substring(0, 1)
    '
    ' Miramos en qué gasto o ingreso se ha incurrido en la factura
    '
    Select Case grupoCuenta
      Case "6"
        'si ha incurrido en gamos aparecera en el modelo de iva soportado
        '
        If regimen = "GENERAL" Then
          Select Case tipoIva
            Case "GENERAL", "REDUCIDO", "SUPERREDUCIDO", "ENERGIA", "AGRARIA", "AUX1", "AUX2"
              ' modelos starts as Nothing, and VB compares Nothing equal to "", so the first
              ' append adds no leading comma.
              modelos &= If(modelos <> "", ",", "") & "303,390"
          End Select
        End If
        'también tienen que sacarse modelos de retención
        '
        Select Case tipoRetencion
          Case "PROFESIONALES"
            modelos &= If(modelos <> "", ",", "") & "111,190"
          Case "NUEVAACTIVIDAD"
            modelos &= If(modelos <> "", ",", "") & "111,190"
          Case "ESTIMACIONOBJETIVA"
            modelos &= If(modelos <> "", ",", "") & "111,190"
          Case "ARRENDAMIENTOINMUEBLES"
            modelos &= If(modelos <> "", ",", "") & "115,180"
          ' An empty withholding type leaves the list unchanged. Any other unrecognised value
          ' falls to Case Else and still adds 111,190.
          Case "" : modelos = modelos
          Case Else
            modelos &= If(modelos <> "", ",", "") & "111,190"
        End Select
        ' Only these exact operation strings add 349 or 420,425, so spelling and case must match
        ' the caller's values.
        If tipoOperacion = "Adquisiciones Intracomunitarias de bienes" OrElse
         tipoOperacion = "Adquisiciones Intracomunitaria de servicios" Then
          modelos &= If(modelos <> "", ",", "") & "349"
        ElseIf tipoOperacion = "Canarias, Ceuta y Melilla" Then
          modelos &= If(modelos <> "", ",", "") & "420,425"
        End If
      Case "7"
        ' si ha obtenido ingresos estara en el modelo de iva repercutido
        '
        If regimen = "GENERAL" Then
          Select Case tipoIva
            Case "GENERAL", "REDUCIDO", "SUPERREDUCIDO", "ENERGIA", "AGRARIA", "AUX1", "AUX2"
              modelos &= If(modelos <> "", ",", "") & "303,390"
          End Select
        End If
        ' Operaciones internas
        '
        Select Case tipoOperacion
          Case "Entregas intracomunitarias"
            modelos &= If(modelos <> "", ",", "") & "349"
          Case "Canarias, Ceuta y Melilla"
            modelos &= If(modelos <> "", ",", "") & "420,425"
        End Select

        ' en caso de que sea operativa interna de autónomo en dif. criterio el modelo de iva saldra
        '
        If regimen = "GENERAL" AndAlso (tipoOperacion = "No sujetas o Inv. Sujeto Pasivo" Or tipoOperacion = "Exportaciones") Then
          modelos &= If(modelos <> "", ",", "") & "303,390"
        End If
      Case "1", "2"
        '
        ' Si estamos incurriendo es una contrapartida de inmovilizado o de personal sacaremos el 303
        '
        If regimen = "GENERAL" Then
          Select Case tipoIva
            Case "GENERAL", "REDUCIDO", "SUPERREDUCIDO", "ENERGIA", "AGRARIA", "AUX1", "AUX2"
              modelos &= If(modelos <> "", ",", "") & "303,390"
          End Select
        End If
        '
        ' estudiamos la retencion
        '
        Select Case tipoRetencion
          Case "PROFESIONALES"
            modelos &= If(modelos <> "", ",", "") & "111,190"
          Case "NUEVAACTIVIDAD"
            modelos &= If(modelos <> "", ",", "") & "111,190"
          Case "ARRENDAMIENTOINMUEBLES"
            modelos &= If(modelos <> "", ",", "") & "115,180"
          Case "" : modelos = modelos
          Case Else
            modelos &= If(modelos <> "", ",", "") & "111,190"
        End Select
        '
        ' si hemos incurrido en una contrapartida de adquisiciones intracomunitarias de bienes de servicios (compa mercancia)
        '
        If tipoOperacion = "Adquisiciones Intracomunitarias de bienes" Then
          modelos &= If(modelos <> "", ",", "") & "349"
        End If
      ' Accounts outside groups 1, 2, 6 and 7 get only 347. No separator is needed because modelos
      ' is still empty here.
      Case Else
        modelos &= "347"
    End Select
    '
    Return modelos
  End Function
  ''' <summary>
  ''' Returns True when the date may be used. It returns False only when the user answers No to one
  ''' of the warnings.
  ''' </summary>
  Function comprovarFechaImpuestos(fecha As Date) As Boolean
    Dim valido = True
    ' Users whose permisoObligaciones value is 0 skip all checks and always get True.
    If RWUSUARIOACTIVO("permisoObligaciones") <> 0 Then
      Dim ejercicio = fecha.Year
      Dim mes = fecha.Month
      Dim trimestre As String
      ' The quarter is taken from the month, for example month 5 gives "2T". Month is always 1 to
      ' 12, so trimestre is always assigned.
      If mes >= 1 AndAlso mes <= 3 Then
        trimestre = "1T"
      ElseIf mes >= 4 AndAlso mes <= 6 Then
        trimestre = "2T"
      ElseIf mes >= 7 AndAlso mes <= 9 Then
        trimestre = "3T"
      ElseIf mes >= 10 AndAlso mes <= 12 Then
        trimestre = "4T"
      End If
      '
      ' comprobamos el modelo 130
      '
      If consultar("SELECT * FROM modelo130 WHERE ejercicio=" & ejercicio & " AND periodo='" & trimestre & "'",
                  bdEmpresaServer).Rows.Count > 0 Then
        If MsgBox("La fecha " & fecha & " no es valida cuando el " & trimestre & " del modelo 130 ya se ha presentado, ¿Continuar?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
          valido = True
        Else
          valido = False
          ' Exit Function returns the function's implicit Boolean value, which is False by
          ' default. The result is therefore False, matching valido.
          Exit Function
        End If
      End If
      '
      ' comprobamos el modelo 303
      '
      If consultar("SELECT * FROM modelo303 WHERE ejercicio=" & ejercicio & " AND periodo='" & trimestre & "'",
                  bdEmpresaServer).Rows.Count > 0 Then
        If MsgBox("La fecha " & fecha & " no es valida cuando el " & trimestre & " del modelo 303 ya se ha presentado, ¿Continuar?", MsgBoxStyle.Information + MsgBoxStyle.YesNo, "Aviso") = MsgBoxResult.Yes Then
          valido = True
        Else
          valido = False
          Exit Function
        End If
      End If
    End If
    Return valido
  End Function
End Module
