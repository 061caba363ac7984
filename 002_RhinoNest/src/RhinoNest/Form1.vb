' Form1 edits a list of sheet materials in a grid and stores it as a text file of
' semicolon-separated records, each ended by a backslash. On load it reads the first .ini file in
' the application folder, parses each record into a Sheet through init_sheets, and copies the
' sheets into the grid with pasarDatosSheet2Grid; the open handlers do the same for a chosen file
' after clearing both the grid and the list. Saving goes the other way, from grid rows through
' getCellWithValue to the file, so the sheets list is filled only on reads. currentName is the
' shared state that decides whether a save writes straight to a file or asks for one first.
Imports System.IO
Imports RhinoNestTools
Imports CurveTools

Namespace RhinoNest
Public Class Form1


    ''' <summary>
    ''' Sheets parsed from the last file read. The list is cleared before each open and by New, and
    ''' edits in the grid never update it.
    ''' </summary>
    Private sheets As New List(Of Sheet)

    ''' <summary>
    ''' Holds a bare file name after a load, or a full path after an open or a save dialog. Nothing
    ''' makes the next save show a dialog.
    ''' </summary>
    Private currentName As String = Nothing

    ''' <summary>
    ''' Starting folder for every open and save dialog.
    ''' </summary>
    Private defaultDirectory As String = My.Application.Info.DirectoryPath


    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load


        ' Texts and headers are set first, so they are localized even when no .ini file exists and
        ' the method returns early.
        Call changeLanguage()

        '@ recuperar el último archivo cargado
        Dim files As String() = Directory.GetFiles(My.Application.Info.DirectoryPath, "*.ini")

        If files.Length = 0 Then

            Return
        End If

        Dim str As String
        ' files(0) is whichever path GetFiles returns first; any other .ini files are ignored.
        str = My.Computer.FileSystem.ReadAllText(files(0))


        Call init_sheets(str)


        Dim archivo As String() = files(0).Split("\")

        Call pasarDatosSheet2Grid()

        ' The label shows the file name, then the c_lastaccess text, and the next line appends the
        ' last access time.
        Me.FileLabel.Text = String.Format(archivo(archivo.Length - 1) & Language.c_lastaccess)

        Me.FileLabel.Text &= IO.File.GetLastAccessTime(files(0)).ToString


        ' Only the bare name is kept; the save handlers join it to the application folder, which
        ' is where it was found.
        currentName = archivo(archivo.Length - 1)


    End Sub

    '@ cambia los elementos del Form
    Private Sub changeLanguage()

        ' The header lines below use Columns(0) through Columns(5), so the grid needs at least six
        ' columns.
        Me.Text = CurveGeometryHelpers.GetLocalizedString(Language.c_title_app_nest)

        MenuItem.Text = CurveGeometryHelpers.GetLocalizedString(Language.l_menu)

        HelpMenuItem.Text = CurveGeometryHelpers.GetLocalizedString(Language.l_help)

        NewMenuItem.Text = CurveGeometryHelpers.GetLocalizedString(Language.l_new)

        ' SaveMenuItem gets the l_open text, which matches its handler, since that handler opens a
        ' file.
        SaveMenuItem.Text = CurveGeometryHelpers.GetLocalizedString(Language.l_open)

        SaveAsMenuItem.Text = CurveGeometryHelpers.GetLocalizedString(Language.c_save)

        CloseMenuItem.Text = CurveGeometryHelpers.GetLocalizedString(Language.l_close)

        OpenButton.Text = CurveGeometryHelpers.GetLocalizedString(Language.l_open)

        SaveButton.Text = CurveGeometryHelpers.GetLocalizedString(Language.c_save)

        CloseButton.Text = CurveGeometryHelpers.GetLocalizedString(Language.c_close)

        HelpButton.Text = CurveGeometryHelpers.GetLocalizedString(Language.l_help)

        Me.SheetGrid.Columns(0).HeaderText = CurveGeometryHelpers.GetLocalizedString(Language.l_header_material)

        Me.SheetGrid.Columns(1).HeaderText = CurveGeometryHelpers.GetLocalizedString(Language.l_header_X)

        Me.SheetGrid.Columns(2).HeaderText = CurveGeometryHelpers.GetLocalizedString(Language.l_header_Y)

        Me.SheetGrid.Columns(3).HeaderText = CurveGeometryHelpers.GetLocalizedString(Language.l_header_Z)

        Me.SheetGrid.Columns(4).HeaderText = CurveGeometryHelpers.GetLocalizedString(Language.l_heater_stock)

        Me.SheetGrid.Columns(5).HeaderText = CurveGeometryHelpers.GetLocalizedString(Language.l_heater_descr)

    End Sub


    '@ pasar sheet a data gridview
    Private Function pasarDatosSheet2Grid() As Boolean

        Dim sheet As Sheet

        ' Rows are appended, not replaced, so callers that reload must clear the grid first. The
        ' function always returns True.
        For Each sheet In sheets

            Dim fila = Me.SheetGrid.Rows.Add(sheet.toArray)

        Next

        Return True

    End Function

    '@ inicializar las sheets
    Private Sub init_sheets(fileReaded As String)

        ' Records end in a backslash followed by a line break, so "A;\" + newline + "B;\" +
        ' newline splits into "A;", a line break plus "B;", and a lone line break. What Sheet's
        ' constructor does with that leading or lone line break decides which pieces become
        ' sheets.
        Dim files As String() = fileReaded.Split("\")

        Dim material As String
        For Each material In files

            Dim sheet As Sheet = Nothing

            ' Any exception from the Sheet constructor drops that piece without a message, so a
            ' malformed record leaves no row.
            Try

                sheet = New Sheet(material)

            Catch ex As Exception

                Continue For
            End Try

            sheets.Add(sheet)

        Next


    End Sub
    Private Sub save_Click(sender As Object, e As EventArgs) Handles SaveButton.Click


        If (currentName IsNot Nothing) Then

            ' A rooted name from a dialog is used as is; a bare name from the load is resolved
            ' against the application folder.
            Dim path As String = If(IO.Path.IsPathRooted(currentName), currentName, My.Application.Info.DirectoryPath & "\" & currentName)

            ' The file is emptied first and each row is then appended, so the result holds only
            ' the current grid.
            My.Computer.FileSystem.WriteAllText(path, "", False)

            ' RowCount - 2 is the index of the second-to-last row, so the grid's last row is never
            ' written; with zero or one row the loop does not run and the file stays empty.
            For iRows As Integer = 0 To Me.SheetGrid.RowCount - 2

                My.Computer.FileSystem.WriteAllText(path, getCellWithValue(iRows), True)

            Next

        Else

            Dim sfd As SaveFileDialog = New SaveFileDialog
            sfd.InitialDirectory = defaultDirectory
            sfd.Filter = Language.c_extension_files

            sfd.FilterIndex = 1
            sfd.RestoreDirectory = True

            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                currentName = sfd.FileName
            End If

            ' If the dialog is cancelled while no name is known, nothing is written.
            If currentName Is Nothing Then Return

            Dim fileName As String = currentName

            My.Computer.FileSystem.WriteAllText(fileName, "", False)

            For iRows As Integer = 0 To Me.SheetGrid.RowCount - 2

                My.Computer.FileSystem.WriteAllText(fileName, Me.getCellWithValue(iRows), True)

            Next

            ' The label is refreshed only in this branch; a save to a known name leaves it as it
            ' was.
            Dim archivo As String() = fileName.Split("\")

            Me.FileLabel.Text = String.Format(archivo(archivo.Length - 1) & Language.c_lastaccess)

            Me.FileLabel.Text &= IO.File.GetLastAccessTime(fileName.ToString).ToString

        End If


    End Sub

    ''' <summary>
    ''' Builds one record as "cell;cell;...;" plus the backslash that ends a record (the readers split
    ''' the file at it) and a line break. An empty cell has a Nothing value, which is written as an
    ''' empty field so the later fields keep their places. For example, "Steel", empty, "100" gives
    ''' "Steel;;100;\".
    ''' </summary>
    Private Function getCellWithValue(iRows As Integer) As String

        '   iRows -> indice de la row en el dataGridView
        '   return -> Una cadena con todos los datos de la row

        Dim value As String = ""

        For i = 0 To Me.SheetGrid.Rows(iRows).Cells.Count - 1

            ' If building a cell's text throws, that cell adds nothing, not even its ";".
            Try
                value &= Me.SheetGrid.Rows(iRows).Cells(i).Value & ";"
            Catch ex As Exception

            End Try

        Next

        ' The backslash is what init_sheets splits at, so the line break after it becomes the
        ' start of the next piece.
        Return (value & "\" & vbNewLine)

    End Function

    Private Sub close2_Click(sender As Object, e As EventArgs) Handles CloseButton.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Follows the same steps as save_Click: it writes directly when a name is known and shows the
    ''' dialog only when currentName is Nothing.
    ''' </summary>
    Private Sub SaveAsStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveAsMenuItem.Click


        If (currentName IsNot Nothing) Then

            Dim path As String = If(IO.Path.IsPathRooted(currentName), currentName, My.Application.Info.DirectoryPath & "\" & currentName)

            My.Computer.FileSystem.WriteAllText(path, "", False)

            For iRows As Integer = 0 To Me.SheetGrid.RowCount - 2

                My.Computer.FileSystem.WriteAllText(path, getCellWithValue(iRows), True)

            Next

        Else


            Dim sfd As SaveFileDialog = New SaveFileDialog
            sfd.InitialDirectory = defaultDirectory
            sfd.Filter = Language.c_extension_files

            sfd.FilterIndex = 1
            sfd.RestoreDirectory = True

            If sfd.ShowDialog = Windows.Forms.DialogResult.OK Then
                currentName = sfd.FileName
            End If

            If currentName Is Nothing Then Return

            Dim fileName As String = currentName

            My.Computer.FileSystem.WriteAllText(fileName, "", False)

            For iRows As Integer = 0 To Me.SheetGrid.RowCount - 2

                My.Computer.FileSystem.WriteAllText(fileName, Me.getCellWithValue(iRows), True)

            Next

            Dim archivo As String() = fileName.Split("\")

            Me.FileLabel.Text = String.Format(archivo(archivo.Length - 1) & Language.c_lastaccess)

            Me.FileLabel.Text &= IO.File.GetLastAccessTime(fileName.ToString).ToString

        End If

    End Sub

    Private Sub CloseToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles CloseMenuItem.Click

        Me.Close()

    End Sub

    ''' <summary>
    ''' Despite its name, this handler opens a file with the same steps as
    ''' OpenToolStripMenuItem_Click.
    ''' </summary>
    Private Sub SaveToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles SaveMenuItem.Click

        Dim ofd As OpenFileDialog = New OpenFileDialog
        ofd.InitialDirectory = defaultDirectory
        ofd.Filter = Language.c_extension_files
        ofd.FilterIndex = 1
        ofd.RestoreDirectory = True
        ofd.Multiselect = False

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            ' Clearing both before reading keeps the new file's rows from being appended after the
            ' old ones.
            Me.SheetGrid.Rows.Clear()

            sheets.Clear()

            Dim filePath As String = ofd.FileName

            Dim str As String
            str = My.Computer.FileSystem.ReadAllText(filePath)

            Call init_sheets(str)

            Dim ok As Boolean = pasarDatosSheet2Grid()

            Dim archivo As String() = filePath.Split("\")
            Me.FileLabel.Text = String.Format(archivo(archivo.Length - 1) & Language.c_lastaccess)

            Me.FileLabel.Text &= IO.File.GetLastAccessTime(filePath.ToString).ToString

            ' The full path is kept, so a later save writes back into the file that was opened.
            currentName = filePath


        End If

    End Sub

    Private Sub OpenToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenButton.Click

        Dim ofd As OpenFileDialog = New OpenFileDialog
        ofd.InitialDirectory = defaultDirectory
        ofd.Filter = Language.c_extension_files
        ofd.FilterIndex = 1
        ofd.RestoreDirectory = True
        ofd.Multiselect = False

        If ofd.ShowDialog() = Windows.Forms.DialogResult.OK Then

            Me.SheetGrid.Rows.Clear()

            sheets.Clear()

            Dim filePath As String = ofd.FileName

            Dim str As String
            str = My.Computer.FileSystem.ReadAllText(filePath)

            Call init_sheets(str)

            Dim ok As Boolean = pasarDatosSheet2Grid()

            Dim archivo As String() = filePath.Split("\")
            Me.FileLabel.Text = String.Format(archivo(archivo.Length - 1) & Language.c_lastaccess)

            Me.FileLabel.Text &= IO.File.GetLastAccessTime(filePath.ToString).ToString

            currentName = filePath


        End If

    End Sub


    '@ create a new file
    Private Sub NewToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles NewMenuItem.Click

        Me.SheetGrid.Rows.Clear()

        sheets.Clear()

        ' With the name reset, the next save asks for a file.
        currentName = Nothing

    End Sub

    Private Sub HelpToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles HelpMenuItem.Click

    End Sub

    Private Sub help_Click(sender As Object, e As EventArgs) Handles HelpButton.Click
        CurveGeometryHelpers.RunCommand("")

    End Sub
End Class
End Namespace
