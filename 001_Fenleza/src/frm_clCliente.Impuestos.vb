' Fills an empty capture grid with one line per row from a database query filtered by the given
' tax and the current company.
Option Explicit On
Imports objCaptura
Imports DrataLor.Estructuras
Imports Fenleza.StringTable

Partial Public Class frm_clCliente
    Inherits frmDatos

    Private Sub LoadTaxLines(ByVal mCaptura As Captura, ByVal mImpuesto As imImpuestos)
      ' A grid that already has lines is left untouched, so repeated calls never add duplicate
      ' rows.
      If mCaptura.TotalLineas > 0 Then Return
      Using tabla As DataTable = AppGlobals.Connection.Consultar(GetString(-943628399) & mImpuesto & GetString(-943682064) & Empresa & GetString(-943628311), True)
        For Each fila As DataRow In tabla.Rows
          ' Each new line is created from a row value converted to Long, then two of its fields
          ' are copied from that row.
          With mCaptura.AgregarLinea(CLng(fila.Item(GetString(-943717850))), False, Nothing, False, 0)
            .Valor(GetString(-943706398)) = fila.Item(GetString(-943717029))
            .Valor(GetString(-943628487)) = fila.Item(GetString(-943718184))
          End With
        Next
      End Using
    End Sub


  End Class
