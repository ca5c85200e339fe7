''' <summary>
''' Helpers for the ADO.NET demos. table_to_csv renders a DataTable as semicolon-separated text
''' under a header line. The AddToDS overloads fill a named table into a DataSet, either opening a
''' connection from a string or using one the caller owns.
''' </summary>
Module ADONET_Hilfsroutinen

    Function table_to_csv(ByVal DT As DataTable) As String

        Dim Zeile As String
        Dim csv As String = ""

        Dim Spaltenname As DataColumn
        For Each Spaltenname In DT.Columns
            ' Trennzeichen beim zweiten Mal einsetzen
            csv &= IIf(csv <> "", ";", "").ToString
            csv &= Spaltenname.ColumnName
        Next
        ' Lines end with a bare carriage return. Columns A and B with one row 1,x give "A;B" CR
        ' "1;x" CR.
        csv &= vbCr

        Dim Datensatz As DataRow
        For Each Datensatz In DT.Rows
            Zeile = ""
            For Each Spaltenname In DT.Columns
                ' Trennzeichen beim zweiten Mal einsetzen
                Zeile &= IIf(Spaltenname.Ordinal > 0, ";", "").ToString
                Zeile &= Datensatz.Item(Spaltenname.ColumnName).ToString
            Next
            csv &= Zeile & vbCr
        Next
        Return csv
    End Function


    Public Sub AddToDS(ByVal DS As DataSet, ByVal Name As String, ByVal Conn As String, ByVal SQL As String)
        Dim DA As New Data.OleDb.OleDbDataAdapter(SQL, Conn)
        DA.Fill(DS, Name)
    End Sub
    Public Sub AddToDS(ByVal DS As DataSet, ByVal Name As String, ByVal Conn As Data.OleDb.OleDbConnection, ByVal SQL As String)
        Dim DA As New Data.OleDb.OleDbDataAdapter(SQL, Conn)
        DA.Fill(DS, Name)
    End Sub

End Module
