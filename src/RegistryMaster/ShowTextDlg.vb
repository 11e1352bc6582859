Option Strict On
Imports System.IO
Imports System.IO.File
Imports System.IO.StreamReader
Imports System.Text.Encoding
Imports System.Runtime.InteropServices
Imports System.Text

Public Class ShowTextDlg

  ' keep a local copy of the text being displayed
  Private dlgText As String
  Private PrintPageSettings As New Printing.PageSettings()
  Private PrintFont As New Font("Arial", 10)


  Sub New()
    MyBase.New()
    Me.InitializeComponent()
  End Sub

  Sub New(ByVal title As String, ByVal txt As String)
    MyBase.New()
    Me.InitializeComponent()
    Me.Text = title
    ' Save and print both work from this copy rather than the control.
    dlgText = txt

    ' put the text into the rich edit control
    Me.editText.Text = dlgText
  End Sub

  Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
    If Me.SaveFileDlg.ShowDialog = DialogResult.OK Then
      Try
        Me.SaveFile(SaveFileDlg.FileName)
      Catch ex As Exception
        MessageBoxes.ShowError("Unable to save file", "Error saving")
      End Try
    End If
  End Sub

  Sub SaveFile(ByVal filename As String)
    Dim w As StreamWriter
    Try
      ' False overwrites any existing file; Encoding.Default writes in the system ANSI code page.
      w = New StreamWriter(filename, False, System.Text.Encoding.Default)
      w.Write(dlgText)
      w.Flush()
    Catch x As Exception
      Throw x
    Finally
      If w IsNot Nothing Then
        w.Close()
      End If
    End Try
  End Sub

  Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
    ' print using PrintDocument
    Try
      ' The same PageSettings object is assigned on every print, so changes to it carry over.
      PrintDocument.DefaultPageSettings = PrintPageSettings
      PrintDialog.Document = PrintDocument
      If PrintDialog.ShowDialog = DialogResult.OK Then
        PrintDocument.Print()
      End If
    Catch ex As Exception
      MessageBoxes.ShowError("Unable to print" & ControlChars.NewLine & ex.Message, "Error printing")
    Finally
      ' A print that stops before its last page leaves a tail in dlgText, so the full text is
      ' restored for later prints and saves.
      dlgText = editText.Text
    End Try
  End Sub

  Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
    Me.Close()
  End Sub

  Private Sub PrintDocument_PrintPage(ByVal sender As System.Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
    Handles PrintDocument.PrintPage
    '' sender is the print-document object; e is the page-event args object
    Dim chars_fit, lines_fit As Integer
    Dim area As RectangleF
    Dim size As SizeF
    Dim StrFmt As StringFormat = New StringFormat()
    area = New RectangleF(e.MarginBounds.Left, e.MarginBounds.Top, e.MarginBounds.Width, e.MarginBounds.Height)
    ' Measure into a box one line shorter than the margin area, so every character counted as
    ' fitting stays inside the drawn area.
    size = New SizeF(e.MarginBounds.Width, e.MarginBounds.Height - PrintFont.GetHeight(e.Graphics))
    StrFmt.Trimming = StringTrimming.Word

    ' Use MeasureString to calculate the number of characters and lines of text to
    ' print to the current page.
    Dim str As String
    ' chars_fit returns how many characters fit on this page; empty text gives zero and one blank
    ' page.
    e.Graphics.MeasureString(dlgText, PrintFont, size, StrFmt, chars_fit, lines_fit)
    str = dlgText.Substring(0, chars_fit)
    e.Graphics.DrawString(str, PrintFont, Brushes.Black, area, StrFmt)

    ' If there is text left to print then set HasMorePages Is True, and....
    If chars_fit < dlgText.Length Then
      ' dlgText is consumed page by page, so the next PrintPage call starts at the unprinted
      ' remainder.
      dlgText = dlgText.Substring(chars_fit)
      e.HasMorePages = True
    Else
      e.HasMorePages = False
      ' Restore the full text after the last page so later prints and saves use all of it, not a
      ' leftover tail.
      dlgText = editText.Text
    End If

  End Sub

  Private Sub ShowTextDlg_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

  End Sub
End Class
