' Fills a ToolTipEx with multi-line text and a title image when the form loads, assigns Button1
' its own hover text, and shows a separate message beside Button1 when it is clicked.
Imports SydeVex.ToolTipEx.SydeVex.WinControls

Public Class Form1

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The vbCrLf breaks put each word on its own line.
        ToolTipEx1.Content = "Salut !" & vbCrLf & "Ceci" & vbCrLf & "est" & vbCrLf & "un" & vbCrLf & "tooltip" & vbCrLf & "multiligne !!!!!!!!!!!!!!!!!!!!..."
        ToolTipEx1.TitleImage = My.Resources.kiss
        ToolTipEx1.SetToolTip(Button1, "Salut !" & vbCrLf & "Ceci" & vbCrLf & "est" & vbCrLf & "un" & vbCrLf & "tooltip" & vbCrLf & "multiligne bouton1!!!!!!!!!!!!!!!!!!!! ha ha ha haaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaaa...")

    End Sub


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' This message is separate from the hover text that Form1_Load assigned to Button1.
        ToolTipEx1.Show("Ceci est le contenu !", Me.Button1)
    End Sub
End Class
