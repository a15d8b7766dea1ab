' Stand-in for the Jet OLE DB 4.0 text driver (Microsoft.Jet.OLEDB.4.0), a Windows component that
' Mono lacks. Compiled into the program only off Windows, where these classes in the program's root
' namespace come before the imported System.Data.OleDb. It holds just what Form2 calls and reads the
' file as the driver does with HDR=No and FMT=Delimited: every line a row, fields split at commas,
' columns F1, F2, ...
Imports System.Data.Common
Imports System.IO
Imports Microsoft.VisualBasic.FileIO

Public Class OleDbConnection
    ''' <summary>The folder opened as the database; empty when the connection string names none.</summary>
    Friend ReadOnly carpeta As String = ""

    Public Sub New(connectionString As String)
        Dim builder As New DbConnectionStringBuilder()
        builder.ConnectionString = connectionString
        Dim valor As Object = Nothing
        If builder.TryGetValue("Data Source", valor) Then carpeta = CStr(valor)
    End Sub

    Public Sub Open()
        If carpeta <> "" AndAlso Not Directory.Exists(carpeta) Then
            Throw New DirectoryNotFoundException("'" & carpeta & "' is not a valid path.")
        End If
    End Sub

    ''' <summary>Holds nothing open to release: Fill opens and closes the file itself.</summary>
    Public Sub Close()
    End Sub
End Class

Public Class OleDbDataAdapter
    Private ReadOnly archivo As String

    ''' <summary>The table, a file of the connection's folder, is the name between [ ] in the query.</summary>
    Public Sub New(selectCommandText As String, connection As OleDbConnection)
        Dim inicio As Integer = InStr(selectCommandText, "[")
        Dim tabla As String = Mid(selectCommandText, inicio + 1, InStrRev(selectCommandText, "]") - inicio - 1)
        archivo = Path.Combine(connection.carpeta, tabla)
    End Sub

    Public Sub Fill(dataSet As DataSet)
        Using parser As New TextFieldParser(archivo)
            Dim tabla As DataTable = dataSet.Tables.Add()
            parser.SetDelimiters(",")
            While Not parser.EndOfData
                Dim campos As String() = parser.ReadFields()
                For i As Integer = tabla.Columns.Count + 1 To campos.Length
                    tabla.Columns.Add("F" & i)
                Next
                tabla.Rows.Add(campos)
            End While
        End Using
    End Sub
End Class
