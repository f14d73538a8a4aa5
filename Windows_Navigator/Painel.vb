''' <summary>
''' Monta_Painel picks a builder by its integer argument; criar_box creates a 200 by 200 lavender
''' Panel and shows it.
''' </summary>
Public Class Painel
    ''' <summary>
    ''' Only 1 and 2 build anything; 0, 3, 4, 5 and any other value do nothing.
    ''' </summary>
    Public Sub Monta_Painel(ByVal x As Integer)
        If x = 0 Then Exit Sub
        If x = 1 Then
            criar_box()
        ElseIf x = 2 Then
            criar_box1()
        ElseIf x = 3 Then
            Exit Sub
        ElseIf x = 4 Then
            Exit Sub
        ElseIf x = 5 Then
        End If
    End Sub
    Public Sub criar_box()

        Dim cor As Color
        Dim Panel As New Panel

        ' No Location is assigned, so the panel keeps its default position at the top-left origin.
        Panel.Width = 200
        Panel.Height = 200
        Panel.BackColor = Color.Lavender
        Panel.Visible = True
        Panel.BringToFront()
        Panel.Show()

    End Sub
    Public Sub criar_box1()
        

    End Sub
End Class
