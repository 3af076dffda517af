' Button4 opens a file picker for Access .mdb files, starting in the Planning Data folder under
' mypath, and writes the chosen path into Dataset2, clearing it on cancel.
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.IO
Namespace WindowsApplication1
Partial Public Class STEP_V1
    Inherits System.Windows.Forms.Form

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click

        Dim TheFileDialog As New OpenFileDialog
        TheFileDialog.InitialDirectory = mypath + "\Planning Data"

        TheFileDialog.Filter = "Database files (*.mdb)|*.mdb"
        TheFileDialog.Title = "Select a File"

        ' Any result except Cancel counts as a choice.
        If TheFileDialog.ShowDialog <> Windows.Forms.DialogResult.Cancel Then

            Dataset2.Text = TheFileDialog.FileName
        Else
            ' Cancelling also wipes any path chosen before.
            Dataset2.Text = ""
        End If
        TheFileDialog.Dispose()


    End Sub



End Class
End Namespace
