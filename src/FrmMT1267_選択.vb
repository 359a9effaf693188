Imports System.IO

''' <summary>The file chooser of the terminal-server mode: the files of gobjFileNameAry by name.</summary>
Public Class FrmMT1267_選択
    ''' <summary>
    ''' True only after OK or a double-click with a row selected; Load resets it, so closing the
    ''' form any other way leaves it False.
    ''' </summary>
    Public mblnOutFlag As Boolean
    Public mstrOutFileName As String

    Private Sub FrmMT1267_選択_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        mblnOutFlag = False
        lstFile.Items.Clear()
        For Each strFile As String In gobjFileNameAry
            lstFile.Items.Add(Path.GetFileName(strFile))
        Next
        lstFile.SelectedIndex = 0
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click, lstFile.DoubleClick
        If lstFile.SelectedIndex < 0 Then
            Exit Sub
        End If
        ' The stored name is the bare file name shown in the list, without the folder held in
        ' gobjFileNameAry.
        mstrOutFileName = CStr(lstFile.SelectedItem)
        mblnOutFlag = True
        Me.Close()
    End Sub
End Class
