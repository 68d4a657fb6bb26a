Option Strict Off
Option Explicit On
Partial Friend Class FrmList
    Private Sub CmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdCancel.Click

        Me.Close()

    End Sub

    Private Sub CmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CmdOK.Click

        ' The hidden text box keeps the choice for the caller to read after Close.
        txtCurrentValue.Text = lstChoices.Text
        Me.Close()

    End Sub

    Private Sub lstChoices_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstChoices.DoubleClick


        ' Double-clicking an item acts as OK.
        CmdOK_Click(CmdOK, New System.EventArgs())

    End Sub

End Class
