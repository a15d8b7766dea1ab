' Loads the delimited text file whose full path is in GlobalVariables.fichero into a DataSet
' through the Jet OLE DB text driver, then shows its first table in DataGridView1. Field
' initializers split the path at its last backslash, and the Load handler uses the folder as the
' data source and the file name as the table name.
Imports System.Data.SqlClient
Imports System.Data.DataTable
Imports System.Data.OleDb

Public Class Form2
    ''' <summary>
    ''' These initializers run when Form2 is constructed, so fichero must be set before then. For
    ''' "C:\data\list.csv", posicion is 8 and longitud is 16, giving archivo "list.csv" and ruta
    ''' "C:\data\". With no backslash, posicion is 0, so archivo is the whole path and ruta is
    ''' empty.
    ''' </summary>
    Dim posicion As Integer = InStrRev(GlobalVariables.fichero, "\")
    Dim longitud As Integer = Len(GlobalVariables.fichero)
    Dim archivo As String = Microsoft.VisualBasic.Right(GlobalVariables.fichero, longitud - posicion)
    Dim ruta As String = Microsoft.VisualBasic.Left(GlobalVariables.fichero, posicion)

    Dim connetionString As String
    Dim connection As OleDbConnection
    Dim oledbAdapter As OleDbDataAdapter
    Dim ds As New DataSet()
    Dim sql As String
    Private Sub Form2_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' HDR=No reads the file's first line as data, not as column names.
        connetionString = "Provider=Microsoft.Jet.OLEDB.4.0;" & "Data Source=" + ruta + ";Extended Properties=""Text;HDR=No;FMT=Delimited\"""
        connection = New OleDbConnection(connetionString)
        sql = "Select * from [" + archivo + "]"

        Try
            connection.Open()
            oledbAdapter = New OleDbDataAdapter(sql, connection)
            oledbAdapter.Fill(ds)
            DataGridView1.DataSource = ds.Tables(0)

        Catch ex As Exception
            ' Any failure in opening or filling only shows the exception text, leaving the grid
            ' unbound.
            MsgBox(ex.ToString)
        Finally
            ' Runs on both success and failure, so the connection is always closed.
            connection.Close()
        End Try
    End Sub

End Class
