Public Class Form9_1

    Private Const WM_NCRBUTTONDOWN As Integer = &HA4 'メッセージ
    Private Const HTCAPTION As Integer = 2 '現在のマウスカーソルの位置に応じた値
    Private Sub Form9_1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

    End Sub
    ''' <summary>
    ''' A right-click on the title bar shows the form's own ContextMenuStrip at the cursor; every
    ''' other message, and that one while the form has no menu, gets default handling.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        '右クリックならば、m.Msgは164(=A4)、m.WParam.ToInt32()は2
        If m.Msg = WM_NCRBUTTONDOWN And m.WParam.ToInt32() = HTCAPTION And Me.ContextMenuStrip IsNot Nothing Then
            Me.ContextMenuStrip.Show(Me, Me.PointToClient(Cursor.Position))
        Else
            MyBase.WndProc(m)
        End If
    End Sub
End Class
