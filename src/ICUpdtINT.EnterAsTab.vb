Partial Class ICUpdtINT
    Inherits System.Windows.Forms.Form

    Friend WithEvents tolocadesc As System.Windows.Forms.ComboBox
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents islocked As System.Windows.Forms.Label
#Disable Warning BC42353 ' Function doesn't return a value on all code paths
    ''' <summary>
    ''' ProcessCmdKey sees keys before the focused control does, so Enter on the listed entry
    ''' controls is turned into Tab and moves focus on to the next control.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        ' WParam carries the key without its modifier flags, so Shift+Enter or Ctrl+Enter also
        ' count as Return here.
        Dim keycode As System.Windows.Forms.Keys = CType(msg.WParam.ToInt32, System.Windows.Forms.Keys)
        ' If the RETURN key is pressed
        If keycode = Windows.Forms.Keys.Return Then
            ' Only if the active control is an 
            ' Entry Box
            Select Case ActiveControl?.GetType.Name.ToUpper
                ' The type name is compared exactly, so a control of a derived class falls to Case
                ' Else; when no control is active, the Nothing name also falls there.
                Case "NumericUpDown".ToUpper
                    ' Returning True marks the key as handled, so the control itself never
                    ' receives Enter.
                    SendKeys.Send("{tab}")
                    Return True
                Case "TextBox".ToUpper
                    SendKeys.Send("{tab}")
                    Return True
                Case "RadioButton".ToUpper
                    SendKeys.Send("{tab}")
                    Return True
                Case "DateTimePicker".ToUpper
                    SendKeys.Send("{tab}")
                    Return True
                Case "ComboBox".ToUpper
                    SendKeys.Send("{tab}")
                    Return True
                Case "Checkbox".ToUpper
                    SendKeys.Send("{tab}")
                    Return True
                Case "TabControl".ToUpper
                    SendKeys.Send("{tab}")
                    Return True
                Case "Splitcontainer".ToUpper
                    ' Reports Enter as not handled and skips the base class's command-key
                    ' processing.
                    Exit Function
                Case Else
                        Return MyBase.ProcessCmdKey(msg, keyData)

            End Select
        End If


        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
#Enable Warning BC42353 ' Function doesn't return a value on all code paths

End Class
