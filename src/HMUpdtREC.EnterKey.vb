' Makes Enter act like Tab on this form: when the focused control's exact runtime type is one of
' several listed input or container types, a Tab keystroke is queued and Enter is consumed, while
' other keys and other control types go to the standard form handling.
Partial Class HMUpdtREC
    Inherits System.Windows.Forms.Form

    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' WParam carries the bare virtual-key code without modifier bits, so Shift+Enter or
        ' Ctrl+Enter also match Keys.Return.
        Dim keyPressed As Keys = CType(msg.WParam.ToInt32(), Keys)
        Select Case keyPressed
            Case Keys.Return
                ' Matching is by the control's own type name, so derived types such as
                ' MaskedTextBox fall through to the base handler.
                Dim ctlName As String = Me.ActiveControl.GetType().Name.Trim().ToUpper()
                If ctlName = "NumericUpDown".ToUpper() Then
                    ' Returning True stops the Enter from reaching the control, so a multiline
                    ' TextBox gets no new line and no default button is clicked.
                    SendKeys.Send("{tab}")
                    ProcessCmdKey = True
                ElseIf ctlName = "TextBox".ToUpper() Then
                    SendKeys.Send("{tab}")
                    ProcessCmdKey = True
                ElseIf ctlName = "RadioButton".ToUpper() Then
                    SendKeys.Send("{tab}")
                    ProcessCmdKey = True
                ElseIf ctlName = "DateTimePicker".ToUpper() Then
                    SendKeys.Send("{tab}")
                    ProcessCmdKey = True
                ElseIf ctlName = "ComboBox".ToUpper() Then
                    SendKeys.Send("{tab}")
                    ProcessCmdKey = True
                ElseIf ctlName = "Checkbox".ToUpper() Then
                    SendKeys.Send("{tab}")
                    ProcessCmdKey = True
                ElseIf ctlName = "TabControl".ToUpper() Then
                    SendKeys.Send("{tab}")
                    ProcessCmdKey = True
                ElseIf ctlName = "Splitcontainer".ToUpper() Then
                Else
                    ' The SplitContainer branch above leaves the result at its default False,
                    ' skipping the base handler; other types get normal processing.
                    ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)
                End If
            Case Else
                ProcessCmdKey = MyBase.ProcessCmdKey(msg, keyData)
        End Select
    End Function
End Class
