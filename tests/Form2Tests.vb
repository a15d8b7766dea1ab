Imports System.IO
Imports System.Windows.Forms
Imports WindowsApplication1
Imports Xunit

Public Class Form2Tests
    ''' <summary>
    ''' Writes a three-line list into a fresh temporary folder and returns its path; the second line
    ''' has an extra comma-separated field, so the tests can check a second column.
    ''' </summary>
    Private Shared Function NewList() As String
        Dim carpeta As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        Directory.CreateDirectory(carpeta)
        Dim lista As String = Path.Combine(carpeta, "mails.txt")
        File.WriteAllText(lista, "ana@example.com" & vbLf & "bob@example.com,Bob" & vbLf & "carl@example.com" & vbLf)
        Return lista
    End Function

    ''' <summary>
    ''' The lookup is by name among the form's direct child controls.
    ''' </summary>
    Private Shared Function Grid(form As Form) As DataGridView
        Return CType(form.Controls("DataGridView1"), DataGridView)
    End Function

    <Fact>
    Public Sub ShowsEveryLineOfTheListSplitAtTheLastBackslash()
        Dim lista As String = NewList()
        ' Joins folder and file with a backslash on every platform, so the test expects Form2 to
        ' split the path at the last backslash.
        GlobalVariables.fichero = Path.GetDirectoryName(lista) & "\" & Path.GetFileName(lista)
        Using form As New Form2()
            form.Show()
            Dim tabla As DataGridView = Grid(form)
            Assert.Equal(3, tabla.Rows.Count)
            Assert.Equal("ana@example.com", tabla.Rows(0).Cells(0).Value)
            ' Only the second list line has a second field.
            Assert.Equal("Bob", tabla.Rows(1).Cells(1).Value)
        End Using
    End Sub

    <Fact>
    Public Sub StartOpensTheListNamedOnTheCommandLine()
        Dim lista As String = NewList()
        Dim filas As Integer = -1
        ' Idle fires once Main's message loop is running; closing the form ends Application.Run,
        ' so Invoke can return.
        Dim cerrar As EventHandler = Sub()
                                         Dim form As Form2 = CType(Application.OpenForms(0), Form2)
                                         filas = Grid(form).Rows.Count
                                         form.Close()
                                     End Sub
        AddHandler Application.Idle, cerrar
        Try
            ' The outer array holds Main's single String() parameter.
            GetType(Form2).Assembly.EntryPoint.Invoke(Nothing, {New String() {lista}})
        Finally
            RemoveHandler Application.Idle, cerrar
        End Try
        Assert.Equal(lista, GlobalVariables.fichero)
        Assert.Equal(3, filas)
    End Sub

    <Fact>
    Public Sub AMissingListIsShownInAMessageBox()
        ' The added suffix gives a path that does not exist.
        GlobalVariables.fichero = NewList() & ".missing"
        Dim avisos As Integer = 0
        Dim cerrar As EventHandler = Sub()
                                         ' ToList copies the collection first, because closing a
                                         ' form removes it from OpenForms.
                                         For Each aviso As Form In Application.OpenForms.Cast(Of Form).ToList()
                                             If Not TypeOf aviso Is Form2 Then avisos += 1 : aviso.Close()
                                         Next
                                     End Sub
        AddHandler Application.Idle, cerrar
        Try
            Using form As New Form2()
                form.Show()
                Assert.Equal(0, Grid(form).Rows.Count)
            End Using
        Finally
            RemoveHandler Application.Idle, cerrar
        End Try
        Assert.Equal(1, avisos)
    End Sub
End Class
