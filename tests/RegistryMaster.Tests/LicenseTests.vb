Imports System.IO
Imports System.Drawing.Printing

''' <summary>
''' Help > License shows license.txt in ShowTextDlg, which saves and prints it.
''' </summary>
<Collection("Display")>
Public Class LicenseTests

    <Fact>
    Public Sub LicenseShowsTheShippedTextAndSavesIt()
        ' OpenMain has already cancelled the registration prompt that the main window's Load
        ' raises, so the next click opens only the license dialog.
        Dim main As RegMasterForm = OpenMain()
        main.mnuHelpLicense.PerformClick()
        ' Single throws if the menu opened no ShowTextDlg or more than one, so a dialog left over
        ' from another test also fails here.
        Dim dlg As ShowTextDlg = Application.OpenForms.OfType(Of ShowTextDlg)().Single()
        Assert.Equal("EULA", dlg.Text)
        Dim license As String = IO.File.ReadAllText("license.txt")
        Assert.Contains("End User License Agreement", license)
        ' The box must hold exactly the shipped file, so any rewrapping or line-ending change made
        ' by the dialog fails this check.
        Assert.Equal(license, dlg.editText.Text)

        Dim file As String = NewTempFile(".txt")
        ' The watcher types the temp path into the save dialog and answers Yes to any other window
        ' that follows.
        Using New DialogWatcher(Sub(f) AnswerWithFile(f, file))
            dlg.btnSave.PerformClick()
        End Using
        Assert.Equal(license, IO.File.ReadAllText(file))
        dlg.btnClose.PerformClick()
        main.Close()
    End Sub

    <Fact>
    Public Sub PrintingSplitsLongTextIntoPagesAndKeepsTheWholeText()
        Dim lines As New List(Of String)
        For i As Integer = 1 To 200
            lines.Add("License line " & i)
        Next
        ' Two hundred short lines joined by a bare LF; the page assertion below needs them to run
        ' past one page.
        Dim text As String = String.Join(vbLf, lines)
        Dim dlg As New ShowTextDlg("EULA", text)
        ' PreviewPrintController draws the pages in memory instead of on a printer, and
        ' GetPreviewPageInfo returns one entry per page.
        Dim preview As New PreviewPrintController
        dlg.PrintDocument.PrintController = preview
        dlg.PrintDocument.Print()
        Dim pages As Integer = preview.GetPreviewPageInfo().Length
        Assert.True(pages > 1)

        ' A second print gives the same pages, and a save after it writes the whole text.
        dlg.PrintDocument.Print()
        ' Equal page counts show that printing starts again from the top of the text on each print
        ' job.
        Assert.Equal(pages, preview.GetPreviewPageInfo().Length)
        Dim file As String = NewTempFile(".txt")
        dlg.SaveFile(file)
        Assert.Equal(text, IO.File.ReadAllText(file))
        dlg.Dispose()
    End Sub

End Class
