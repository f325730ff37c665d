Public Class FrmMsg

    Private Sub FrmMsg_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged
        '' Muestra la lista actual de FrmSepQue cada vez que se abre; ShowDialog no vuelve a correr Load
        If Visible Then TxbMsg.Lines = FrmSepQue.listRec.ToArray
    End Sub

    Private Sub BtnCerrar_Click(sender As Object, e As EventArgs) Handles BtnCerrar.Click
        Close()
    End Sub

End Class
