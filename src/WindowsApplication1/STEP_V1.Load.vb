' Prepares the form when it loads: it sets the user label and version, shows an introductory help
' document, resets four round counters for the public user and builds the window title from those
' values. A helper sizes, places and sets the font of any control passed to it.
Namespace WindowsApplication1
Partial Public Class STEP_V1
    Inherits System.Windows.Forms.Form

    Protected WithEvents RichTextBox101 As System.Windows.Forms.RichTextBox

    Private Sub STEP_V1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Date_Display_Update()
        TabControl1.DrawMode = TabDrawMode.OwnerDrawFixed
        User = "Public"
        STEP_Version = "1.0a"
        Banner_Back.BackColor = Color.FromArgb(33, 33, 146)
        RichTextBox101.Visible = True
        RichTextBox101.BringToFront()
        RichTextBox101.SelectionFont = New System.Drawing.Font("Verdana", 11, FontStyle.Bold)
        RichTextBox101.LoadFile(mypath & "\Help\A_Introduction.rtf")
        Year_Selection_Panel.Visible = False
        ' User was set to "Public" just above, so this branch always runs.
        If User = "Public" Then
            Round_Num_TP = 1
            Round_Num_CA = 1
            Round_Num_PD = 1
            Round_Num_CO = 1
        End If
        My.Computer.Audio.Play(My.Resources.Resources.Notify, AudioPlayMode.Background)
        RadioButton5.Checked = True
        RadioButton7.Checked = True

        ' With the values above, the title reads "STEP Version 1.0a Public Release".
        Me.Text = "STEP Version " & STEP_Version & " " & User & " Release"

    End Sub

    Sub DefDim(ByVal item As Object, ByVal Size1 As Integer, ByVal size2 As Integer, ByVal left As Integer, ByVal top As Integer, ByVal b As Integer)
        item.size = New Size(Size1, size2) ' Width, Height
        item.left = left
        item.top = top
        If CType(item.ForeColor, Color) = Color.Red Then
            item.Font = New Font(Comfont, FontStyle.Bold)
        End If
        ' This check runs after the red check, so a red control passed with b = 1 ends up with a
        ' regular font, not bold.
        If b = 1 Then
            item.Font = New Font(Comfont, FontStyle.Regular)
        End If
    End Sub

End Class
End Namespace
