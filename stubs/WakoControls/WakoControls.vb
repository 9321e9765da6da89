' Stand-in for the maker's control library (WakoTextBoxEx, WakoCombBoxEx, WakoDateTimePicker),
' which is not to be had. It holds just what the program's designers set: the text box and combo box
' take OnBackColor while they have the focus and OutBackColor after it leaves.

Imports System.Drawing
Imports System.Windows.Forms

Namespace WakoTextBoxEx
    Public Class WakoTextBoxEx
        Inherits TextBox

        Public Property OnBackColor As Color = Color.LemonChiffon
        Public Property OutBackColor As Color = Color.White

        Protected Overrides Sub OnEnter(e As EventArgs)
            Me.BackColor = OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            Me.BackColor = OutBackColor
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace

Namespace WakoCombBoxEx
    Public Class WakoComboBoxEx
        Inherits ComboBox

        Public Property OnBackColor As Color = Color.LemonChiffon
        Public Property OutBackColor As Color = Color.White

        Protected Overrides Sub OnEnter(e As EventArgs)
            Me.BackColor = OnBackColor
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(e As EventArgs)
            Me.BackColor = OutBackColor
            MyBase.OnLeave(e)
        End Sub
    End Class
End Namespace

Namespace WakoDateTimePicker
    Public Class WakoDateTimePicker
        Inherits DateTimePicker
    End Class
End Namespace
