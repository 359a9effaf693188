Namespace cntHaedPanel

    ''' <summary>
    ''' The header panel: 0 title, 1 program name, 2 version, 3/4 store, 5/6 terminal, 7/8 operator
    ''' code, 9 operator name.
    ''' </summary>
    Public Class cntHeadPanel
        Inherits UserControl

        Public mcntHP_NAME(9) As String
        ''' <summary>
        ''' Created by mcntHP_Init, so mcntHP_Disp must not be called before it.
        ''' </summary>
        Private mlblName(9) As Label

        Public Sub mcntHP_Init()
            Controls.Clear()
            ' Labels 0 to 2 sit on the top row at y 8, and 3 to 9 at y 60. Only label 0 is 40
            ' high, in 20-point type; label 9, for example, spans x 720 to 1008.
            Dim intX() As Integer = {4, 760, 880, 300, 380, 440, 520, 580, 660, 720}
            Dim intW() As Integer = {740, 116, 124, 80, 56, 80, 56, 80, 56, 288}
            For intI As Integer = 0 To 9
                mlblName(intI) = New Label With {.AutoSize = False}
                mlblName(intI).SetBounds(intX(intI), If(intI < 3, 8, 60), intW(intI), If(intI = 0, 40, 28))
                mlblName(intI).Font = New Font(Font.FontFamily, If(intI = 0, 20, 12), FontStyle.Bold)
                Controls.Add(mlblName(intI))
            Next
            mlblName(0).ForeColor = Color.Navy
        End Sub

        Public Sub mcntHP_Disp()
            For intI As Integer = 0 To 9
                ' Nothing in mcntHP_NAME shows as an empty label.
                mlblName(intI).Text = mcntHP_NAME(intI)
            Next
        End Sub
    End Class

End Namespace
