' Modal dialog that collects a PIN code. OK or Enter closes it, and the caller then reads PinCode.
Imports System.Data.OleDb

Public Class frmPinCode

    Public ReadOnly Property PinCode As String
        Get
            ' Surrounding spaces are trimmed, so an all-space entry gives an empty PIN.
            Return txtPinCode.Text.Trim
        End Get
    End Property

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub frmPinCode_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Focus is pulled back to the PIN box every 500 ms while the form is open.
        Timer1.Interval = 500
        Timer1.Enabled = True
    End Sub

    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        txtPinCode.Focus()
    End Sub

    Private Sub txtPinCode_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtPinCode.KeyPress
        If e.KeyChar = vbCr Then
            Me.Close()
        End If
    End Sub

End Class
