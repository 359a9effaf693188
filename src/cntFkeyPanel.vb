Namespace cntFkeyPanel

    ''' <summary>
    ''' The function-key panel: 12 key buttons, a message line and a progress bar. Slots 1 to 12
    ''' are shown, slots 13 to 24 while Shift is held.
    ''' </summary>
    Public Class cntFkeyPanel
        Inherits UserControl

        ''' <summary>
        ''' The arrays run 0 to 24 and are indexed by slot 1 to 24; element 0 is not read. A False
        ''' in mcntFPintF_FUNC disables that key.
        ''' </summary>
        Public mcntFPintF_FUNC(24) As Boolean
        Public mcntFPstrL_NAME(24) As String
        Public mcntFPstrB_NAME(24) As String
        ''' <summary>
        ''' Color.Empty, the default, means the system colours are used.
        ''' </summary>
        Public mcntFPcolBColor(24) As Color
        Public mcntFPcolFColor(24) As Color
        Public mcntFPstrMsg As String
        ''' <summary>
        ''' Element 0 is the maximum and element 1 the value; both are applied by cntsubFP_Disp(6).
        ''' </summary>
        Public mcntFPintPbar(1) As Integer

        Public Event cntFkey_Down(ByVal intSlot As Integer)
        Public Event cntFkey_Mouse(ByVal blnEnter As Boolean, ByVal intSlot As Integer)

        Private mbtnKey(11) As Button
        Private mlblMsg As New Label
        Private mpbr As New ProgressBar
        ''' <summary>
        ''' Set to 0 or 12 by modes 1 and 2, and added to a key number to get its slot; it stays 0
        ''' until the first such call.
        ''' </summary>
        Private mintBase As Integer

        Public Sub mcntFP_Init()
            ' Must run before cntsubFP_Disp. Buttons 80 wide at steps of 84 put key 12 at 928 to
            ' 1008, the right edge of the message line and the bar.
            Controls.Clear()
            mlblMsg.SetBounds(4, 2, 1004, 22)
            mlblMsg.ForeColor = Color.Blue
            mlblMsg.Font = New Font(Font.FontFamily, 12, FontStyle.Bold)
            Controls.Add(mlblMsg)
            For intI As Integer = 0 To 11
                ' Tag holds the key number 1 to 12, not the slot, so the page on show still
                ' decides which slot a key means.
                mbtnKey(intI) = New Button With {.Tag = intI + 1, .TabStop = False}
                mbtnKey(intI).SetBounds(4 + intI * 84, 26, 80, 48)
                AddHandler mbtnKey(intI).Click, AddressOf subKey_Click
                AddHandler mbtnKey(intI).MouseEnter, AddressOf subKey_Mouse
                AddHandler mbtnKey(intI).MouseLeave, AddressOf subKey_Mouse
                Controls.Add(mbtnKey(intI))
            Next
            mpbr.SetBounds(4, 78, 1004, 18)
            Controls.Add(mpbr)
        End Sub

        ''' <summary>1 slots 1-12, 2 slots 13-24, 5 the message, 6 the progress bar.</summary>
        Public Sub cntsubFP_Disp(ByVal intMode As Integer)
            Select Case intMode
                Case 1, 2
                    mintBase = If(intMode = 1, 0, 12)
                    For intI As Integer = 0 To 11
                        ' For example, in mode 2 button index 3 (F4) shows slot 16.
                        Dim intSlot As Integer = mintBase + intI + 1
                        With mbtnKey(intI)
                            .Text = mcntFPstrL_NAME(intSlot) & vbCrLf & mcntFPstrB_NAME(intSlot)
                            .Enabled = mcntFPintF_FUNC(intSlot)
                            ' A disabled key always gets system colours; an enabled key with no
                            ' foreground set also gets grey text.
                            .BackColor = If(.Enabled AndAlso Not mcntFPcolBColor(intSlot).IsEmpty, mcntFPcolBColor(intSlot), SystemColors.Control)
                            .ForeColor = If(.Enabled AndAlso Not mcntFPcolFColor(intSlot).IsEmpty, mcntFPcolFColor(intSlot), SystemColors.GrayText)
                        End With
                    Next
                Case 5
                    mlblMsg.Text = mcntFPstrMsg
                Case 6
                    mpbr.Maximum = Math.Max(mcntFPintPbar(0), 0)
                    ' Both are clamped, so a maximum of 10 with a value of 15 shows 10, and
                    ' negative numbers become 0.
                    mpbr.Value = Math.Min(Math.Max(mcntFPintPbar(1), 0), mpbr.Maximum)
            End Select
        End Sub

        ''' <summary>intKey 1-12 from F1-F12: the slot shown on that button, raised only when enabled.</summary>
        Public Sub cntFkey_Down_Chk(ByVal intKey As Integer)
            If intKey < 1 OrElse intKey > 12 Then
                Exit Sub
            End If
            ' With the Shift page shown, F3 gives slot 15.
            Dim intSlot As Integer = mintBase + intKey
            If mcntFPintF_FUNC(intSlot) Then
                RaiseEvent cntFkey_Down(intSlot)
            End If
        End Sub

        Public Sub cntsubFP_Focus(ByVal intSlot As Integer)
            ' The slot maps to its button whichever page is shown, so slot 15 focuses the third
            ' button.
            mbtnKey((intSlot - 1) Mod 12).Focus()
        End Sub

        Private Sub subKey_Click(ByVal sender As Object, ByVal e As EventArgs)
            cntFkey_Down_Chk(CInt(DirectCast(sender, Button).Tag))
        End Sub

        Private Sub subKey_Mouse(ByVal sender As Object, ByVal e As EventArgs)
            ' One handler serves MouseEnter and MouseLeave, and whether the cursor is inside the
            ' button tells them apart.
            RaiseEvent cntFkey_Mouse(DirectCast(sender, Button).ClientRectangle.Contains(DirectCast(sender, Button).PointToClient(Cursor.Position)),
                                     mintBase + CInt(DirectCast(sender, Button).Tag))
        End Sub
    End Class

End Namespace
