Partial Public Class class_ueberwachung

    ''' <summary>
    ''' MouseMove on GroupBox11 (SMTP) and GroupBox10 (POP3): keeps the pointer's place, in the
    ''' form's coordinates, where cm_smtp and cm_pop show their hint.
    ''' </summary>
    Private Sub setPosMouse2(ByVal sender As Object, ByVal e As MouseEventArgs)
        posMouse = emailControll.PointToClient(CType(sender, Control).PointToScreen(e.Location))
    End Sub

    Private Sub setPosMouse3(ByVal sender As Object, ByVal e As MouseEventArgs)
        posMouse = emailControll.PointToClient(CType(sender, Control).PointToScreen(e.Location))
    End Sub
End Class
