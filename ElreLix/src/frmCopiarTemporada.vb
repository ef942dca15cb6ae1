''' <summary>
''' Copies every season of the type chosen in txtTipo to the type whose id is shown in lbIdTipo. On
''' load, the combo is filled from hpd_tipos. On accept, the source type's rows are read from
''' hpd_temporadas in start-date order, and one INSERT is issued per row with the same values. The
''' form then disposes itself.
''' </summary>
Public Class frmCopiarTemporada
    Private Sub frmCopiarTemporada_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        cargarTipos()
    End Sub

    Private Sub cargarTipos()
        Dim tb As DataTable

        tb = consultar("SELECT * FROM hpd_tipos ORDER BY tipo", bdEmpresaServer)

        txtTipo.DataSource = tb

        ' With "id" as ValueMember, SelectedValue gives the type id that btnAceptar_Click uses as
        ' its WHERE filter.
        txtTipo.ValueMember = "id"
        txtTipo.DisplayMember = "tipo"
    End Sub

    Private Sub btnAceptar_Click(sender As Object, e As EventArgs) Handles btnAceptar.Click
        Dim tb As DataTable = consultar("SELECT * FROM hpd_temporadas WHERE idtipo=" & txtTipo.SelectedValue & " ORDER BY inicio", bdEmpresaServer)

        For i = 0 To tb.Rows.Count - 1
            ' Text columns have single quotes doubled. Dates and decimals go through
            ' formatoFechaDb/formatoDecimalDb before being quoted.
            execSql("INSERT INTO hpd_temporadas (idtipo, temporada, inicio, fin, precio, incrementodesayuno, incrementomediapension, incrementopensioncompleta, tipoiva) VALUES (" & lbIdTipo.Text & ",'" & tb.Rows(i).Item("temporada").ToString().Replace("'", "''") & "', '" & formatoFechaDb(tb.Rows(i).Item("inicio")) & "', '" & formatoFechaDb(tb.Rows(i).Item("fin")) & "', '" & formatoDecimalDb(tb.Rows(i).Item("precio")) & "', '" & formatoDecimalDb(tb.Rows(i).Item("incrementodesayuno")) & "', '" & formatoDecimalDb(tb.Rows(i).Item("incrementomediapension")) & "', '" & formatoDecimalDb(tb.Rows(i).Item("incrementopensioncompleta")) & "', '" & tb.Rows(i).Item("tipoiva").ToString().Replace("'", "''") & "')", bdEmpresaServer)
        Next

        Me.Dispose()
    End Sub
End Class
