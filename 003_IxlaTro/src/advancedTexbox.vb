' Extends the TextBox so that keystrokes can be limited to integers, to decimals with a set number
' of places, or to values inside a range, and paints a small colored triangle in a chosen corner.
' Every key passes through the KeyPress handler, which accepts a key by returning early; otherwise
' it marks the key handled, then starts the flash timer and beeps when those options are on. The
' flash timer swaps the background with a saved color that the BackColorChanged handler keeps up
' to date. Cut, copy, paste and delete run through the companion cMenue strip, whose items all
' raise one event that the box dispatches by item name. ProcessCmdKey routes the menu's shortcut
' keys to the same place.
Imports System.ComponentModel
Imports System.Globalization
Imports System.Threading
<ToolboxBitmap("numTextbox.bmp")> _
Public Class advancedTexbox
    Inherits TextBox

    'Culture variables
    Dim CInfo As CultureInfo = Thread.CurrentThread.CurrentCulture
    Dim CurrentCultureInfo As CultureInfo = Thread.CurrentThread.CurrentCulture
    ''' <summary>
    ''' The separator is read once from the thread culture when the control is created, and key
    ''' validation and splitting both use this copy.
    ''' </summary>
    Dim DecSeparator As String = CurrentCultureInfo.NumberFormat.NumberDecimalSeparator
    Dim GroupeSeparator As String = CurrentCultureInfo.NumberFormat.NumberGroupSeparator

    'Properties variables
    Private WithEvents timerFlash As New System.Windows.Forms.Timer
    Private WithEvents CM As New cMenue
    ''' <summary>
    ''' WndProc draws the corner triangle with this pen and TriangleColor replaces it; the
    ''' Transparent default matches _TriangleColor's initial 0.
    ''' </summary>
    Dim Triangle As Pen = Pens.Transparent
    Dim PICpadd As PictureBox

    ''' <summary>
    ''' Counts the timer ticks of the current flash and is reset to 0 when the flash ends.
    ''' </summary>
    Dim intFlash As Integer = 0
    ''' <summary>
    ''' Background to restore between and after the pink phases of a flash.
    ''' </summary>
    Dim BufferColor As Color

    ''' <summary>
    ''' Holds a _TriPos value as an Integer, so 0 means Top_Left.
    ''' </summary>
    Dim _TriPosition As Integer = 0
    Dim _InputType As Integer = 0
    Dim _decimals As Integer = 0
    Dim _negativ As Boolean = False
    Dim _Range As Boolean = False
    ''' <summary>
    ''' Inclusive bounds, checked only while Range is True, against Val of the typed text.
    ''' </summary>
    Dim _RangeMax As Double = 0
    Dim _RangeMin As Double = 0
    Dim _TriangleColor As Integer
    Dim _Flash As Boolean = False
    Dim _Beep As Boolean = False
    ''' <summary>
    ''' Four slots for cut, copy, paste and delete, in the index order the Localize setter applies
    ''' to the menu.
    ''' </summary>
    Dim _Localize(3) As String

    Public Enum _IType
        NoValidation
        [Integer]
        [Decimal]
    End Enum

    Public Enum _TriColor
        Transparent
        Black
        Green
        Red
        Orange
    End Enum

    Public Enum _TriPos
        Top_Left
        Top_Right
        Bottom_Left
        Bottom_Right
    End Enum
    Sub New()

        'Bind events
        ShortcutsEnabled = False
        ' With ShortcutsEnabled off, the TextBox's own editing shortcuts are disabled, so cut,
        ' copy and paste go through the custom menu and ProcessCmdKey, and pasted text is
        ' validated.
        ContextMenuStrip = CM
        'Mono keeps its built-in TextBox menu unless ContextMenu is set to Nothing explicitly
        ContextMenu = Nothing

        'Set flash interval
        timerFlash.Interval = 250
        timerFlash.Enabled = False

        'Set initial background color
        BufferColor = BackColor

        'Set Difault localization
        _Localize(0) = "cut"
        _Localize(1) = "copy"
        _Localize(2) = "paste"
        _Localize(3) = "delete"
    End Sub

    <Browsable(True), _
Description("Text of the context menuitems"), _
Category("custom Properties"), _
DisplayName("Localized strings")> _
    Public Property Localize() As Array
        Get
            Return _Localize
        End Get
        Set(ByVal value As Array)
            ' The value must hold at least four entries, read by index 0 to 3; an empty entry
            ' leaves that item's current text, so {"", "Duplicate", "", ""} relabels only Copy.
            _Localize = value
            If value(0) <> "" Then CM.mnCut.Text = value(0)
            If value(1) <> "" Then CM.mnCopy.Text = value(1)
            If value(2) <> "" Then CM.mnPaste.Text = value(2)
            If value(3) <> "" Then CM.mnDel.Text = value(3)
            CM.Refresh()
        End Set
    End Property

    <Browsable(True), _
Description("Choose Triangle Position"), _
Category("custom Properties"), _
DisplayName("Triangle Position")> _
    Public Property TriPosition() As _TriPos
        Get
            Return _TriPosition
        End Get
        Set(ByVal value As _TriPos)

            'Set triangle image position
            _TriPosition = value
            ' Refresh repaints the box, so WndProc draws the triangle in the new corner.
            Refresh()
        End Set
    End Property

    <Browsable(True), _
Description("enabled/disable System beep tone if error"), _
Category("custom Properties"), _
DisplayName("Beep")> _
    Public Property BP() As Boolean
        Get
            Return _Beep
        End Get
        Set(ByVal value As Boolean)
            _Beep = value
        End Set
    End Property

    <Browsable(True), _
Description("enabled/disable background flash if error"), _
Category("custom Properties"), _
DisplayName("Error Flash")> _
    Public Property Flash() As Boolean
        Get
            Return _Flash
        End Get
        Set(ByVal value As Boolean)
            _Flash = value
        End Set
    End Property

    <Browsable(True), _
Description("Choose the color of the triangle"), _
Category("custom Properties"), _
DisplayName("Triangle Color")> _
    Public Property TriangleColor() As _TriColor
        Get
            Return _TriangleColor
        End Get
        Set(ByVal value As _TriColor)
            _TriangleColor = value
            ' Maps each enum value to a stock pen; Green uses DarkGreen.
            Select Case value
                Case _TriColor.Transparent
                    Triangle = Pens.Transparent
                Case _TriColor.Black
                    Triangle = Pens.Black
                Case _TriColor.Green
                    Triangle = Pens.DarkGreen
                Case _TriColor.Red
                    Triangle = Pens.Red
                Case _TriColor.Orange
                    Triangle = Pens.Orange
            End Select
            Refresh()
        End Set
    End Property

    <Browsable(True), _
Description("enable/disable range control"), _
Category("custom Properties"), _
DisplayName("Rangecontrol active")> _
Public Property Range() As Boolean
        Get
            Return _Range
        End Get
        Set(ByVal value As Boolean)
            _Range = value
        End Set
    End Property

    <Browsable(True), _
Description("Set maximum value of the range"), _
Category("custom Properties"), _
DisplayName("Range Max")> _
Public Property RangeMax() As Double
        Get
            Return _RangeMax
        End Get
        Set(ByVal value As Double)
            _RangeMax = value
        End Set
    End Property

    <Browsable(True), _
Description("Set minimum value of the range"), _
Category("custom Properties"), _
DisplayName("Range Min")> _
Public Property RangeMin() As Double
        Get
            Return _RangeMin
        End Get
        Set(ByVal value As Double)
            _RangeMin = value
        End Set
    End Property

    <Browsable(True), _
Description("Allow/refuse negativ values"), _
Category("custom Properties"), _
DisplayName("Allow negative value")> _
Public Property NegativeAllowed() As Boolean
        Get
            Return _negativ
        End Get
        Set(ByVal value As Boolean)
            _negativ = value

        End Set
    End Property

    <Browsable(True), _
Description("Choose the type of the input value"), _
Category("custom Properties"), _
DisplayName("Input type")> _
    Public Property InputType() As _IType
        Get
            Return _InputType
        End Get
        Set(ByVal value As _IType)
            _InputType = value
        End Set
    End Property

    <Browsable(True), _
Description("Choose the number of decimal digits"), _
Category("custom Properties"), _
DisplayName("Decimal Places")> _
    Public Property DecimalPlaces() As Integer
        Get
            Return _decimals
        End Get
        Set(ByVal value As Integer)
            _decimals = value
        End Set
    End Property

    <Browsable(True), _
Description("Product version number"), _
Category("custom Properties"), _
DisplayName("Version")> _
    Public ReadOnly Property Version() As String
        Get
            Return Application.ProductVersion
        End Get
    End Property
    ''' <summary>
    ''' The flash timer itself sets BackColor and so raises this event; skipping LightPink stops the
    ''' restore color from becoming pink.
    ''' </summary>
    Private Sub advancedTexbox_BackColorChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.BackColorChanged
        'Save new background color for flash animation 
        If BackColor <> Color.LightPink Then BufferColor = BackColor
    End Sub
    ''' <summary>
    ''' Exiting early accepts the key, and reaching the end rejects it. Backspace is accepted
    ''' before any other check.
    ''' </summary>
    Private Sub advancedTexbox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress


        'Other conditions
        'No validation
        If InputType = _IType.NoValidation Then Exit Sub

        'Accept backspace
        If e.KeyChar = ControlChars.Back Then Exit Sub

        'Input Range control (applies only on Integer values)
        If Range Then
            ' In range mode only digits can pass, whatever InputType is; separators, minus signs
            ' and letters all fall through to the rejection at the end.
            If Char.IsDigit(e.KeyChar) Then
                Dim input As String = Text + e.KeyChar
                ' The candidate is the current text with the key appended at the end, parsed by
                ' Val. With RangeMin 0 and RangeMax 50, text "4" plus key '7' gives 47 and is
                ' accepted, while "9" plus '9' gives 99 and is rejected.
                If Val(input) >= RangeMin And Val(input) <= RangeMax Then Exit Sub
            End If
        Else
            'Accept only digit until maximum number of decimal 
            If _InputType = _IType.Decimal And _decimals > 0 And Char.IsDigit(e.KeyChar) Then
                ' Split uses only the first character of the culture separator. Text with two
                ' separators gives more than two parts, and the digit is rejected.
                Dim Txt As String() = Text.Split(CType(DecSeparator, Char))
                If Txt.Length = 2 Then
                    ' Accepts while the fraction has fewer digits than DecimalPlaces: with 2
                    ' places and ',' as separator, "3,1" takes another digit but "3,12" does not.
                    If Txt(1).Length <= (_decimals - 1) Then
                        Exit Sub
                    End If
                ElseIf Txt.Length = 1 Then 'Existing text is integer
                    ' No separator has been typed yet, so the integer part has no length limit.
                    Exit Sub
                End If
            Else
                'Accept decimal separator only once
                If (_InputType = _IType.Decimal And e.KeyChar = DecSeparator) AndAlso Text.Contains(DecSeparator) = False Then Exit Sub

                ' A Decimal box with zero places becomes Integer for good once any key other than
                ' an accepted separator reaches this line; InputType then reports Integer.
                If _InputType = _IType.Decimal And _decimals = 0 Then _InputType = _IType.[Integer]
            End If

            'If integer type then return DecimalsPlaces=0
            If _InputType = _IType.[Integer] And Char.IsDigit(e.KeyChar) Then
                ' Each accepted integer digit forces DecimalPlaces to 0, which the paste handler
                ' also reads.
                DecimalPlaces = 0
                Exit Sub
            End If

            'Check for negative value
            If Text.Length = 0 And e.KeyChar = "-" And _negativ And Not Text.Contains(DecSeparator) Then Exit Sub
        End If

        ' No rule accepted the key; Handled stops the TextBox from inserting it.
        e.Handled = True
        ' Re-enabling a running timer does not reset intFlash, so a second error during a flash
        ' does not lengthen it.
        If Flash Then timerFlash.Enabled = e.Handled
        If e.Handled And BP Then Beep()
    End Sub

    ''' <summary>
    ''' Repainting on every text change makes WndProc draw the triangle again on top of the redrawn
    ''' text.
    ''' </summary>
    Private Sub advancedTexbox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.TextChanged
        'Redraw Image only if control data has been modified
        Refresh()

    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        MyBase.WndProc(m)
        'A TextBox raises no Paint event: draw the triangle after it has painted itself (WM_PAINT)
        If m.Msg = &HF Then
            ' Bottom_Right counts as both right and bottom, and Top_Left as neither.
            Dim right As Boolean = _TriPosition = _TriPos.Top_Right Or _TriPosition = _TriPos.Bottom_Right
            Dim bottom As Boolean = _TriPosition = _TriPos.Bottom_Left Or _TriPosition = _TriPos.Bottom_Right
            ' Drawing happens after the base paint, so the triangle stays on top of the text.
            Using g As Graphics = CreateGraphics()
                'Six lines, each one pixel shorter, fill a triangle of 6 px a side into the corner
                For i As Integer = 0 To 5
                    ' Rows run 0 to 5 down from the top edge, or Height-1 up to Height-6 from the
                    ' bottom edge, so the longest line lies along the chosen edge.
                    Dim y As Integer = If(bottom, ClientSize.Height - 1 - i, i)
                    If right Then
                        ' Row i spans Width-6+i to Width-1: 6 pixels at i=0 and 1 pixel at i=5,
                        ' which keeps the right angle against the right edge.
                        g.DrawLine(Triangle, ClientSize.Width - 6 + i, y, ClientSize.Width - 1, y)
                    Else
                        g.DrawLine(Triangle, 0, y, 5 - i, y)
                    End If
                Next
            End Using
        End If
    End Sub

    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        'Mono registers no ShortcutKeys set after the item is added (as in cMenue), and hands registered
        'ones to the first menu of the form: pass them to this box's own menu
        For Each item As ToolStripMenuItem In CM.Items.OfType(Of ToolStripMenuItem)()
            ' The match covers the full key combination, modifiers included, so Ctrl+V selects
            ' mnPaste and a plain Delete selects mnDel.
            If item.ShortcutKeys = keyData Then
                item.PerformClick()
                ' Returning True marks the key as handled, so the TextBox does not also run its
                ' own action for it.
                Return True
            End If
        Next
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

    Private Sub CM_MenueItemClicked(ByVal sender As Object) Handles CM.MenueItemClicked
        ' Dispatch is late bound on the clicked item's Name, so these strings must match the names
        ' assigned in cMenue's constructor.
        Select Case sender.name
            Case "mnCut"
                ' Clipboard.SetText throws on an empty string, hence the guard; the selection is
                ' cleared either way.
                If SelectedText <> "" Then Clipboard.SetText(SelectedText)
                SelectedText = ""
            Case "mnCopy"
                ' With nothing selected the whole text is copied; an empty box leaves the
                ' clipboard unchanged.
                If SelectedText = "" Then
                    If Text <> "" Then Clipboard.SetText(Text)
                Else
                    Clipboard.SetText(SelectedText)
                End If
            Case "mnPaste"
                If InputType <> _IType.NoValidation Then
                    ' A validated paste replaces the whole text rather than the selection, and
                    ' only after IsNumeric accepts the clipboard text.
                    If IsNumeric(Clipboard.GetText) Then
                        Try
                            If InputType = _IType.[Integer] Then
                                ' Conversion rounds half to even, so "2.5" becomes 2 and "3.5"
                                ' becomes 4. Values outside the Integer range are rejected below.
                                Text = CType(Clipboard.GetText, Integer)
                            ElseIf InputType = _IType.[Decimal] Then
                                If DecimalPlaces = 0 Then
                                    ' Uses the same Integer conversion as the Integer type, with
                                    ' the same rounding and overflow behavior.
                                    Text = CType(Clipboard.GetText, Integer)
                                Else
                                    ' Math.Round with a digit count also rounds halves to even, so
                                    ' 7.125 with two places becomes 7.12. The result becomes text
                                    ' in the current culture.
                                    Text = Math.Round(CType(Clipboard.GetText, Double), DecimalPlaces)
                                End If
                            End If
                        Catch ex As OverflowException
                            ' Clipboard numbers too large for Integer arrive here; the text stays
                            ' as it was and the same signals as for a rejected key follow.
                            If Flash Then timerFlash.Enabled = True
                            If BP Then Beep()
                        End Try
                    Else
                        ' Non-numeric clipboard text is rejected without changing the box.
                        If Flash Then timerFlash.Enabled = True
                        If BP Then Beep()
                    End If
                Else
                    If SelectedText = "" Then
                        SelectedText = Clipboard.GetText
                    Else
                        Text = Clipboard.GetText
                    End If
                End If
            Case "mnDel"
                ' Removes only the selected text; the Delete key also reaches this item through
                ' ProcessCmdKey.
                SelectedText = ""
        End Select
    End Sub
    Private Sub timerFlash_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles timerFlash.Tick
        'Flash background to pink when error
        If BackColor = BufferColor Then BackColor = Color.LightPink Else BackColor = BufferColor
        'intFlash give flash number
        intFlash = intFlash + 1
        ' Exit from flash loop after  two flash
        If intFlash > 3 Then
            ' Four ticks of 250 ms (pink, restore, pink, restore) give two flashes in about a
            ' second. The flash ends on BufferColor because the first tick starts from it.
            timerFlash.Enabled = False
            intFlash = 0
        End If
        ' Processes pending messages, including the repaint for the new color, before the handler
        ' returns.
        Application.DoEvents()
    End Sub

End Class

''' <summary>
''' A fixed context menu of four commands and a separator. It edits nothing itself and only reports
''' the clicked item through MenueItemClicked, leaving the work to the owning box.
''' </summary>
Public Class cMenue
    Inherits ContextMenuStrip
    Friend WithEvents mnCut As ToolStripMenuItem
    Friend WithEvents mnCopy As ToolStripMenuItem
    Friend WithEvents mnPaste As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents mnDel As ToolStripMenuItem
    ''' <summary>
    ''' The sender is the clicked ToolStripMenuItem, passed on unchanged from its Click handler.
    ''' </summary>
    Event MenueItemClicked(ByVal sender As Object)

    Sub New()
        Me.mnCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.mnDel = New System.Windows.Forms.ToolStripMenuItem()
        Me.SuspendLayout()
        '
        'ContextMenuStrip1
        '
        Me.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnCut, Me.mnCopy, Me.mnPaste, Me.ToolStripSeparator1, Me.mnDel})
        Me.Name = "ContextMenuStrip1"
        Me.Size = New System.Drawing.Size(168, 128)
        '
        'mnCut
        '
        Me.mnCut.Name = "mnCut"
        ' ShortcutKeys are assigned after the items are added; the owning box matches them itself
        ' in ProcessCmdKey.
        Me.mnCut.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X
        Me.mnCut.Size = New System.Drawing.Size(167, 24)
        Me.mnCut.Text = "Cut"
        '
        'mnCopy
        '
        Me.mnCopy.Name = "mnCopy"
        Me.mnCopy.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C
        Me.mnCopy.Size = New System.Drawing.Size(167, 24)
        Me.mnCopy.Text = "Copy"
        '
        'mnPaste
        '
        Me.mnPaste.Name = "mnPaste"
        Me.mnPaste.ShortcutKeys = System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.V
        Me.mnPaste.Size = New System.Drawing.Size(167, 24)
        Me.mnPaste.Text = "Paste"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(164, 6)
        '
        'mnDel
        '
        Me.mnDel.Name = "mnDel"
        ' Delete has no modifier, so a plain Delete press in the owning box is matched to this
        ' item.
        Me.mnDel.ShortcutKeys = System.Windows.Forms.Keys.Delete
        Me.mnDel.Size = New System.Drawing.Size(167, 24)
        Me.mnDel.Text = "Del"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Private Sub mnCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnCopy.Click
        ' All four handlers forward the item itself, so the listener tells them apart by Name.
        RaiseEvent MenueItemClicked(sender)
    End Sub
    Private Sub mnCut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnCut.Click
        RaiseEvent MenueItemClicked(sender)
    End Sub
    Private Sub mnDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnDel.Click
        RaiseEvent MenueItemClicked(sender)
    End Sub
    Private Sub mnPaste_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnPaste.Click
        RaiseEvent MenueItemClicked(sender)
    End Sub
End Class
