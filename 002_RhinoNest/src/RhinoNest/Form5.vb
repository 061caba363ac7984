' Loads a file whose path comes from PathSettings.GetRegPath into ContentBox, sets localized
' captions, and prints the box's plain text. Printing makes a new PrintDocument, confirms it
' through a print dialog, then raises PrintHandler once per page; each call draws from the shared
' printPos offset onward and advances it by the characters that fit.
Imports System.Drawing.Printing
Imports CurveTools

Namespace RhinoNest
Public Class Form5
    Dim fnt As Font = New Font("Arial", 10)
    Dim fcolor As Brush = Brushes.Black
    Dim printPos As Integer = 0
    Private Sub Form5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim ss As String = Nothing
        If Not PathSettings.GetRegPath(ss) Then
            Me.Close()
        End If

        ' File.Exists returns False when ss is Nothing, so a failed lookup loads nothing.
        If System.IO.File.Exists(ss) Then
            ContentBox.LoadFile(ss)
        End If
        Me.Text = CurveGeometryHelpers.GetLocalizedString("文件")
        CancelButton.Text = CurveGeometryHelpers.GetLocalizedString("关闭")
        PrintButton.Text = CurveGeometryHelpers.GetLocalizedString("打印")
    End Sub
    Private Sub printweb()
        Dim pd As New PrintDocument()

        Dim pDialog As New PrintDialog
        pDialog.UseEXDialog = True

        pDialog.Document = pd
        If pDialog.ShowDialog() <> DialogResult.OK Then
            Return
        End If

        AddHandler pd.PrintPage, AddressOf Me.PrintHandler
        ' Resetting here makes every print job start at the first character.
        printPos = 0
        pd.Print()
    End Sub
    Private Sub PrintHandler(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Dim g As Graphics = ev.Graphics

        ' Rendering code goes here 
        Dim allText As String = ContentBox.Text
        ' Math.Min keeps Substring in range.
        Dim remaining As String = allText.Substring(Math.Min(printPos, allText.Length))
        Dim sf As New StringFormat(StringFormatFlags.LineLimit)
        Dim chars As Integer = 0
        Dim lines As Integer = 0
        ' LineLimit counts only whole lines fitting the margin box; if 1200 of 3000 characters
        ' fit, the next page starts at 1200.
        g.MeasureString(remaining, fnt, New SizeF(ev.MarginBounds.Width, ev.MarginBounds.Height), sf, chars, lines)
        g.DrawString(remaining, fnt, fcolor, New RectangleF(ev.MarginBounds.X, ev.MarginBounds.Y, ev.MarginBounds.Width, ev.MarginBounds.Height), sf)
        printPos += chars
        ' Requiring chars > 0 stops endless pages when nothing fits.
        ev.HasMorePages = chars > 0 AndAlso printPos < allText.Length
    End Sub

    Private Sub PrintButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrintButton.Click
        printweb()
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CancelButton.Click
        Me.Close()
    End Sub
End Class
End Namespace
