' Turns a text box into a hotkey picker: each key press becomes a readable label such as
' "Ctrl+Alt+F5", shown as the box's text, while two integer fields keep the parts as numbers.
' KeyDown does nearly all the work. It picks either a single-key label or a modifier-prefixed
' label, writes a modifier code into addk and writes the main key's virtual-key code into hotkeyB.
' The 热键A值 and 热键B值 properties expose those two fields as strings. KeyDown and KeyUp share the
' noModifier flag, and GotFocus, KeyDown and KeyUp all move the caret to the end so the newest
' part of the label stays in view.
Imports System.ComponentModel
Imports System.Runtime.InteropServices

Namespace ZalreVia
''' <summary>
''' The text "无设置" is the empty state: KeyDown writes it for empty text or for Backspace, Space and
''' Delete, and its presence sends the next key to the single-key branch.
''' </summary>
Public Class 热键框

    Inherits TextBox
    ''' <summary>
    ''' Used only by CreateParams, to check that User32.dll can be loaded before the window style is
    ''' changed.
    ''' </summary>
    Private Declare Auto Function LoadLibrary Lib "kernel32.dll" Alias "LoadLibrary" (ByVal lpFileName As String) As IntPtr
    Private Declare Function FreeLibrary Lib "kernel32.dll" (ByVal hLibModule As IntPtr) As Boolean

    Public Sub New()
        MyBase.New()

        ' noModifier starts True, so input counts as unmodified until KeyDown or KeyUp reads the
        ' real keyboard state.
        noModifier = True
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Read when the window handle is created. If User32.dll loads, the extended style gains
    ''' WS_EX_TRANSPARENT, the window class becomes the Win32 "Edit" class, and the library handle
    ''' is released at once. If loading fails, the base parameters come back unchanged.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As System.Windows.Forms.CreateParams
        Get

            Const WS_EX_TRANSPARENT As Integer = &H20
            Dim cp As CreateParams = MyBase.CreateParams
            Dim 库 As IntPtr = LoadLibrary("User32.dll")
            If 库 <> IntPtr.Zero Then
                ' OR keeps any extended styles the base class has already set.
                cp.ExStyle = cp.ExStyle Or WS_EX_TRANSPARENT
                cp.ClassName = "Edit"
                FreeLibrary(库)
            End If
            Return cp
        End Get
    End Property

    ''' <summary>
    ''' Adds nothing beyond the base painting.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
    End Sub

    ''' <summary>
    ''' The modifier code as a string. Get turns the Integer addk into text and Set converts the
    ''' string back to Integer implicitly, so assigning 2 gives addk 2 and reading then returns "2".
    ''' The attributes keep it visible and serialized in the designer.
    ''' </summary>
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <EditorBrowsable(EditorBrowsableState.Always)> _
    <Browsable(True)> _
    Public Property 热键A值() As String
        Get
            Return addk
        End Get
        Set(ByVal value As String)
            addk = value
        End Set
    End Property

    ''' <summary>
    ''' Modifier code built from Alt=1, Ctrl=2 and Shift=4, with pairs summed: Ctrl+Alt=3,
    ''' Shift+Alt=5, Shift+Ctrl=6. It is 0 after the single-key branch.
    ''' </summary>
    Dim addk As Integer

    ''' <summary>
    ''' The main key code as a string, converted to and from hotkeyB in the same way as 热键A值.
    ''' </summary>
    <Browsable(True)> _
    <DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Visible)> _
    <EditorBrowsable(EditorBrowsableState.Always)> _
    Public Property 热键B值() As String
        Get
            Return hotkeyB
        End Get
        Set(ByVal value As String)
            hotkeyB = value
        End Set
    End Property

    ''' <summary>
    ''' Virtual-key code of the main key, e.g. 116 for F5. It changes only when a key matches a
    ''' Select case, so an unmapped key keeps the previous code.
    ''' </summary>
    Dim hotkeyB As Integer

    ''' <summary>
    ''' Puts the caret after the last character and scrolls there, so the end of a long label is
    ''' visible.
    ''' </summary>
    Private Sub 热键框_GotFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.GotFocus
        SelectionStart = Text.Length
        ScrollToCaret()

    End Sub

    ''' <summary>
    ''' True when Shift, Ctrl and Alt are all up; it decides between the single-key and combination
    ''' branches of KeyDown.
    ''' </summary>
    Dim noModifier As Boolean

    ''' <summary>
    ''' Each press rebuilds the label instead of adding to the last one. Example Ctrl+Alt+F5: Ctrl
    ''' gives "Ctrl+" and addk 2. Alt with Ctrl held gives "Ctrl+Alt+" and addk 3, with nothing
    ''' appended, since 18 has no case there. F5 (116) rewrites "Ctrl+Alt+" and then appends
    ''' "F"+(116-111), giving "Ctrl+Alt+F5" and hotkeyB 116.
    ''' </summary>
    Private Sub 热键框_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown

        Dim keyValue As Integer
        'keyValue为触发事件的键所对应的虚拟键码,  
        keyValue = CInt(e.KeyCode)
        Dim s As New Microsoft.VisualBasic.Devices.Keyboard
        ' The modifier state is read from the live keyboard, not from e, so noModifier is True
        ' only when Shift, Ctrl and Alt are all up.
        If (Not s.ShiftKeyDown) And (Not s.CtrlKeyDown) And (Not s.AltKeyDown) Then
            noModifier = True
        Else
            noModifier = False
        End If

        ' Backspace (8), Space (32) and Delete (46) clear the box to the placeholder, as does
        ' empty text. The Select below then runs because the text is "无设置";
        ' these three codes have no Case, so the placeholder stays, hotkeyB keeps its old value
        ' and addk drops to 0.
        If Text = "" Or keyValue = 8 Or keyValue = 32 Or keyValue = 46 Then Text = "无设置"
        ' Single-key branch, taken when the placeholder is shown or no modifier is held. A mapped
        ' key replaces the whole text with its own name; an unmapped one such as Enter (13) leaves
        ' the text as it was.
        If Text = "无设置" Or noModifier = True Then
            Select Case keyValue
                ' Cases 16 to 18 let a bare Shift, Ctrl or Alt stand as the whole hotkey.
                Case 16
                    Text = "Shift"
                    hotkeyB = keyValue
                Case 17
                    Text = "Ctrl"
                    hotkeyB = keyValue
                Case 18
                    Text = "Alt"
                    hotkeyB = keyValue
                Case 20
                    Text = "CapsLock"
                    hotkeyB = keyValue
                Case 33
                    Text = "PageUp"
                    hotkeyB = keyValue
                Case 34
                    Text = "PageDown"
                    hotkeyB = keyValue
                Case 35
                    Text = "End"
                    hotkeyB = keyValue
                Case 36
                    Text = "Home"
                    hotkeyB = keyValue
                Case 37
                    Text = "Left"
                    hotkeyB = keyValue
                Case 38
                    Text = "Up"
                    hotkeyB = keyValue
                Case 39
                    Text = "Right"
                    hotkeyB = keyValue
                Case 40
                    Text = "Down"
                    hotkeyB = keyValue
                Case 45
                    Text = "Insert"
                    hotkeyB = keyValue
                Case 48, 49, 50, 51, 52, 53, 54, 55, 56, 57
                    ' The KeyCode names for the top-row digits are D0 to D9, so the last character
                    ' is the digit: Keys.D7 gives "D7" and then "7". For letters the name is the
                    ' letter itself.
                    Text = Strings.Right(e.KeyCode.ToString(), 1)
                    hotkeyB = keyValue
                Case 65, 66, 67, 68, 69, 70, 71, 72, 73, 74, 75, 76, 77, 78, 79, 80, 81, 82, 83, 84, 85, 86, 87, 88, 89, 90
                    Text = Strings.Right(e.KeyCode.ToString(), 1)
                    hotkeyB = keyValue
                Case 96, 97, 98, 99, 100, 101, 102, 103, 104, 105
                    ' Keypad names run NumPad0 to NumPad9, so code 99 gives "NumPad3", then "3"
                    ' and finally "Num3".
                    Text = "Num" + Strings.Right(e.KeyCode.ToString(), 1)
                    hotkeyB = keyValue 'Num
                Case 106
                    Text = "Num*"
                    hotkeyB = keyValue 'Num
                Case 107
                    Text = "Num+"
                    hotkeyB = keyValue 'Num
                Case 109
                    Text = "Num-"
                    hotkeyB = keyValue 'Num
                Case 110
                    Text = "Num."
                    hotkeyB = keyValue 'Num
                Case 111
                    Text = "Num/"
                    hotkeyB = keyValue 'Num
                Case 112 To 123
                    ' F1 is code 112, so subtracting 111 gives the function number: 123 gives F12.
                    Text = "F" + (keyValue - 111).ToString
                    hotkeyB = keyValue
                Case 144
                    Text = "NumLock"
                    hotkeyB = keyValue
                ' The punctuation cases match OEM key codes, and each one is labeled with a fixed
                ' symbol.
                Case 192
                    Text = "~"
                    hotkeyB = keyValue
                Case 189
                    Text = "-"
                    hotkeyB = keyValue
                Case 187
                    Text = "="
                    hotkeyB = keyValue
                Case 220
                    Text = "\"
                    hotkeyB = keyValue
                Case 219
                    Text = "["
                    hotkeyB = keyValue
                Case 221
                    Text = "]"
                    hotkeyB = keyValue
                Case 186
                    Text = ";"
                    hotkeyB = keyValue
                Case 222
                    Text = "'"
                    hotkeyB = keyValue
                Case 190
                    Text = "."
                    hotkeyB = keyValue
                Case 188
                    Text = ","
                    hotkeyB = keyValue
                Case 191
                    Text = "/"
                    hotkeyB = keyValue
            End Select
            ' Set after the Select whichever case matched, so this branch always records no
            ' modifier.
            addk = 0
        Else
            '1、按shift，自动显示
            If e.Shift And Not e.Control And Not e.Alt Then
                Text = "Shift+"
                addk = 4
            End If
            '2、control，自动显示
            If e.Control And Not e.Shift And Not e.Alt Then
                ' Ctrl alone goes through the 热键A值 setter instead of writing addk, which also
                ' leaves addk at 2.
                Text = "Ctrl+"
                热键A值 = 2
            End If
            '3、alt，自动显示
            If e.Alt And Not e.Shift And Not e.Control Then
                Text = "Alt+"
                addk = 1
            End If
            '判断是否Shift+Ctrl
            If e.Shift And e.Control Then
                ' With all three modifiers held, none of the single tests match and this first
                ' pair is chosen, giving "Shift+Ctrl+" and addk 6.
                Text = "Shift+Ctrl+"
                addk = 6
            ElseIf e.Shift And e.Alt Then
                '是否Shift+alt
                Text = "Shift+Alt+"
                addk = 5
            ElseIf e.Control And e.Alt Then
                '是否ctrl+alt
                Text = "Ctrl+Alt+"
                addk = 3
            End If

            '判断当前键盘内容是否以+号结尾，表示可以继续加键。无+号表示已经是最后一位。
            If Strings.Right(Text, 1) = "+" Then
                ' Mirrors the single-key Select but has no cases for 16, 17 or 18, so pressing
                ' another modifier leaves the text ending in "+" for the next key. Here the name
                ' is appended after the prefix instead of replacing the text.
                Select Case keyValue
                    Case 20
                        Text += "CapsLock"
                        hotkeyB = keyValue
                    Case 33
                        Text += "PageUp"
                        hotkeyB = keyValue
                    Case 34
                        Text += "PageDown"
                        hotkeyB = keyValue
                    Case 35
                        Text += "End"
                        hotkeyB = keyValue
                    Case 36
                        Text += "Home"
                        hotkeyB = keyValue
                    Case 37
                        Text += "Left"
                        hotkeyB = keyValue
                    Case 38
                        Text += "Up"
                        hotkeyB = keyValue
                    Case 39
                        Text += "Right"
                        hotkeyB = keyValue
                    Case 40
                        Text += "Down"
                        hotkeyB = keyValue
                    Case 45
                        Text += "Insert"
                        hotkeyB = keyValue
                    Case 48, 49, 50, 51, 52, 53, 54, 55, 56, 57
                        Text += Strings.Right(e.KeyCode.ToString(), 1)
                        hotkeyB = keyValue
                    Case 65, 66, 67, 68, 69, 70, 71, 72, 73, 74, 75, 76, 77, 78, 79, 80, 81, 82, 83, 84, 85, 86, 87, 88, 89, 90
                        Text += Strings.Right(e.KeyCode.ToString(), 1)
                        hotkeyB = keyValue
                    Case 96, 97, 98, 99, 100, 101, 102, 103, 104, 105
                        Text += "Num" + Strings.Right(e.KeyCode.ToString(), 1)
                        hotkeyB = keyValue 'Num
                    Case 106
                        Text += "Num*"
                        hotkeyB = keyValue 'Num
                    Case 107
                        Text += "Num+"
                        hotkeyB = keyValue 'Num
                    Case 109
                        Text += "Num-"
                        hotkeyB = keyValue 'Num
                    Case 110
                        Text += "Num."
                        hotkeyB = keyValue 'Num
                    Case 111
                        Text += "Num/"
                        hotkeyB = keyValue 'Num
                    Case 112 To 123
                        Text += "F" + (keyValue - 111).ToString
                        hotkeyB = keyValue
                    Case 144
                        Text += "NumLock"
                        hotkeyB = keyValue
                    Case 192
                        Text += "~"
                        hotkeyB = keyValue
                    Case 189
                        Text += "-"
                        hotkeyB = keyValue
                    Case 187
                        Text += "="
                        hotkeyB = keyValue
                    Case 220
                        Text += "\"
                        hotkeyB = keyValue
                    Case 219
                        Text += "["
                        hotkeyB = keyValue
                    Case 221
                        Text += "]"
                        hotkeyB = keyValue
                    Case 186
                        Text += ";"
                        hotkeyB = keyValue
                    Case 222
                        Text += "'"
                        hotkeyB = keyValue
                    Case 190
                        Text += "."
                        hotkeyB = keyValue
                    Case 188
                        Text += ","
                        hotkeyB = keyValue
                    Case 191
                        Text += "/"
                        hotkeyB = keyValue
                End Select
            End If
        End If
        ' Runs after either branch, so the caret sits after the newest part of the label.
        SelectionStart = Text.Length
        ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Does nothing; labels are built in KeyDown.
    ''' </summary>
    Private Sub 热键框_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    ''' <summary>
    ''' On key release, refreshes noModifier with the same live keyboard check KeyDown uses, then
    ''' moves the caret back to the end.
    ''' </summary>
    Private Sub 热键框_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyUp
        Dim s As New Microsoft.VisualBasic.Devices.Keyboard
        If (Not s.ShiftKeyDown) And (Not s.CtrlKeyDown) And (Not s.AltKeyDown) Then
            noModifier = True
        Else
            noModifier = False
        End If
        SelectionStart = Text.Length
        ScrollToCaret()
    End Sub

    ''' <summary>
    ''' Does nothing; losing focus keeps the label and both codes as they are.
    ''' </summary>
    Private Sub 热键框_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LostFocus

    End Sub


    ''' <summary>
    ''' Does nothing, so the text writes in KeyDown trigger no further work here.
    ''' </summary>
    Private Sub 热键框_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.TextChanged

    End Sub

End Class
End Namespace
